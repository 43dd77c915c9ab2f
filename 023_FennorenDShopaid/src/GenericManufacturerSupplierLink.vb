' Maps one row of the ManufacturerSupplierLink table onto five typed fields and records which
' columns a caller has changed. Values enter either from a data reader through
' SetFieldValuesToFieldMembers or through the property setters. Each setter writes the field,
' marks the column in DirtyFields and stores the value in AssignmentParams under "@param_" plus
' the column name, so that state is shared with the inherited GenericWrapper members. Every getter
' and setter works only while IsAffected is False; otherwise it throws
' NoCurrentManufacturerSupplierLinkException.
Imports Fennoren.ShopaidExceptions.DShopaidExceptions
Imports System.Data.OleDb
Imports System.Data
<Serializable()> Public MustInherit Class GenericManufacturerSupplierLink
  Inherits GenericWrapper

  ''' <summary>
  ''' Each of these fields keeps its default (Nothing, 0 or the default Date) until a setter assigns
  ''' it or a non-null column is read into it.
  ''' </summary>
  Private m_ManufacturerCode As String
  Private m_SupplierCode As String
  Private m_Priority As Integer
  Private m_ModifiedUser As String
  Private m_ModifiedDate As Date

  Public Property ManufacturerCode() As String
    Get
      If (Not IsAffected) Then
        Return m_ManufacturerCode
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_ManufacturerCode")) Then
          Throw New ExpressionFoundException("ManufacturerCode")
        Else
          m_ManufacturerCode = Value
          ' The DirtyFields entry maps the column name to itself, so setting the property twice
          ' leaves one entry whose AssignmentParams value is the latest one.
          Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
          Me.AssignmentParams.Item("@param_ManufacturerCode") = Value
        End If
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Set
  End Property

  Public Property SupplierCode() As String
    Get
      If (Not IsAffected) Then
        Return m_SupplierCode
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_SupplierCode")) Then
          Throw New ExpressionFoundException("SupplierCode")
        Else
          m_SupplierCode = Value
          Me.DirtyFields("SupplierCode") = "SupplierCode"
          Me.AssignmentParams.Item("@param_SupplierCode") = Value
        End If
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Set
  End Property

  Public Property Priority() As Integer
    Get
      If (Not IsAffected) Then
        Return m_Priority
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Get
    Set(ByVal Value As Integer)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_Priority")) Then
          Throw New ExpressionFoundException("Priority")
        Else
          m_Priority = Value
          Me.DirtyFields("Priority") = "Priority"
          Me.AssignmentParams.Item("@param_Priority") = Value
        End If
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Set
  End Property

  Public Property ModifiedUser() As String
    Get
      If (Not IsAffected) Then
        Return m_ModifiedUser
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_ModifiedUser")) Then
          Throw New ExpressionFoundException("ModifiedUser")
        Else
          m_ModifiedUser = Value
          Me.DirtyFields("ModifiedUser") = "ModifiedUser"
          Me.AssignmentParams.Item("@param_ModifiedUser") = Value
        End If
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Set
  End Property

  Public Property ModifiedDate() As Date
    Get
      If (Not IsAffected) Then
        Return m_ModifiedDate
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Get
    Set(ByVal Value As Date)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
          Throw New ExpressionFoundException("ModifiedDate")
        Else
          m_ModifiedDate = Value
          Me.DirtyFields("ModifiedDate") = "ModifiedDate"
          Me.AssignmentParams.Item("@param_ModifiedDate") = Value
        End If
      Else
        Throw New NoCurrentManufacturerSupplierLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Table is assigned only after the base constructor returns, so nothing the base constructor
  ''' runs sees this class's table name.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "ManufacturerSupplierLink"
  End Sub

  ''' <summary>
  ''' The condition and lock flag go straight to GenericWrapper, and this class does nothing more
  ''' with them.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "ManufacturerSupplierLink"
  End Sub

  ''' <summary>
  ''' Leaves a field unchanged when its column holds DBNull. A row with a null Priority therefore
  ''' keeps whatever value m_Priority held before.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
        m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
        m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Priority")) Then
        ' CType widens a narrower stored integer, so a smallint column holding 3 yields 3.
        m_Priority = CType(Reader.GetValue(Reader.GetOrdinal("Priority")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
        m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
        m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
      End If
    Catch ex As IndexOutOfRangeException
      ' GetOrdinal raises IndexOutOfRangeException for a column the reader lacks. The reader is
      ' closed first, and the message then names the missing field and this table. This catch must
      ' stay ahead of the general one, or it would never be reached.
      Reader.Close()
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
    Catch ex As Exception
      Reader.Close()
      Throw ex
    End Try
  End Sub

End Class
