' Represents one MailScheduledInformation row as eleven typed fields, filled by
' SetFieldValuesToFieldMembers from an open data reader and exposed through read/write properties.
' Reading and writing rely on members inherited from GenericWrapper. While IsAffected is True, any
' property access throws NoCurrentMailScheduledInformationException. An assignment is refused with
' ExpressionFoundException if ExpressionParams already holds the column's "@param_" key. An
' accepted assignment records the column in DirtyFields and its value in AssignmentParams. The
' class is MustInherit and its constructors are Protected, so a derived class must create it and
' supply the row.
Imports System.Data
Imports Fennoren

''' <summary>
''' Serializing an instance takes in these fields and requires the inherited GenericWrapper state to
''' be serializable as well.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMailScheduledInformation
    Inherits GenericWrapper


    Private m_ReportId As Integer
    Private m_ScheduleId As Integer
    Private m_MailId As String
    ''' <summary>
    ''' ScheduleTask and ReportFormat are Bytes, so a column value must fit 0 to 255; for example 3
    ''' converts, but 300 makes the row read fail with OverflowException.
    ''' </summary>
    Private m_ScheduleTask As Byte
    Private m_MailDay As Integer
    Private m_MailTime As DateTime
    Private m_ReportFormat As Byte
    Private m_Message As String
    Private m_Subject As String
    ''' <summary>
    ''' LastModifiedUser and LastModifiedDate change only through their setters or a row read;
    ''' nothing in this class fills them in when another property is assigned.
    ''' </summary>
    Private m_LastModifiedUser As String
    Private m_LastModifiedDate As DateTime

#Region " Property Members "
    ''' <summary>
    ''' Each of the eleven properties follows this pattern: the getter is guarded by IsAffected, and
    ''' the setter checks IsAffected, then ExpressionParams, then records the new value.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' A True IsAffected makes the getter throw, so the field is readable only while it is
            ' False.
            If Not Me.IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                ' The key checked is the same "@param_ReportId" key written to AssignmentParams
                ' below. A column registered as an expression cannot also get a plain value
                ' through this setter.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If

                ' The field is updated only after both guards pass, so a refused assignment leaves
                ' the field, DirtyFields and AssignmentParams unchanged.
                m_ReportId = Value

                ' Assigning by key keeps one entry per column. Setting ReportId to 5 and then 9
                ' leaves "ReportId" once in DirtyFields and 9 under "@param_ReportId".
                Me.DirtyFields.Item("ReportId") = "ReportId"
                Me.AssignmentParams.Item("@param_ReportId") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property ScheduleId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ScheduleId
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ScheduleId") Then
                    Throw New ExpressionFoundException("ScheduleId")
                End If

                m_ScheduleId = Value

                Me.DirtyFields.Item("ScheduleId") = "ScheduleId"
                Me.AssignmentParams.Item("@param_ScheduleId") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property MailId() As String
        Get
            If Not Me.IsAffected Then
                Return m_MailId
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailId") Then
                    Throw New ExpressionFoundException("MailId")
                End If

                m_MailId = Value

                Me.DirtyFields.Item("MailId") = "MailId"
                Me.AssignmentParams.Item("@param_MailId") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A Value passed as a Byte is already within 0 to 255, so only row reads, not this setter, can
    ''' hit the Byte range limit.
    ''' </summary>
    Public Property ScheduleTask() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ScheduleTask
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ScheduleTask") Then
                    Throw New ExpressionFoundException("ScheduleTask")
                End If

                m_ScheduleTask = Value

                Me.DirtyFields.Item("ScheduleTask") = "ScheduleTask"
                Me.AssignmentParams.Item("@param_ScheduleTask") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' MailDay is a plain Integer with no range check here, so any Integer, including 0 or a
    ''' negative number, is accepted and recorded.
    ''' </summary>
    Public Property MailDay() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MailDay
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailDay") Then
                    Throw New ExpressionFoundException("MailDay")
                End If

                m_MailDay = Value

                Me.DirtyFields.Item("MailDay") = "MailDay"
                Me.AssignmentParams.Item("@param_MailDay") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property MailTime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_MailTime
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailTime") Then
                    Throw New ExpressionFoundException("MailTime")
                End If

                m_MailTime = Value

                Me.DirtyFields.Item("MailTime") = "MailTime"
                Me.AssignmentParams.Item("@param_MailTime") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property ReportFormat() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ReportFormat
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReportFormat") Then
                    Throw New ExpressionFoundException("ReportFormat")
                End If

                m_ReportFormat = Value

                Me.DirtyFields.Item("ReportFormat") = "ReportFormat"
                Me.AssignmentParams.Item("@param_ReportFormat") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property Message() As String
        Get
            If Not Me.IsAffected Then
                Return m_Message
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Message") Then
                    Throw New ExpressionFoundException("Message")
                End If

                m_Message = Value

                Me.DirtyFields.Item("Message") = "Message"
                Me.AssignmentParams.Item("@param_Message") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property Subject() As String
        Get
            If Not Me.IsAffected Then
                Return m_Subject
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Subject") Then
                    Throw New ExpressionFoundException("Subject")
                End If

                m_Subject = Value

                Me.DirtyFields.Item("Subject") = "Subject"
                Me.AssignmentParams.Item("@param_Subject") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property LastModifiedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                End If

                m_LastModifiedUser = Value

                Me.DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
                Me.AssignmentParams.Item("@param_LastModifiedUser") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

    Public Property LastModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                End If

                m_LastModifiedDate = Value

                Me.DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
                Me.AssignmentParams.Item("@param_LastModifiedDate") = Value
            Else
                Throw New NoCurrentMailScheduledInformationException
            End If

        End Set
    End Property

