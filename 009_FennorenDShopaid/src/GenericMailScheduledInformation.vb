' Wraps a row of the MailScheduledInformation table, eleven columns, in a GenericWrapper subclass.
' Values enter either from a data reader via SetFieldValuesToFieldMembers, which touches fields
' only, or through property setters. The setters also stage the column in DirtyFields and its
' value in AssignmentParams under an "@param_" name for the base class. Every getter and setter
' first checks IsAffected and throws NoCurrentMailScheduledInformationException when it is true,
' and setters also refuse a column already present in ExpressionParams. The class is MustInherit
' with Protected constructors, so only subclasses create instances.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Fennoren
<System.Serializable()>
Public MustInherit Class GenericMailScheduledInformation
	Inherits GenericWrapper
	''' <summary>
	''' A field keeps its value across repeated loads when a later row has a null in that column,
	''' because the loader skips nulls instead of resetting.
	''' </summary>
	Private m_ReportId As Integer, m_ScheduleId As Integer, m_MailId As System.String, m_ScheduleTask As Byte, m_MailDay As Integer, m_MailTime As DateTime, m_ReportFormat As Byte, m_Message As System.String, m_Subject As System.String, m_LastModifiedUser As System.String, m_LastModifiedDate As DateTime
	Public Property ReportId() As Integer
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_ReportId)
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' This setter will not add "@param_ReportId" to AssignmentParams while
				' ExpressionParams holds that key, so a column is staged as either an expression
				' or a literal value through here, not both.
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					Throw (New ExpressionFoundException("ReportId"))
				Else
					m_ReportId = Value
					DirtyFields("ReportId") = "ReportId"
					AssignmentParams("@param_ReportId") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	Public Property ScheduleId() As Integer
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_ScheduleId)
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ScheduleId") Then
					Throw (New ExpressionFoundException("ScheduleId"))
				Else
					m_ScheduleId = Value
					DirtyFields("ScheduleId") = "ScheduleId"
					AssignmentParams("@param_ScheduleId") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	Public Property MailId() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_MailId)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MailId") Then
					Throw (New ExpressionFoundException("MailId"))
				Else
					m_MailId = Value
					DirtyFields("MailId") = "MailId"
					AssignmentParams("@param_MailId") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	Public Property ScheduleTask() As Byte
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_ScheduleTask)
			End If
		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ScheduleTask") Then
					Throw (New ExpressionFoundException("ScheduleTask"))
				Else
					m_ScheduleTask = Value
					DirtyFields("ScheduleTask") = "ScheduleTask"
					AssignmentParams("@param_ScheduleTask") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' No range check is made, so any Integer, including 0 or a negative number, is stored and
	''' staged as given.
	''' </summary>
	Public Property MailDay() As Integer
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_MailDay)
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MailDay") Then
					Throw (New ExpressionFoundException("MailDay"))
				Else
					m_MailDay = Value
					DirtyFields("MailDay") = "MailDay"
					AssignmentParams("@param_MailDay") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' The full DateTime is stored and staged, date part included; nothing here reduces it to a
	''' time of day.
	''' </summary>
	Public Property MailTime() As DateTime
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_MailTime)
			End If
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MailTime") Then
					Throw (New ExpressionFoundException("MailTime"))
				Else
					m_MailTime = Value
					DirtyFields("MailTime") = "MailTime"
					AssignmentParams("@param_MailTime") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	Public Property ReportFormat() As Byte
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_ReportFormat)
			End If
		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReportFormat") Then
					Throw (New ExpressionFoundException("ReportFormat"))
				Else
					m_ReportFormat = Value
					DirtyFields("ReportFormat") = "ReportFormat"
					AssignmentParams("@param_ReportFormat") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' Message and Subject are stored as given, including Nothing or an empty string, with no
	''' length or content check.
	''' </summary>
	Public Property Message() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_Message)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Message") Then
					Throw (New ExpressionFoundException("Message"))
				Else
					m_Message = Value
					DirtyFields("Message") = "Message"
					AssignmentParams("@param_Message") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	Public Property Subject() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_Subject)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Subject") Then
					Throw (New ExpressionFoundException("Subject"))
				Else
					m_Subject = Value
					DirtyFields("Subject") = "Subject"
					AssignmentParams("@param_Subject") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' Nothing here fills LastModifiedUser or LastModifiedDate automatically. Callers must assign
	''' them like any other column for them to be staged.
	''' </summary>
	Public Property LastModifiedUser() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_LastModifiedUser)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
					Throw (New ExpressionFoundException("LastModifiedUser"))
				Else
					m_LastModifiedUser = Value
					DirtyFields("LastModifiedUser") = "LastModifiedUser"
					AssignmentParams("@param_LastModifiedUser") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' On an instance whose loaded row had a null here and that was never set, the getter returns
	''' DateTime.MinValue.
	''' </summary>
	Public Property LastModifiedDate() As DateTime
		Get
			If IsAffected Then
				Throw (New NoCurrentMailScheduledInformationException)
			Else
				Return (m_LastModifiedDate)
			End If
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
					Throw (New ExpressionFoundException("LastModifiedDate"))
				Else
					m_LastModifiedDate = Value
					DirtyFields("LastModifiedDate") = "LastModifiedDate"
					AssignmentParams("@param_LastModifiedDate") = Value
				End If
			Else
				Throw (New NoCurrentMailScheduledInformationException)
			End If
		End Set
	End Property
	''' <summary>
	''' Creates an unloaded wrapper. Every field starts at its type default until a setter or the
	''' loader fills it.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "MailScheduledInformation"
	End Sub
	''' <summary>
	''' The Condition string is handed unchanged to GenericWrapper together with the lock flag, and
	''' the table name is assigned only after that call returns.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "MailScheduledInformation"
	End Sub
	''' <summary>
	''' Reads eleven named columns from the reader's current row. The caller must already have
	''' positioned the reader, because this method never calls Read.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Columns are copied in order. If one fails, the fields before it keep their new
			' values and the rest keep their old ones, so the object is left partly loaded.
			If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then
				m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ScheduleId")) = False Then
				m_ScheduleId = Reader.GetValue(Reader.GetOrdinal("ScheduleId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailId")) = False Then
				m_MailId = Reader.GetValue(Reader.GetOrdinal("MailId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ScheduleTask")) = False Then
				' The implicit conversion from Object to Byte throws OverflowException for numbers
				' outside 0 to 255 and fails on non-numeric values. Either way the exception
				' leaves through the Catch.
				m_ScheduleTask = Reader.GetValue(Reader.GetOrdinal("ScheduleTask"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailDay")) = False Then
				' Integer fields convert implicitly, so a wider numeric column still loads as long
				' as each value fits in Int32.
				m_MailDay = Reader.GetValue(Reader.GetOrdinal("MailDay"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailTime")) = False Then
				m_MailTime = Reader.GetValue(Reader.GetOrdinal("MailTime"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ReportFormat")) = False Then
				m_ReportFormat = Reader.GetValue(Reader.GetOrdinal("ReportFormat"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Message")) = False Then
				m_Message = Reader.GetValue(Reader.GetOrdinal("Message"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Subject")) = False Then
				m_Subject = Reader.GetValue(Reader.GetOrdinal("Subject"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) = False Then
				m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) = False Then
				m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
			End If
		Catch E As Exception
			Throw (E)
		End Try
	End Sub
End Class
