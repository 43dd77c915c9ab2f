' Holds one row of the ClientInformation table as twelve typed fields, each exposed through a
' property that works only while the inherited IsAffected flag is False. Rows come in through
' SetFieldValuesToFieldMembers, which copies non-null reader columns straight into the private
' fields and records nothing. Each property setter updates its field and also records the change
' in the inherited DirtyFields and AssignmentParams collections. A setter refuses to run when
' ExpressionParams already holds that column's "@param_" key, so a plain value cannot be added
' once an expression entry for the column exists. Derived classes create instances through the
' protected constructors, which pass the connection, transaction and optional condition to
' GenericWrapper and then set Table.
Imports System

Imports Fennoren

''' <summary>
''' The class is MustInherit and has only protected constructors, so a usable instance always comes
''' from a derived class that calls one of them.
''' </summary>
<Serializable()>
Public MustInherit Class GenericClientInformation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' These twelve fields hold the row as last loaded or last set. A field that has never been
    ''' loaded or assigned keeps its type default: 0, Nothing or False.
    ''' </summary>
    Private m_ClientId As Integer
    Private m_ClientPath As String
    Private m_ServerIP As String
    Private m_SystemName As String
    Private m_TerminalNo As Integer
    Private m_UserName As String
    Private m_LocationId As Integer
    Private m_IsActive As Boolean
    Private m_ConnectionId As Integer
    Private m_ConnectionTime As Date
    Private m_IsAutoBackUp As Boolean
    Private m_KeyValue As String

    ''' <summary>
    ''' Every property in this class follows one pattern. The getter returns the backing field. The
    ''' setter stores the value, marks the column dirty and records the parameter value. Both throw
    ''' NoCurrentClientInformationException when IsAffected is True.
    ''' </summary>
    Public Property ClientId() As Integer
        Get
            ' The guard is in the getter as well as the setter, so reading after IsAffected turns
            ' True throws instead of returning the last loaded value.
            If Not Me.IsAffected Then
                Return Me.m_ClientId
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' This test comes before any write, so a rejected assignment leaves the field,
                ' DirtyFields and AssignmentParams exactly as they were.
                If Me.ExpressionParams.ContainsKey("@param_ClientId") Then
                    Throw New Fennoren.ExpressionFoundException("ClientId")
                End If
                Me.m_ClientId = value
                ' DirtyFields is keyed and valued by the bare column name. Assigning ClientId
                ' twice writes the same key again rather than adding a new name.
                Me.DirtyFields("ClientId") = "ClientId"
                ' The parameter key is "@param_" joined directly to the column name, here
                ' "@param_ClientId". This is the same key that was tested against ExpressionParams
                ' above, which keeps the two collections comparable.
                Me.AssignmentParams("@param_ClientId") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property ClientPath() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ClientPath
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ClientPath") Then
                    Throw New Fennoren.ExpressionFoundException("ClientPath")
                End If
                Me.m_ClientPath = value
                Me.DirtyFields("ClientPath") = "ClientPath"
                Me.AssignmentParams("@param_ClientPath") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property ServerIP() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ServerIP
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ServerIP") Then
                    Throw New Fennoren.ExpressionFoundException("ServerIP")
                End If
                Me.m_ServerIP = value
                Me.DirtyFields("ServerIP") = "ServerIP"
                Me.AssignmentParams("@param_ServerIP") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property SystemName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SystemName
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New Fennoren.ExpressionFoundException("SystemName")
                End If
                Me.m_SystemName = value
                Me.DirtyFields("SystemName") = "SystemName"
                Me.AssignmentParams("@param_SystemName") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property TerminalNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TerminalNo
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New Fennoren.ExpressionFoundException("TerminalNo")
                End If
                Me.m_TerminalNo = value
                Me.DirtyFields("TerminalNo") = "TerminalNo"
                Me.AssignmentParams("@param_TerminalNo") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If
                Me.m_UserName = value
                Me.DirtyFields("UserName") = "UserName"
                Me.AssignmentParams("@param_UserName") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property LocationId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_LocationId
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New Fennoren.ExpressionFoundException("LocationId")
                End If
                Me.m_LocationId = value
                Me.DirtyFields("LocationId") = "LocationId"
                Me.AssignmentParams("@param_LocationId") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsActive
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                End If
                Me.m_IsActive = value
                Me.DirtyFields("IsActive") = "IsActive"
                Me.AssignmentParams("@param_IsActive") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property ConnectionId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ConnectionId
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConnectionId") Then
                    Throw New Fennoren.ExpressionFoundException("ConnectionId")
                End If
                Me.m_ConnectionId = value
                Me.DirtyFields("ConnectionId") = "ConnectionId"
                Me.AssignmentParams("@param_ConnectionId") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so an unloaded ConnectionTime, or one whose column was NULL, reads
    ''' back as the Date default rather than Nothing. A check for Nothing cannot reveal that the
    ''' value is unset.
    ''' </summary>
    Public Property ConnectionTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ConnectionTime
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConnectionTime") Then
                    Throw New Fennoren.ExpressionFoundException("ConnectionTime")
                End If
                Me.m_ConnectionTime = value
                Me.DirtyFields("ConnectionTime") = "ConnectionTime"
                Me.AssignmentParams("@param_ConnectionTime") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    Public Property IsAutoBackUp() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsAutoBackUp
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsAutoBackUp") Then
                    Throw New Fennoren.ExpressionFoundException("IsAutoBackUp")
                End If
                Me.m_IsAutoBackUp = value
                Me.DirtyFields("IsAutoBackUp") = "IsAutoBackUp"
                Me.AssignmentParams("@param_IsAutoBackUp") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Nothing value passes unchanged into both m_KeyValue and AssignmentParams; no value is
    ''' validated here.
    ''' </summary>
    Public Property KeyValue() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_KeyValue
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_KeyValue") Then
                    Throw New Fennoren.ExpressionFoundException("KeyValue")
                End If
                Me.m_KeyValue = value
                Me.DirtyFields("KeyValue") = "KeyValue"
                Me.AssignmentParams("@param_KeyValue") = value
            Else
                Throw New Fennoren.NoCurrentClientInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Passes the connection and the optional transaction to GenericWrapper, then names the table.
    ''' Table is assigned only after MyBase.New returns, so the base constructor has finished
    ''' running before Table holds "ClientInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)

        'The following numbered line(s) may be modified if necessary.
        '1. Set the default table into base.
        Me.Table = "ClientInformation"


    End Sub

    ''' <summary>
    ''' This overload also forwards a condition string and an IsLockRequired flag, which is False
    ''' when omitted. Their effect is decided in the base class. Table is set afterwards, as in the
    ''' other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'The following numbered line(s) may be modified if necessary.
        '1. Set the default table into base.
        Me.Table = "ClientInformation"

    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields without going through the setters.
    ''' Nothing is marked dirty or queued as a parameter, and IsAffected is not consulted. The
    ''' reader must already be positioned on a row and expose all twelve column names, because
    ''' GetOrdinal fails on a missing column. The method is Overridable, so a derived class can read
    ''' further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try

            ' A NULL column is skipped, not cleared. If m_ClientId is 7 from an earlier load and
            ' the new row has NULL, m_ClientId stays 7.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClientId")) Then
                ' GetValue returns Object, and the assignment relies on implicit conversion. A
                ' column value that cannot convert to Integer raises an exception here and stops
                ' the remaining columns from loading.
                Me.m_ClientId = Reader.GetValue(Reader.GetOrdinal("ClientId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClientPath")) Then
                Me.m_ClientPath = Reader.GetValue(Reader.GetOrdinal("ClientPath"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServerIP")) Then
                Me.m_ServerIP = Reader.GetValue(Reader.GetOrdinal("ServerIP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
                Me.m_TerminalNo = Reader.GetValue(Reader.GetOrdinal("TerminalNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                Me.m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' Implicit conversion to Boolean accepts a bit column directly. A numeric column
                ' also converts, with any nonzero value becoming True.
                Me.m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConnectionId")) Then
                Me.m_ConnectionId = Reader.GetValue(Reader.GetOrdinal("ConnectionId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConnectionTime")) Then
                ' A date column converts directly. A string column would go through VB's
                ' culture-dependent string-to-date conversion.
                Me.m_ConnectionTime = Reader.GetValue(Reader.GetOrdinal("ConnectionTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoBackUp")) Then
                Me.m_IsAutoBackUp = Reader.GetValue(Reader.GetOrdinal("IsAutoBackUp"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("KeyValue")) Then
                Me.m_KeyValue = Reader.GetValue(Reader.GetOrdinal("KeyValue"))
            End If

        Catch Ex As System.Exception

            ' Rethrows whatever a column read raised. Fields assigned before the failing column
            ' keep their new values, so the object can hold a partly loaded row.
            Throw Ex

        End Try

    End Sub

End Class
