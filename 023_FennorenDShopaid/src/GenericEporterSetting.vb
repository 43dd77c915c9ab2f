' Maps one row of the EporterSettings table onto typed properties for classes derived from this
' abstract wrapper. Values come in through SetFieldValuesToFieldMembers, which copies non-null
' reader columns into the private backing members. Values go out through the property setters,
' which record the column in DirtyFields and the value in AssignmentParams under an "@param_" key.
' Every getter and setter first checks IsAffected and throws NoCurrentEporterSettingException when
' it is true. Both constructors hand their arguments to GenericWrapper and then set Table to
' "EporterSettings".
Option Explicit On
Imports Fennoren
''' <summary>
''' This class provides fields and methods to access and work on columns and records of table EporterSettings. For easier, safer and less errorprone oopsdata layer access use classes derived from this class instead of direct access. 
''' </summary>
<System.Serializable()> Public MustInherit Class GenericEporterSetting
    Inherits GenericWrapper

#Region "BackingMembers"
    ''' <summary>
    ''' Both the reader loader and the setters write these members. A column that reads as DBNull
    ''' leaves its member unchanged, so it keeps its previous or default value (0 or Nothing).
    ''' </summary>
    Private m_ID As Integer
    Private m_HOOutletCode As String
    Private m_FTPid As String
    Private m_SentFolder As String
    Private m_ReceivedFolder As String
    Private m_Lifetimeofsentcontent As Integer
    Private m_Lifetimeofreceivedcontent As Integer
    Private m_Bandwidthlimit As Integer
#End Region

#Region "PublicProperties"

    ''' <summary>
    ''' Each of the eight properties follows this same guard pattern, and reading a getter has no
    ''' side effects. When IsAffected is true, both the getter and the setter throw
    ''' NoCurrentEporterSettingException instead of touching m_ID.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' This check runs before anything is written. If an expression is already
                ' registered under "@param_ID", the assignment throws, and m_ID, DirtyFields and
                ' AssignmentParams all stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New Fennoren.ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' DirtyFields is keyed by the column name, so assigning the property twice writes
                ' the same entry again rather than adding a second one.
                Me.DirtyFields.Item("ID") = "ID"
                Me.AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property HOOutletCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_HOOutletCode
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HOOutletCode") Then
                    Throw New Fennoren.ExpressionFoundException("HOOutletCode")
                End If
                m_HOOutletCode = Value
                Me.DirtyFields.Item("HOOutletCode") = "HOOutletCode"
                Me.AssignmentParams("@param_HOOutletCode") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property FTPid() As String
        Get
            If Not Me.IsAffected Then
                Return m_FTPid
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FTPid") Then
                    Throw New Fennoren.ExpressionFoundException("FTPid")
                End If
                m_FTPid = Value
                Me.DirtyFields.Item("FTPid") = "FTPid"
                Me.AssignmentParams("@param_FTPid") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property SentFolder() As String
        Get
            If Not Me.IsAffected Then
                Return m_SentFolder
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SentFolder") Then
                    Throw New Fennoren.ExpressionFoundException("SentFolder")
                End If
                m_SentFolder = Value
                Me.DirtyFields.Item("SentFolder") = "SentFolder"
                Me.AssignmentParams("@param_SentFolder") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property ReceivedFolder() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReceivedFolder
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReceivedFolder") Then
                    Throw New Fennoren.ExpressionFoundException("ReceivedFolder")
                End If
                m_ReceivedFolder = Value
                Me.DirtyFields.Item("ReceivedFolder") = "ReceivedFolder"
                Me.AssignmentParams("@param_ReceivedFolder") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lifetimeofsentcontent and Lifetimeofreceivedcontent are plain Integers here. No range or
    ''' sign check is made, so any Integer value reaches AssignmentParams unchanged.
    ''' </summary>
    Public Property Lifetimeofsentcontent() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Lifetimeofsentcontent
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lifetimeofsentcontent") Then
                    Throw New Fennoren.ExpressionFoundException("Lifetimeofsentcontent")
                End If
                m_Lifetimeofsentcontent = Value
                Me.DirtyFields.Item("Lifetimeofsentcontent") = "Lifetimeofsentcontent"
                Me.AssignmentParams("@param_Lifetimeofsentcontent") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property Lifetimeofreceivedcontent() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Lifetimeofreceivedcontent
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lifetimeofreceivedcontent") Then
                    Throw New Fennoren.ExpressionFoundException("Lifetimeofreceivedcontent")
                End If
                m_Lifetimeofreceivedcontent = Value
                Me.DirtyFields.Item("Lifetimeofreceivedcontent") = "Lifetimeofreceivedcontent"
                Me.AssignmentParams("@param_Lifetimeofreceivedcontent") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

    Public Property Bandwidthlimit() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Bandwidthlimit
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bandwidthlimit") Then
                    Throw New Fennoren.ExpressionFoundException("Bandwidthlimit")
                End If
                m_Bandwidthlimit = Value
                Me.DirtyFields.Item("Bandwidthlimit") = "Bandwidthlimit"
                Me.AssignmentParams("@param_Bandwidthlimit") = Value
            Else
                Throw New NoCurrentEporterSettingException()
            End If
        End Set
    End Property

#End Region

#Region "CommonMethods"

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so it holds "EporterSettings" only once the
    ''' base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "EporterSettings"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged.
    ''' Table is assigned afterwards, as in the other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "EporterSettings"
    End Sub
#End Region

    ''' <summary>
    ''' Each column is looked up by name twice, once for IsDBNull and once for GetValue. The values
    ''' go straight into the backing members, bypassing the setters, so loading a row adds nothing
    ''' to DirtyFields or AssignmentParams. If a later column fails, the earlier members have
    ''' already been overwritten.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then
                ' CInt rounds a non-integral value to the nearest even number: 2.5 becomes 2 and
                ' 3.5 becomes 4. A value outside the Integer range throws, and the general Catch
                ' below handles it.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("HOOutletCode"))) Then
                m_HOOutletCode = CStr(Reader.GetValue(Reader.GetOrdinal("HOOutletCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FTPid"))) Then
                m_FTPid = CStr(Reader.GetValue(Reader.GetOrdinal("FTPid")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SentFolder"))) Then
                m_SentFolder = CStr(Reader.GetValue(Reader.GetOrdinal("SentFolder")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReceivedFolder"))) Then
                m_ReceivedFolder = CStr(Reader.GetValue(Reader.GetOrdinal("ReceivedFolder")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lifetimeofsentcontent"))) Then
                m_Lifetimeofsentcontent = CInt(Reader.GetValue(Reader.GetOrdinal("Lifetimeofsentcontent")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lifetimeofreceivedcontent"))) Then
                m_Lifetimeofreceivedcontent = CInt(Reader.GetValue(Reader.GetOrdinal("Lifetimeofreceivedcontent")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Bandwidthlimit"))) Then
                m_Bandwidthlimit = CInt(Reader.GetValue(Reader.GetOrdinal("Bandwidthlimit")))
            End If
        Catch ie As System.IndexOutOfRangeException
            ' The reader is closed on both failure paths before rethrowing, but the success path
            ' leaves it open for the caller. The exception's message text is placed where the
            ' field name goes in the new message.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ie.Message & " does not exist in table " & Me.Table)
        Catch t As System.Exception
            ' Any other failure, such as a conversion error from CInt or CStr, also closes the
            ' reader and then rethrows the same exception object.
            Reader.Close()
            Throw t
        End Try
    End Sub

End Class
