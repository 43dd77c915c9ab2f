''' <summary>
''' Generated Wrapper for the dbo.DivisionLocationLink table of DShop DB
''' </summary>
''' <remarks>
''' Do not alter the contents of this file,
''' edit the custom file which inherits from this file instead
''' </remarks>

<Serializable()> _
Public MustInherit Class GenericDivisionLocationLink

  Inherits GenericWrapper

  Private m_DivisionCode As String

  Private m_LocationId As Int32

  Private m_RackCode As Int32

  Private m_IsActive As Boolean

  ''' <summary>
  ''' Property accessor for DivisionCode of DivisionLocationLink
  ''' </summary>
  Public Property DivisionCode() As String
    Get
      ' Only while IsAffected is False. Otherwise reads throw
      ' NoCurrentDivisionLocationLinkException.
      If Not IsAffected Then Return m_DivisionCode
      Throw New NoCurrentDivisionLocationLinkException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        ' A column cannot hold both an expression and a value. Because the check precedes the
        ' writes, a rejected assignment changes nothing.
        If ExpressionParams.ContainsKey("@param_DivisionCode") Then
          Throw New ExpressionFoundException("DivisionCode")
        End If

        m_DivisionCode = Value
        DirtyFields("DivisionCode") = "DivisionCode"
        ' Must match the key tested above, "@param_DivisionCode", or the expression check stops
        ' working.
        AssignmentParams("@param_DivisionCode") = Value
      Else
        Throw New NoCurrentDivisionLocationLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for LocationId of DivisionLocationLink
  ''' </summary>
  Public Property LocationId() As Int32
    Get
      If Not IsAffected Then Return m_LocationId
      Throw New NoCurrentDivisionLocationLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_LocationId") Then
          Throw New ExpressionFoundException("LocationId")
        End If

        m_LocationId = Value
        DirtyFields("LocationId") = "LocationId"
        AssignmentParams("@param_LocationId") = Value
      Else
        Throw New NoCurrentDivisionLocationLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for RackCode of DivisionLocationLink
  ''' </summary>
  Public Property RackCode() As Int32
    Get
      If Not IsAffected Then Return m_RackCode
      Throw New NoCurrentDivisionLocationLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_RackCode") Then
          Throw New ExpressionFoundException("RackCode")
        End If

        m_RackCode = Value
        DirtyFields("RackCode") = "RackCode"
        AssignmentParams("@param_RackCode") = Value
      Else
        Throw New NoCurrentDivisionLocationLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for IsActive of DivisionLocationLink
  ''' </summary>
  Public Property IsActive() As Boolean
    Get
      If Not IsAffected Then Return m_IsActive
      Throw New NoCurrentDivisionLocationLinkException
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_IsActive") Then
          Throw New ExpressionFoundException("IsActive")
        End If

        m_IsActive = Value
        DirtyFields("IsActive") = "IsActive"
        AssignmentParams("@param_IsActive") = Value
      Else
        Throw New NoCurrentDivisionLocationLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Constructor that creates a new DivisionLocationLink object, to be inserted into the table
  ''' </summary>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' The base constructor runs before Table is set here.
    Table = "DivisionLocationLink"


  End Sub

  ''' <summary>
  ''' Constructor that creates an existing DivisionLocationLink object,
  ''' </summary>
  ''' <param name="Condition">Condition that specifies a single DivisionLocationLink object</param>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  ''' <param name="IsLockRequired">Used to specify that the database record this object represents should be locked. 
  ''' Should be used when the record is expected to be updated. This is an optional argument, if not passed, it will
  ''' default to false</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "DivisionLocationLink"


  End Sub

  ''' <summary>
  ''' Loads a row without marking fields dirty. Every named column must exist in the reader, or
  ''' GetOrdinal throws IndexOutOfRangeException.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try

      ' DBNull is skipped, so the field keeps its earlier value, Nothing, 0 or False on a fresh
      ' object.
      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)

    Catch ex As Exception

      ' Columns read before the failure stay overwritten.
      Throw ex

    End Try
  End Sub

End Class
