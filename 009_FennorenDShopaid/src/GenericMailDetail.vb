' Represents one row of the MailDetails table as a GenericWrapper subclass with nine column
' properties. Every property follows one gate: reads and writes throw NoCurrentMailDetailException
' while IsAffected is true, and a write to a column already present in ExpressionParams throws
' ExpressionFoundException. An accepted write updates the field and stages the column in
' DirtyFields and its value in AssignmentParams for the base class. A derived class loads a row
' through SetFieldValuesToFieldMembers, which copies non-null columns into the fields without
' staging them.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Fennoren
<System.Serializable()>
Public MustInherit Class GenericMailDetail
	Inherits GenericWrapper
	''' <summary>
	''' MailDate and MailTime are separate DateTime fields, each read and written independently, and
	''' nothing here combines them. A fresh instance holds 0, Nothing, False and DateTime.MinValue
	''' until loaded or set.
	''' </summary>
	Private m_ReportId As Integer, m_MailDate As DateTime, m_MailTime As DateTime, m_FromId As System.String, m_ToId As System.String, m_MailStatus As Boolean, m_AttachFile As System.String, m_FileFormat As Byte, m_Subject As System.String
	Public Property ReportId() As Integer
		Get
			' The getter does no database work and returns whatever the field holds, so before any
			' load or assignment ReportId reads as 0.
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_ReportId)
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' Both checks run before anything is written, so a rejected write changes neither
				' the field nor DirtyFields nor AssignmentParams. An accepted ReportId = 42 gives
				' m_ReportId = 42, DirtyFields("ReportId") = "ReportId" and
				' AssignmentParams("@param_ReportId") = 42.
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					Throw (New ExpressionFoundException("ReportId"))
				Else
					m_ReportId = Value
					DirtyFields("ReportId") = "ReportId"
					AssignmentParams("@param_ReportId") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property MailDate() As DateTime
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_MailDate)
			End If
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MailDate") Then
					Throw (New ExpressionFoundException("MailDate"))
				Else
					m_MailDate = Value
					DirtyFields("MailDate") = "MailDate"
					AssignmentParams("@param_MailDate") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property MailTime() As DateTime
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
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
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property FromId() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_FromId)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FromId") Then
					Throw (New ExpressionFoundException("FromId"))
				Else
					m_FromId = Value
					DirtyFields("FromId") = "FromId"
					AssignmentParams("@param_FromId") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property ToId() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_ToId)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ToId") Then
					Throw (New ExpressionFoundException("ToId"))
				Else
					m_ToId = Value
					DirtyFields("ToId") = "ToId"
					AssignmentParams("@param_ToId") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	''' <summary>
	''' MailStatus is a plain Boolean, so a column that was null when loaded reads back as False on
	''' a fresh instance, the same as a stored False.
	''' </summary>
	Public Property MailStatus() As Boolean
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_MailStatus)
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MailStatus") Then
					Throw (New ExpressionFoundException("MailStatus"))
				Else
					m_MailStatus = Value
					DirtyFields("MailStatus") = "MailStatus"
					AssignmentParams("@param_MailStatus") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property AttachFile() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_AttachFile)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AttachFile") Then
					Throw (New ExpressionFoundException("AttachFile"))
				Else
					m_AttachFile = Value
					DirtyFields("AttachFile") = "AttachFile"
					AssignmentParams("@param_AttachFile") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property FileFormat() As Byte
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
			Else
				Return (m_FileFormat)
			End If
		End Get
		Set(ByVal Value As Byte)
			' The Byte parameter limits the staged value to 0 to 255; a wider value has to be
			' converted before this setter is reached.
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FileFormat") Then
					Throw (New ExpressionFoundException("FileFormat"))
				Else
					m_FileFormat = Value
					DirtyFields("FileFormat") = "FileFormat"
					AssignmentParams("@param_FileFormat") = Value
				End If
			Else
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	Public Property Subject() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentMailDetailException)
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
				Throw (New NoCurrentMailDetailException)
			End If
		End Set
	End Property
	''' <summary>
	''' Creates an unloaded object. Table is set after MyBase.New returns, so the base constructor
	''' runs before this class has named its table.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "MailDetails"
	End Sub
	''' <summary>
	''' Condition, Transaction and IsLockRequired go straight to GenericWrapper; this class only
	''' adds the MailDetails table name afterwards.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "MailDetails"
	End Sub
	''' <summary>
	''' Derived classes can override this to read extra columns. An override that does not call
	''' MyBase leaves these nine fields unfilled.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Each column is located by name twice, once for the null test and once for the read.
			' A missing column makes GetOrdinal throw, and the Catch passes that exception on to
			' the caller.
			If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then
				m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailDate")) = False Then
				m_MailDate = Reader.GetValue(Reader.GetOrdinal("MailDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailTime")) = False Then
				m_MailTime = Reader.GetValue(Reader.GetOrdinal("MailTime"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("FromId")) = False Then
				m_FromId = Reader.GetValue(Reader.GetOrdinal("FromId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ToId")) = False Then
				m_ToId = Reader.GetValue(Reader.GetOrdinal("ToId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MailStatus")) = False Then
				m_MailStatus = Reader.GetValue(Reader.GetOrdinal("MailStatus"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("AttachFile")) = False Then
				m_AttachFile = Reader.GetValue(Reader.GetOrdinal("AttachFile"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("FileFormat")) = False Then
				' GetValue returns Object, which is converted implicitly to Byte here. A stored
				' number above 255 makes the conversion throw OverflowException, which propagates
				' like any other failure.
				m_FileFormat = Reader.GetValue(Reader.GetOrdinal("FileFormat"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Subject")) = False Then
				m_Subject = Reader.GetValue(Reader.GetOrdinal("Subject"))
			End If
		Catch E As Exception
			Throw (E)
		End Try
	End Sub
End Class