#End Region
#Region " Constructors "
    ''' <summary>
    ''' Builds an instance without a Condition; Transaction defaults to Nothing and is passed to the
    ''' base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table receives "MailScheduledInformation" only after the base constructor has returned.
        Me.Table = "MailScheduledInformation"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base constructor as given; IsLockRequired defaults to
    ''' False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MailScheduledInformation"
    End Sub


#End Region

#Region " SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' Copies each column of the reader's current row into its field, looking each column up by
    ''' name with GetOrdinal, twice per column. A DBNull column is skipped, so the field keeps its
    ''' previous value, such as 0 for MailDay or Nothing for Message on a new instance. The reader
    ''' stays open after success and is closed only in the handlers.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                Me.m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleId")) Then
                Me.m_ScheduleId = Reader.GetValue(Reader.GetOrdinal("ScheduleId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailId")) Then
                Me.m_MailId = Reader.GetValue(Reader.GetOrdinal("MailId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleTask")) Then
                ' Like ReportFormat below, a stored value above 255 raises OverflowException from
                ' the implicit conversion to Byte.
                Me.m_ScheduleTask = Reader.GetValue(Reader.GetOrdinal("ScheduleTask"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailDay")) Then
                ' The conversion to Integer fails with OverflowException for a value outside the
                ' Integer range, for example a large value from a wider numeric column.
                Me.m_MailDay = Reader.GetValue(Reader.GetOrdinal("MailDay"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailTime")) Then
                ' The value from GetValue is converted implicitly to DateTime, and a value that
                ' cannot convert raises an exception that the general handler closes and rethrows.
                Me.m_MailTime = Reader.GetValue(Reader.GetOrdinal("MailTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportFormat")) Then
                Me.m_ReportFormat = Reader.GetValue(Reader.GetOrdinal("ReportFormat"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Message")) Then
                Me.m_Message = Reader.GetValue(Reader.GetOrdinal("Message"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Subject")) Then
                Me.m_Subject = Reader.GetValue(Reader.GetOrdinal("Subject"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                Me.m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                ' A null LastModifiedDate leaves the field unchanged, which on a new instance is
                ' the DateTime default.
                Me.m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            End If

        Catch ex As IndexOutOfRangeException
            ' A missing column name makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed and an ApplicationException is raised that names ex.Message and this table.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Every other exception from the reads or conversions also closes the reader before
            ' the same exception object is thrown again.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
