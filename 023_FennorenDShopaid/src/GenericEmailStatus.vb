'*******************************************
' CLASS: GenericEmailStatus
'Table: EmailStatus
'*******************************************

Imports System.Data.SqlClient
Imports Fennoren
<System.Serializable()> _
Public MustInherit Class GenericEmailStatus
    Inherits GenericWrapper

  'Table Name
  Private Const MY_TABLENAME As String = "EmailStatus"


  'Field Variables 
  Private m_Id As Integer
  ''' <summary>
  ''' SentDate and SentTime are both DateTime fields, each loaded with CDate from its own column.
  ''' </summary>
  Private m_MailId As String
  Private m_Subject As String
  Private m_Status As Integer
  Private m_SentDate As DateTime
  Private m_SentTime As DateTime
  Private m_UserName As String
  Private m_DocumentId As Integer


  'Default Constructor
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)

      ' Table is set after the base constructor returns. The error text in
      ' SetFieldValuesToFieldMembers reads it.
      Me.Table = MY_TABLENAME


  End Sub

  'Default Constructor with Full Access Control
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' The base constructor receives the condition, transaction and lock flag unchanged.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = MY_TABLENAME
  End Sub

  'Fills the field members from the datareader
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' A NULL column leaves its field unchanged, so reloading an instance keeps the earlier row's
    ' value in that field. Every one of the eight column names must exist in the reader.
    Try
      If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
        m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("MailId"))) Then
        m_MailId = CStr(Reader.GetValue(Reader.GetOrdinal("MailId")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("Subject"))) Then
        m_Subject = CStr(Reader.GetValue(Reader.GetOrdinal("Subject")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("Status"))) Then
        ' CInt needs a value that converts to an Integer. A non-numeric value throws
        ' InvalidCastException, and a value that is too large throws OverflowException; both go to
        ' the general catch.
        m_Status = CInt(Reader.GetValue(Reader.GetOrdinal("Status")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("SentDate"))) Then
        m_SentDate = CDate(Reader.GetValue(Reader.GetOrdinal("SentDate")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("SentTime"))) Then
        ' SentTime goes through CDate just as SentDate does, so its column value must convert to a
        ' full DateTime.
        m_SentTime = CDate(Reader.GetValue(Reader.GetOrdinal("SentTime")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then
        m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("DocumentId"))) Then
        m_DocumentId = CInt(Reader.GetValue(Reader.GetOrdinal("DocumentId")))
			End If

    Catch Ex As IndexOutOfRangeException
      ' A column missing from the reader makes GetOrdinal throw IndexOutOfRangeException. The
      ' reader is closed, and the caught message is placed in the "The Field ... does not exist"
      ' text.
      Reader.Close()
      Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Table)

    Catch Ex1 As Exception
      ' Other failures also close the reader before being rethrown.
      Reader.Close()
      Throw Ex1

    End Try


  End Sub

  'Accessor properties for the fields



    Public Property Id() As Integer
      Get

		' Every getter here throws once IsAffected is True, even for values that were loaded
		' earlier.
		If Not IsAffected Then
	      Return m_Id

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As Integer)

		' Every setter applies the same IsAffected check, then rejects the value if
		' ExpressionParams already holds its "@param_" key.
		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_Id") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("Id")
			End If
			' Repeated assignments overwrite the same DirtyFields and AssignmentParams keys, so a
			' column is queued once with its latest value.
			m_Id = Value
			DirtyFields("Id") = "Id"
			AssignmentParams("@param_Id") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property MailId() As String
      Get

		If Not IsAffected Then
	      Return m_MailId

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_MailId") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("MailId")
			End If
			m_MailId = Value
			DirtyFields("MailId") = "MailId"
			AssignmentParams("@param_MailId") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property Subject() As String
      Get

		If Not IsAffected Then
	      Return m_Subject

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_Subject") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("Subject")
			End If
			m_Subject = Value
			DirtyFields("Subject") = "Subject"
			AssignmentParams("@param_Subject") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property Status() As Integer
      Get

		If Not IsAffected Then
	      Return m_Status

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As Integer)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_Status") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("Status")
			End If
			m_Status = Value
			DirtyFields("Status") = "Status"
			AssignmentParams("@param_Status") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property SentDate() As DateTime
      Get

		If Not IsAffected Then
	      Return m_SentDate

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As DateTime)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_SentDate") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("SentDate")
			End If
			m_SentDate = Value
			DirtyFields("SentDate") = "SentDate"
			AssignmentParams("@param_SentDate") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property SentTime() As DateTime
      Get

		If Not IsAffected Then
	      Return m_SentTime

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As DateTime)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_SentTime") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("SentTime")
			End If
			m_SentTime = Value
			DirtyFields("SentTime") = "SentTime"
			AssignmentParams("@param_SentTime") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property UserName() As String
      Get

		If Not IsAffected Then
	      Return m_UserName

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_UserName") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("UserName")
			End If
			m_UserName = Value
			DirtyFields("UserName") = "UserName"
			AssignmentParams("@param_UserName") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property
    Public Property DocumentId() As Integer
      Get

		If Not IsAffected Then
	      Return m_DocumentId

		
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Get
     Set(ByVal Value As Integer)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_DocumentId") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("DocumentId")
			End If
			' For example, setting DocumentId to 7 stores 7 in m_DocumentId,
			' DirtyFields("DocumentId") = "DocumentId" and AssignmentParams("@param_DocumentId") =
			' 7.
			m_DocumentId = Value
			DirtyFields("DocumentId") = "DocumentId"
			AssignmentParams("@param_DocumentId") = Value
		Else
			Throw New NoCurrentEmailStatusException()
		End If


      End Set
    End Property


End Class
