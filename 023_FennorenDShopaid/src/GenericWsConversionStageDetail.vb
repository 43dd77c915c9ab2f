<Serializable()>
Public MustInherit Class GenericWsConversionStageDetail
    Inherits GenericWrapper

    Private m_Stage As Integer
    Private m_FileType As String
    Private m_TransactionDate As Date
    Private m_MissingFileName As String
    Private m_Status As String
    ''' <summary>
    ''' m_Stage and m_Id default to 0, so on a fresh instance a DBNull Stage or Id column reads back
    ''' as 0 rather than Nothing.
    ''' </summary>
    Private m_Id As Integer

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WsConversionStageDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionStageDetail"
    End Sub

''' <summary>
''' Each column is located by name twice, once to test for DBNull and once to fetch the value. A
''' misspelled name therefore fails on the IsDBNull check, before any conversion happens.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Stage"))) Then
				' CInt rounds a fractional numeric value to the nearest integer, with halves going
				' to the even number, so 2.5 gives 2 and 3.5 gives 4. A value beyond the Integer
				' range throws OverflowException.
				m_Stage = CInt(Reader.GetValue(Reader.GetOrdinal("Stage")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FileType"))) Then
				m_FileType = CStr(Reader.GetValue(Reader.GetOrdinal("FileType")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate"))) Then
				m_TransactionDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransactionDate")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MissingFileName"))) Then
				m_MissingFileName = CStr(Reader.GetValue(Reader.GetOrdinal("MissingFileName")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Status"))) Then
				m_Status = CStr(Reader.GetValue(Reader.GetOrdinal("Status")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
				m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
			End If

		Catch ioEx As System.IndexOutOfRangeException
			' A missing column is reported as an ApplicationException that names Me.Table. Fields
			' read before the failure keep their new values.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & ioEx.Message & " does not exist in table " & Me.Table)
		Catch Ex As System.Exception
			Reader.Close()
			Throw Ex
		End Try
End Sub

''' <summary>
''' Reading Stage is only allowed while IsAffected is False. The same check guards the setter before
''' any field or list is touched.
''' </summary>
Public Property Stage() As Integer
    Get
	If(IsAffected = false) Then
Return m_Stage
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Stage")) Then
  	  Throw New ExpressionFoundException("Stage")
	Else
	m_Stage = Value
	DirtyFields("Stage")= "Stage"
	AssignmentParams("@param_Stage")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
Public Property FileType() As String
    Get
	If(IsAffected = false) Then
Return m_FileType
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_FileType")) Then
  	  Throw New ExpressionFoundException("FileType")
	Else
	m_FileType = Value
	DirtyFields("FileType")= "FileType"
	AssignmentParams("@param_FileType")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
Public Property TransactionDate() As Date
    Get
	If(IsAffected = false) Then
Return m_TransactionDate
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As Date)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_TransactionDate")) Then
  	  Throw New ExpressionFoundException("TransactionDate")
	Else
	m_TransactionDate = Value
	DirtyFields("TransactionDate")= "TransactionDate"
	AssignmentParams("@param_TransactionDate")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
Public Property MissingFileName() As String
    Get
	If(IsAffected = false) Then
Return m_MissingFileName
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_MissingFileName")) Then
  	  Throw New ExpressionFoundException("MissingFileName")
	Else
	m_MissingFileName = Value
	DirtyFields("MissingFileName")= "MissingFileName"
	AssignmentParams("@param_MissingFileName")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
Public Property Status() As String
    Get
	If(IsAffected = false) Then
Return m_Status
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Status")) Then
  	  Throw New ExpressionFoundException("Status")
	Else
	m_Status = Value
	DirtyFields("Status")= "Status"
	AssignmentParams("@param_Status")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
Public Property Id() As Integer
    Get
	If(IsAffected = false) Then
Return m_Id
        Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Id")) Then
  	  Throw New ExpressionFoundException("Id")
	Else
	m_Id = Value
	DirtyFields("Id")= "Id"
	AssignmentParams("@param_Id")= Value
	End If
	Else
	Throw New NoCurrentWsConversionStageDetailException()
	End If
	End Set
End Property
End Class
