<Serializable()>
Public MustInherit Class GenericWsConversionAbstract
    Inherits GenericWrapper

    ''' <summary>
    ''' These fields back the public properties. They start as Nothing and False, and they keep
    ''' those values for any column that the reader returns as DBNull.
    ''' </summary>
    Private m_MonthYear As String
    Private m_Sales As Boolean
    Private m_Purchase As Boolean
    Private m_CustomerAccount As Boolean
    Private m_SupplierAccount As Boolean
    Private m_ExpairyDamage As Boolean

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WsConversionAbstract"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionAbstract"
    End Sub

''' <summary>
''' Looks up each column by name through GetOrdinal, so the column order in the query does not
''' matter. CBool turns numeric values into flags: 0 becomes False and any other number, such as 1,
''' becomes True.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' A DBNull column is skipped rather than assigned, so its field keeps whatever it held
			' before this call.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MonthYear"))) Then
				m_MonthYear = CStr(Reader.GetValue(Reader.GetOrdinal("MonthYear")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Sales"))) Then
				m_Sales = CBool(Reader.GetValue(Reader.GetOrdinal("Sales")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Purchase"))) Then
				m_Purchase = CBool(Reader.GetValue(Reader.GetOrdinal("Purchase")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("CustomerAccount"))) Then
				m_CustomerAccount = CBool(Reader.GetValue(Reader.GetOrdinal("CustomerAccount")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierAccount"))) Then
				m_SupplierAccount = CBool(Reader.GetValue(Reader.GetOrdinal("SupplierAccount")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ExpairyDamage"))) Then
				m_ExpairyDamage = CBool(Reader.GetValue(Reader.GetOrdinal("ExpairyDamage")))
			End If

		Catch ioEx As System.IndexOutOfRangeException
			' GetOrdinal raises IndexOutOfRangeException for a name it cannot find. The reader is
			' closed, and the error is rethrown as an ApplicationException whose text is built
			' from that exception's message and Me.Table.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & ioEx.Message & " does not exist in table " & Me.Table)
		Catch Ex As System.Exception
			' Any other failure, such as a failed CBool conversion, also closes the reader before
			' the exception leaves the method.
			Reader.Close()
			Throw Ex
		End Try
End Sub

''' <summary>
''' The setter rejects a column that already has a key in ExpressionParams by throwing
''' ExpressionFoundException. Through this setter, a column keyed there never also gets an entry in
''' AssignmentParams.
''' </summary>
Public Property MonthYear() As String
    Get
	If(IsAffected = false) Then
Return m_MonthYear
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_MonthYear")) Then
  	  Throw New ExpressionFoundException("MonthYear")
	Else
	' For example, with IsAffected False and no "@param_MonthYear" expression, an assignment
	' stores the value and sets DirtyFields("MonthYear") and AssignmentParams("@param_MonthYear").
	' A second assignment writes the same two keys again.
	m_MonthYear = Value
	DirtyFields("MonthYear")= "MonthYear"
	AssignmentParams("@param_MonthYear")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
Public Property Sales() As Boolean
    Get
	If(IsAffected = false) Then
Return m_Sales
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As Boolean)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Sales")) Then
  	  Throw New ExpressionFoundException("Sales")
	Else
	' Assigning False is recorded exactly like True, so the column is marked in DirtyFields even
	' if it already held False.
	m_Sales = Value
	DirtyFields("Sales")= "Sales"
	AssignmentParams("@param_Sales")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
Public Property Purchase() As Boolean
    Get
	If(IsAffected = false) Then
Return m_Purchase
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As Boolean)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Purchase")) Then
  	  Throw New ExpressionFoundException("Purchase")
	Else
	m_Purchase = Value
	DirtyFields("Purchase")= "Purchase"
	AssignmentParams("@param_Purchase")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
Public Property CustomerAccount() As Boolean
    Get
	If(IsAffected = false) Then
Return m_CustomerAccount
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As Boolean)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_CustomerAccount")) Then
  	  Throw New ExpressionFoundException("CustomerAccount")
	Else
	m_CustomerAccount = Value
	DirtyFields("CustomerAccount")= "CustomerAccount"
	AssignmentParams("@param_CustomerAccount")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
Public Property SupplierAccount() As Boolean
    Get
	If(IsAffected = false) Then
Return m_SupplierAccount
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As Boolean)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_SupplierAccount")) Then
  	  Throw New ExpressionFoundException("SupplierAccount")
	Else
	m_SupplierAccount = Value
	DirtyFields("SupplierAccount")= "SupplierAccount"
	AssignmentParams("@param_SupplierAccount")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
Public Property ExpairyDamage() As Boolean
    Get
	If(IsAffected = false) Then
Return m_ExpairyDamage
        Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
End Get
Set(ByVal Value As Boolean)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_ExpairyDamage")) Then
  	  Throw New ExpressionFoundException("ExpairyDamage")
	Else
	m_ExpairyDamage = Value
	DirtyFields("ExpairyDamage")= "ExpairyDamage"
	AssignmentParams("@param_ExpairyDamage")= Value
	End If
	Else
	Throw New NoCurrentWsConversionAbstractException()
	End If
	End Set
End Property
End Class
