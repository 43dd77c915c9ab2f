<Serializable()>
Public MustInherit Class GenericWsConversionStatus
    Inherits GenericWrapper

    Private m_TransMode As String
    Private m_FileName As String
    ''' <summary>
    ''' The three counters are independent columns, and nothing here keeps Updated plus NotUpdated
    ''' equal to TotalRecords. For example, setting TotalRecords to 10 and Updated to 7 leaves
    ''' NotUpdated unchanged.
    ''' </summary>
    Private m_TotalRecords As Integer
    Private m_Updated As Integer
    Private m_NotUpdated As Integer
    Private m_Transactiondate As Date
    Private m_User As String

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WsConversionStatus"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionStatus"
    End Sub

''' <summary>
''' Fields are filled in column order. If a later column fails, the earlier fields have already been
''' overwritten, and then the reader is closed.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransMode"))) Then
				m_TransMode = CStr(Reader.GetValue(Reader.GetOrdinal("TransMode")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FileName"))) Then
				m_FileName = CStr(Reader.GetValue(Reader.GetOrdinal("FileName")))
			End If
			' The counts pass through CInt, so a numeric column value such as 12.0 becomes 12. A
			' value outside the Integer range throws and reaches the general Catch.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TotalRecords"))) Then
				m_TotalRecords = CInt(Reader.GetValue(Reader.GetOrdinal("TotalRecords")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Updated"))) Then
				m_Updated = CInt(Reader.GetValue(Reader.GetOrdinal("Updated")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("NotUpdated"))) Then
				m_NotUpdated = CInt(Reader.GetValue(Reader.GetOrdinal("NotUpdated")))
			End If
			' The column is spelled Transactiondate with a lower-case d. That same spelling is
			' used for the reader lookup, the DirtyFields key and "@param_Transactiondate".
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate"))) Then
				m_Transactiondate = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiondate")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("User"))) Then
				m_User = CStr(Reader.GetValue(Reader.GetOrdinal("User")))
			End If

		Catch ioEx As System.IndexOutOfRangeException
			' The reader is closed before the ApplicationException carrying the lookup message and
			' Me.Table is thrown.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & ioEx.Message & " does not exist in table " & Me.Table)
		Catch Ex As System.Exception
			Reader.Close()
			Throw Ex
		End Try
End Sub

Public Property TransMode() As String
    Get
	If(IsAffected = false) Then
Return m_TransMode
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_TransMode")) Then
  	  Throw New ExpressionFoundException("TransMode")
	Else
	m_TransMode = Value
	DirtyFields("TransMode")= "TransMode"
	AssignmentParams("@param_TransMode")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
Public Property FileName() As String
    Get
	If(IsAffected = false) Then
Return m_FileName
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_FileName")) Then
  	  Throw New ExpressionFoundException("FileName")
	Else
	m_FileName = Value
	DirtyFields("FileName")= "FileName"
	AssignmentParams("@param_FileName")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
Public Property TotalRecords() As Integer
    Get
	If(IsAffected = false) Then
Return m_TotalRecords
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_TotalRecords")) Then
  	  Throw New ExpressionFoundException("TotalRecords")
	Else
	m_TotalRecords = Value
	DirtyFields("TotalRecords")= "TotalRecords"
	AssignmentParams("@param_TotalRecords")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
Public Property Updated() As Integer
    Get
	If(IsAffected = false) Then
Return m_Updated
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Updated")) Then
  	  Throw New ExpressionFoundException("Updated")
	Else
	m_Updated = Value
	DirtyFields("Updated")= "Updated"
	AssignmentParams("@param_Updated")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
Public Property NotUpdated() As Integer
    Get
	If(IsAffected = false) Then
Return m_NotUpdated
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_NotUpdated")) Then
  	  Throw New ExpressionFoundException("NotUpdated")
	Else
	m_NotUpdated = Value
	DirtyFields("NotUpdated")= "NotUpdated"
	AssignmentParams("@param_NotUpdated")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
''' <summary>
''' A Transactiondate that has never been set or read returns the default Date value rather than
''' Nothing.
''' </summary>
Public Property Transactiondate() As Date
    Get
	If(IsAffected = false) Then
Return m_Transactiondate
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As Date)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Transactiondate")) Then
  	  Throw New ExpressionFoundException("Transactiondate")
	Else
	m_Transactiondate = Value
	DirtyFields("Transactiondate")= "Transactiondate"
	AssignmentParams("@param_Transactiondate")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
''' <summary>
''' User takes the same path as the other setters. An assignment of Nothing is stored in m_User and
''' recorded in AssignmentParams as Nothing.
''' </summary>
Public Property User() As String
    Get
	If(IsAffected = false) Then
Return m_User
        Else
	Throw New NoCurrentWsConversionStatusException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_User")) Then
  	  Throw New ExpressionFoundException("User")
	Else
	m_User = Value
	DirtyFields("User")= "User"
	AssignmentParams("@param_User")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStatusException()
	End If
	End Set
End Property
End Class
