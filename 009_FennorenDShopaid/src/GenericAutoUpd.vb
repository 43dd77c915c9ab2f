' Maps one row of the AutoUpd table onto typed fields for concrete subclasses of GenericWrapper: a
' system name, an application path, last-login and version data, and two dates.
' SetFieldValuesToFieldMembers fills the fields from an IDataReader without touching change
' tracking. Each property setter both updates its field and records the change in the inherited
' DirtyFields and AssignmentParams collections. Every accessor, get or set, first checks the
' inherited IsAffected flag and throws NoCurrentAutoUpdException while it is set, and setters also
' refuse any field whose @param_ key is already present in ExpressionParams.
Imports System.Data

<Serializable()> Public MustInherit Class GenericAutoUpd
    Inherits GenericWrapper

#Region "Instance fields"
    Private m_SystemName As String
    Private m_ApplicationPath As String
    Private m_LastLoginUser As String
    ''' <summary>
    ''' The Date fields keep the Date type's default until loaded or assigned, since a DBNull column
    ''' is never written into them.
    ''' </summary>
    Private m_LastLoginDate As Date
    ''' <summary>
    ''' LastLoginVersion and CurrentVersion are plain Integers, and nothing in this class compares
    ''' them or keeps them in any order.
    ''' </summary>
    Private m_LastLoginVersion As Integer
    Private m_CurrentVersion As Integer
    Private m_AutoUpdDate As Date
    Private m_ApplicationDate As Date
#End Region

#Region "Properties"
    ''' <summary>
    ''' SystemName's accessors show the pattern all eight properties follow, differing only in
    ''' field, type and key name. Reading throws NoCurrentAutoUpdException whenever IsAffected is
    ''' True.
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return Me.m_SystemName
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' This check happens before any state changes, so a setter that throws leaves the
                ' field and both tracking collections untouched.
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If
                Me.m_SystemName = Value
                ' The property name goes into DirtyFields and the value into AssignmentParams
                ' under the same @param_ key tested against ExpressionParams above. This setter
                ' therefore only records a field whose key had no expression at the moment of the
                ' call.
                Me.DirtyFields("SystemName") = "SystemName"
                Me.AssignmentParams("@param_SystemName") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property ApplicationPath() As String
        Get
            If Not IsAffected Then
                Return Me.m_ApplicationPath
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ApplicationPath") Then
                    Throw New ExpressionFoundException("ApplicationPath")
                End If
                Me.m_ApplicationPath = Value
                Me.DirtyFields("ApplicationPath") = "ApplicationPath"
                Me.AssignmentParams("@param_ApplicationPath") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property LastLoginUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_LastLoginUser
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastLoginUser") Then
                    Throw New ExpressionFoundException("LastLoginUser")
                End If
                Me.m_LastLoginUser = Value
                Me.DirtyFields("LastLoginUser") = "LastLoginUser"
                Me.AssignmentParams("@param_LastLoginUser") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property LastLoginDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_LastLoginDate
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastLoginDate") Then
                    Throw New ExpressionFoundException("LastLoginDate")
                End If
                ' The Date is stored exactly as given, including its time part, since no
                ' truncation or rounding happens here.
                Me.m_LastLoginDate = Value
                Me.DirtyFields("LastLoginDate") = "LastLoginDate"
                Me.AssignmentParams("@param_LastLoginDate") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property LastLoginVersion() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_LastLoginVersion
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastLoginVersion") Then
                    Throw New ExpressionFoundException("LastLoginVersion")
                End If
                Me.m_LastLoginVersion = Value
                Me.DirtyFields("LastLoginVersion") = "LastLoginVersion"
                Me.AssignmentParams("@param_LastLoginVersion") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property CurrentVersion() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_CurrentVersion
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CurrentVersion") Then
                    Throw New ExpressionFoundException("CurrentVersion")
                End If
                Me.m_CurrentVersion = Value
                ' Assigning CurrentVersion 3 and then 4 writes twice to the same DirtyFields and
                ' AssignmentParams keys, leaving 4 as the recorded value.
                Me.DirtyFields("CurrentVersion") = "CurrentVersion"
                Me.AssignmentParams("@param_CurrentVersion") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property AutoUpdDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_AutoUpdDate
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoUpdDate") Then
                    Throw New ExpressionFoundException("AutoUpdDate")
                End If
                Me.m_AutoUpdDate = Value
                Me.DirtyFields("AutoUpdDate") = "AutoUpdDate"
                Me.AssignmentParams("@param_AutoUpdDate") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

    Public Property ApplicationDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_ApplicationDate
            End If
            Throw New NoCurrentAutoUpdException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ApplicationDate") Then
                    Throw New ExpressionFoundException("ApplicationDate")
                End If
                Me.m_ApplicationDate = Value
                Me.DirtyFields("ApplicationDate") = "ApplicationDate"
                Me.AssignmentParams("@param_ApplicationDate") = Value
            Else
                Throw New NoCurrentAutoUpdException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is set after the base constructor returns, so the name is assigned only once that
    ''' constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "AutoUpd"
    End Sub

    ''' <summary>
    ''' IsLockRequired defaults to False and passes straight to the base together with the condition
    ''' and transaction. Whatever it controls is decided there.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "AutoUpd"
    End Sub
#End Region
#Region "Methods"

    ''' <summary>
    ''' Copies the current row into the fields directly instead of through the properties. Loading
    ''' therefore skips the IsAffected and ExpressionParams checks and records nothing in
    ''' DirtyFields or AssignmentParams. The reader must be on a row and must expose all eight
    ''' column names, since GetOrdinal throws for a name it cannot find.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped, so the field keeps its previous value. Reloading into an
            ' object that already holds data leaves the old values wherever the new row is null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApplicationPath")) Then
                Me.m_ApplicationPath = Reader.GetValue(Reader.GetOrdinal("ApplicationPath"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastLoginUser")) Then
                Me.m_LastLoginUser = Reader.GetValue(Reader.GetOrdinal("LastLoginUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastLoginDate")) Then
                ' The Object from GetValue is converted to Date on assignment. A column value that
                ' cannot convert throws, and the later columns are not read.
                Me.m_LastLoginDate = Reader.GetValue(Reader.GetOrdinal("LastLoginDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastLoginVersion")) Then
                Me.m_LastLoginVersion = Reader.GetValue(Reader.GetOrdinal("LastLoginVersion"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrentVersion")) Then
                Me.m_CurrentVersion = Reader.GetValue(Reader.GetOrdinal("CurrentVersion"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoUpdDate")) Then
                Me.m_AutoUpdDate = Reader.GetValue(Reader.GetOrdinal("AutoUpdDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApplicationDate")) Then
                Me.m_ApplicationDate = Reader.GetValue(Reader.GetOrdinal("ApplicationDate"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
