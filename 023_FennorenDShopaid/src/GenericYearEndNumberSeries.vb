''' <summary>
''' Maps a row of the YearEndNumberSeries table onto a transaction id, a series name and a last bill
''' number. It also adds two shared DeleteAll functions that remove rows without needing an
''' instance. The instance side follows the same flow as the other Generic classes here: the
''' constructors set Table after GenericWrapper's constructor, SetFieldValuesToFieldMembers fills
''' the fields from a reader, and the properties check IsAffected and ExpressionParams while
''' recording changes in DirtyFields and AssignmentParams. Each DeleteAll configures the caller's
''' command object and runs it.
''' </summary>
<Serializable()>
Public MustInherit Class GenericYearEndNumberSeries
    Inherits GenericWrapper

    Private m_TransId As Integer
    Private m_SeriesName As String
    Private m_LastBillNo As String

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "YearEndNumberSeries"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "YearEndNumberSeries"
    End Sub

    ''' <summary>
    ''' Removes every row of the table. The caller's command has its Connection, CommandText and
    ''' Transaction overwritten, with Trans left as Nothing when no transaction is passed. The
    ''' function returns the row count from ExecuteNonQuery.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            Dim delQuery As String
            delQuery = "DELETE FROM YearEndNumberSeries"
            With Cmd
                .Connection = Con
                .CommandText = delQuery
                .Transaction = Trans
                Return .ExecuteNonQuery
            End With
        Catch Ex As System.Exception
            Throw Ex
        End Try
    End Function

''' <summary>
''' Condition is appended after WHERE as raw SQL text. For example, "TransId = 5" produces "DELETE
''' FROM YearEndNumberSeries WHERE TransId = 5". An empty Condition leaves a bare WHERE that the
''' database rejects.
''' </summary>
Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            Dim delQuery As String
            delQuery = "DELETE FROM YearEndNumberSeries WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = delQuery
                .Transaction = Trans
                Return .ExecuteNonQuery
            End With
        Catch Ex As System.Exception
            Throw Ex
        End Try
End Function

''' <summary>
''' This method has no IndexOutOfRangeException handler and makes no Reader.Close call. A missing
''' column therefore reaches the caller as the reader's own exception, and this method does not
''' close the reader.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransId"))) Then
				m_TransId = CInt(Reader.GetValue(Reader.GetOrdinal("TransId")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then
				m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNo"))) Then
				m_LastBillNo = CStr(Reader.GetValue(Reader.GetOrdinal("LastBillNo")))
			End If

		Catch Ex As System.Exception
			Throw Ex
		End Try
End Sub

''' <summary>
''' TransId reads as 0 when its column was DBNull or no row has been read.
''' </summary>
Public Property TransId() As Integer
    Get
	If(IsAffected = false) Then
Return m_TransId
        Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
End Get
Set(ByVal Value As Integer)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_TransId")) Then
  	  Throw New ExpressionFoundException("TransId")
	Else
	m_TransId = Value
	DirtyFields("TransId")= "TransId"
	AssignmentParams("@param_TransId")= Value
	End If
	Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
	End Set
End Property
Public Property SeriesName() As String
    Get
	If(IsAffected = false) Then
Return m_SeriesName
        Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_SeriesName")) Then
  	  Throw New ExpressionFoundException("SeriesName")
	Else
	m_SeriesName = Value
	DirtyFields("SeriesName")= "SeriesName"
	AssignmentParams("@param_SeriesName")= Value
	End If
	Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
	End Set
End Property
''' <summary>
''' LastBillNo is held as a String, so the bill number text is kept exactly as read, with no numeric
''' conversion or padding.
''' </summary>
Public Property LastBillNo() As String
    Get
	If(IsAffected = false) Then
Return m_LastBillNo
        Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_LastBillNo")) Then
  	  Throw New ExpressionFoundException("LastBillNo")
	Else
	m_LastBillNo = Value
	DirtyFields("LastBillNo")= "LastBillNo"
	AssignmentParams("@param_LastBillNo")= Value
	End If
	Else
	Throw New NoCurrentYearEndNumberSeriesException()
	End If
	End Set
End Property
End Class
