''' <summary>
''' Generated Wrapper for the dbo.DivisionSupplierLink table of DShop DB
''' </summary>
''' <remarks>
''' Do not alter the contents of this file,
''' edit the custom file which inherits from this file instead
''' </remarks>

<Serializable()> _
Public MustInherit Class GenericDivisionSupplierLink

  Inherits GenericWrapper

  Private m_DivisionCode As String

  Private m_SupplierCode As String

  Private m_Priority As Int32

  Private m_ModifiedUser As String

  Private m_ModifiedDate As System.DateTime

  ''' <summary>
  ''' Property accessor for DivisionCode of DivisionSupplierLink
  ''' </summary>
  Public Property DivisionCode() As String
    Get
      ' Reads are allowed only while IsAffected is False. Otherwise
      ' NoCurrentDivisionSupplierLinkException is thrown.
      If Not IsAffected Then Return m_DivisionCode
      Throw New NoCurrentDivisionSupplierLinkException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        ' A plain value is refused for a column that already has an expression. Nothing is written
        ' before this check, so a throw leaves the object unchanged.
        If ExpressionParams.ContainsKey("@param_DivisionCode") Then
          Throw New ExpressionFoundException("DivisionCode")
        End If

        m_DivisionCode = Value
        ' Keyed by column name, so repeated assignments keep one entry and the last value.
        DirtyFields("DivisionCode") = "DivisionCode"
        AssignmentParams("@param_DivisionCode") = Value
      Else
        Throw New NoCurrentDivisionSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for SupplierCode of DivisionSupplierLink
  ''' </summary>
  Public Property SupplierCode() As String
    Get
      If Not IsAffected Then Return m_SupplierCode
      Throw New NoCurrentDivisionSupplierLinkException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_SupplierCode") Then
          Throw New ExpressionFoundException("SupplierCode")
        End If

        m_SupplierCode = Value
        DirtyFields("SupplierCode") = "SupplierCode"
        AssignmentParams("@param_SupplierCode") = Value
      Else
        Throw New NoCurrentDivisionSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for Priority of DivisionSupplierLink
  ''' </summary>
  Public Property Priority() As Int32
    Get
      If Not IsAffected Then Return m_Priority
      Throw New NoCurrentDivisionSupplierLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_Priority") Then
          Throw New ExpressionFoundException("Priority")
        End If

        m_Priority = Value
        DirtyFields("Priority") = "Priority"
        AssignmentParams("@param_Priority") = Value
      Else
        Throw New NoCurrentDivisionSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for ModifiedUser of DivisionSupplierLink
  ''' </summary>
  Public Property ModifiedUser() As String
    Get
      If Not IsAffected Then Return m_ModifiedUser
      Throw New NoCurrentDivisionSupplierLinkException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
          Throw New ExpressionFoundException("ModifiedUser")
        End If

        m_ModifiedUser = Value
        DirtyFields("ModifiedUser") = "ModifiedUser"
        AssignmentParams("@param_ModifiedUser") = Value
      Else
        Throw New NoCurrentDivisionSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for ModifiedDate of DivisionSupplierLink
  ''' </summary>
  Public Property ModifiedDate() As System.DateTime
    Get
      If Not IsAffected Then Return m_ModifiedDate
      Throw New NoCurrentDivisionSupplierLinkException
    End Get
    Set(ByVal Value As System.DateTime)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
          Throw New ExpressionFoundException("ModifiedDate")
        End If

        m_ModifiedDate = Value
        DirtyFields("ModifiedDate") = "ModifiedDate"
        AssignmentParams("@param_ModifiedDate") = Value
      Else
        Throw New NoCurrentDivisionSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Constructor that creates a new DivisionSupplierLink object, to be inserted into the table
  ''' </summary>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Assigned after the base constructor returns, so the base constructor runs before Table is
    ' "DivisionSupplierLink".
    Table = "DivisionSupplierLink"


  End Sub

  ''' <summary>
  ''' Constructor that creates an existing DivisionSupplierLink object,
  ''' </summary>
  ''' <param name="Condition">Condition that specifies a single DivisionSupplierLink object</param>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  ''' <param name="IsLockRequired">Used to specify that the database record this object represents should be locked. 
  ''' Should be used when the record is expected to be updated. This is an optional argument, if not passed, it will
  ''' default to false</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "DivisionSupplierLink"


  End Sub

  ''' <summary>
  ''' Copies a row into the fields without adding DirtyFields or AssignmentParams entries. A column
  ''' absent from the reader makes GetOrdinal throw IndexOutOfRangeException.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try

      ' On DBNull the field keeps its prior value, which for a fresh object is Nothing, 0 or
      ' DateTime.MinValue.
      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("Priority")) Then m_Priority = CType(Reader.GetValue(Reader.GetOrdinal("Priority")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), System.DateTime)

    Catch ex As Exception

      ' Fields read before the failing column already hold the new values when this propagates.
      Throw ex

    End Try
  End Sub

End Class
