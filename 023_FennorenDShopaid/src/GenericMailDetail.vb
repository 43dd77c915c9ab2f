' Maps one MailDetails row to nine typed fields and exposes them as properties that share the
' inherited GenericWrapper state. A derived class reads a row with SetFieldValuesToFieldMembers,
' which copies each non-null column into its field. Callers then read or assign the properties.
' Every property access is refused with NoCurrentMailDetailException while IsAffected is True.
' Every assignment is refused with ExpressionFoundException when the column already has an
' "@param_" entry in ExpressionParams. An accepted assignment marks the column in DirtyFields and
' stores the value in AssignmentParams under its "@param_" key.
Imports System.Data
Imports Fennoren

''' <summary>
''' Binary serialization of an instance covers these private fields and also requires the inherited
''' GenericWrapper state to be serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMailDetail
    Inherits GenericWrapper


    Private m_ReportId As Integer
    ''' <summary>
    ''' MailDate and MailTime are separate DateTime fields read from separate columns, and nothing
    ''' here combines them into one value.
    ''' </summary>
    Private m_MailDate As DateTime
    Private m_MailTime As DateTime
    Private m_FromId As String
    Private m_ToId As String
    Private m_MailStatus As Boolean
    Private m_AttachFile As String
    ''' <summary>
    ''' Being a Byte, FileFormat can hold only 0 to 255; a column value of 7 converts, while 256
    ''' fails when the row is read.
    ''' </summary>
    Private m_FileFormat As Byte
    Private m_Subject As String

#Region " Property Members "
    ''' <summary>
    ''' The same get and set pattern repeats for all nine properties, and only the column name
    ''' differs.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' The getter throws rather than returning the field whenever IsAffected is True.
            If Not Me.IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                ' An existing "@param_ReportId" entry in ExpressionParams blocks the assignment
                ' before the field is touched, so the field and both collections stay as they
                ' were.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If

                m_ReportId = Value

                ' DirtyFields is keyed and valued by the plain column name, while AssignmentParams
                ' uses the "@param_" form. Repeated assignments replace the existing entries
                ' rather than adding new ones.
                Me.DirtyFields.Item("ReportId") = "ReportId"
                Me.AssignmentParams.Item("@param_ReportId") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property MailDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_MailDate
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailDate") Then
                    Throw New ExpressionFoundException("MailDate")
                End If

                m_MailDate = Value

                Me.DirtyFields.Item("MailDate") = "MailDate"
                Me.AssignmentParams.Item("@param_MailDate") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property MailTime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_MailTime
            Else
                Throw New NoCurrentMailDetailException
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
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property FromId() As String
        Get
            If Not Me.IsAffected Then
                Return m_FromId
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_FromId") Then
                    Throw New ExpressionFoundException("FromId")
                End If

                m_FromId = Value

                Me.DirtyFields.Item("FromId") = "FromId"
                Me.AssignmentParams.Item("@param_FromId") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property ToId() As String
        Get
            If Not Me.IsAffected Then
                Return m_ToId
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ToId") Then
                    Throw New ExpressionFoundException("ToId")
                End If

                m_ToId = Value

                Me.DirtyFields.Item("ToId") = "ToId"
                Me.AssignmentParams.Item("@param_ToId") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    ''' <summary>
    ''' MailStatus is a Boolean, so a row always yields True or False, and a null column leaves the
    ''' earlier value, False on a new instance.
    ''' </summary>
    Public Property MailStatus() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_MailStatus
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailStatus") Then
                    Throw New ExpressionFoundException("MailStatus")
                End If

                m_MailStatus = Value

                Me.DirtyFields.Item("MailStatus") = "MailStatus"
                Me.AssignmentParams.Item("@param_MailStatus") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property AttachFile() As String
        Get
            If Not Me.IsAffected Then
                Return m_AttachFile
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_AttachFile") Then
                    Throw New ExpressionFoundException("AttachFile")
                End If

                m_AttachFile = Value

                Me.DirtyFields.Item("AttachFile") = "AttachFile"
                Me.AssignmentParams.Item("@param_AttachFile") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property FileFormat() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_FileFormat
            Else
                Throw New NoCurrentMailDetailException
            End If
        End Get

        Set(ByVal Value As Byte)
            ' A Value typed as Byte is already within 0 to 255, so the range limit that applies
            ' when reading a row cannot fail here.
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_FileFormat") Then
                    Throw New ExpressionFoundException("FileFormat")
                End If

                m_FileFormat = Value

                Me.DirtyFields.Item("FileFormat") = "FileFormat"
                Me.AssignmentParams.Item("@param_FileFormat") = Value
            Else
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

    Public Property Subject() As String
        Get
            If Not Me.IsAffected Then
                Return m_Subject
            Else
                Throw New NoCurrentMailDetailException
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
                Throw New NoCurrentMailDetailException
            End If

        End Set
    End Property

#End Region
#Region " Constructors "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so it holds "MailDetails" only from this
        ' point on.
        Me.Table = "MailDetails"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; Transaction
    ''' defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MailDetails"
    End Sub


#End Region

#Region " SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' Reads the reader's current row column by column, looking each name up with GetOrdinal.
    ''' DBNull columns are skipped, so their fields keep whatever they held before. The reader is
    ''' closed only when an exception occurs; after a successful read it stays open for the caller.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                Me.m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailDate")) Then
                Me.m_MailDate = Reader.GetValue(Reader.GetOrdinal("MailDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailTime")) Then
                Me.m_MailTime = Reader.GetValue(Reader.GetOrdinal("MailTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FromId")) Then
                Me.m_FromId = Reader.GetValue(Reader.GetOrdinal("FromId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ToId")) Then
                Me.m_ToId = Reader.GetValue(Reader.GetOrdinal("ToId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MailStatus")) Then
                ' The Object from GetValue is converted implicitly; a numeric column value of 0
                ' becomes False and any other number becomes True.
                Me.m_MailStatus = Reader.GetValue(Reader.GetOrdinal("MailStatus"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttachFile")) Then
                Me.m_AttachFile = Reader.GetValue(Reader.GetOrdinal("AttachFile"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FileFormat")) Then
                ' A stored value above 255 raises OverflowException here. The general handler
                ' below then closes the reader and rethrows it.
                Me.m_FileFormat = Reader.GetValue(Reader.GetOrdinal("FileFormat"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Subject")) Then
                Me.m_Subject = Reader.GetValue(Reader.GetOrdinal("Subject"))
            End If

        Catch ex As IndexOutOfRangeException
            ' IndexOutOfRangeException comes from GetOrdinal when a named column is absent. It is
            ' wrapped in an ApplicationException whose text joins ex.Message with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, including a conversion error in one of the assignments above,
            ' also closes the reader before the same exception object is thrown again.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
