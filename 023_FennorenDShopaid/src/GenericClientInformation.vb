' Maps one row of the ClientInformation table onto typed properties, on top of
' Fennoren.GenericWrapper, which holds the connection and the IsAffected, ExpressionParams,
' DirtyFields and AssignmentParams members used throughout. SetFieldValuesToFieldMembers loads the
' private fields from a reader positioned on a row, and the getters return those fields. Each
' setter writes its field and records the change under the column name in DirtyFields and under an
' "@param_" key in AssignmentParams. Both reading and writing refuse to work while IsAffected is
' True. A load failure closes the reader, and a missing column is reported with the table name.
Imports System

<Serializable()> _
Public MustInherit Class GenericClientInformation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each field caches the last value loaded from the reader or assigned through a setter. A NULL
    ''' or unloaded column leaves its field at 0, Nothing, False or DateTime.MinValue.
    ''' </summary>
    Private m_ClientId As Int32
    Private m_ClientPath As String
    Private m_ServerIP As String
    Private m_SystemName As String
    Private m_TerminalNo As Int32
    Private m_UserName As String
    Private m_LocationId As Int32
    Private m_IsActive As Boolean
    Private m_ConnectionId As Int32
    Private m_ConnectionTime As DateTime
    Private m_IsAutoBackUp As Boolean
    Private m_KeyValue As String


    ''' <summary>
    ''' Every property here shares one guard: both accessors throw
    ''' NoCurrentClientInformationException whenever MyBase.IsAffected is True.
    ''' </summary>
    Public Property ClientId() As Int32
        Get
            ' The getter returns the cached field without querying the table, so it reflects only
            ' the last load or set.
            If MyBase.IsAffected = False Then
                Return m_ClientId
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            ' IsAffected is tested before ExpressionParams. On an affected object,
            ' NoCurrentClientInformationException wins even if an expression exists for the
            ' column.
            If MyBase.IsAffected = False Then
                ' A column already bound to an expression in ExpressionParams cannot also get a
                ' plain value. ExpressionFoundException is thrown and nothing is recorded.
                If MyBase.ExpressionParams.ContainsKey("@param_ClientId") Then
                    Throw New ExpressionFoundException("ClientId")
                Else
                    ' Setting ClientId to 7 stores 7 in m_ClientId, adds "ClientId" to DirtyFields
                    ' and puts 7 under "@param_ClientId" in AssignmentParams. A later set
                    ' overwrites those same keys.
                    m_ClientId = Value
                    MyBase.DirtyFields("ClientId") = "ClientId"
                    MyBase.AssignmentParams("@param_ClientId") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ClientPath is accepted as given with no check. Nothing can be stored, and it is recorded in
    ''' AssignmentParams like any other value.
    ''' </summary>
    Public Property ClientPath() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_ClientPath
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ClientPath") Then
                    Throw New ExpressionFoundException("ClientPath")
                Else
                    m_ClientPath = Value
                    MyBase.DirtyFields("ClientPath") = "ClientPath"
                    MyBase.AssignmentParams("@param_ClientPath") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ServerIP is held as a plain String. No address format is checked on set or on load.
    ''' </summary>
    Public Property ServerIP() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_ServerIP
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ServerIP") Then
                    Throw New ExpressionFoundException("ServerIP")
                Else
                    m_ServerIP = Value
                    MyBase.DirtyFields("ServerIP") = "ServerIP"
                    MyBase.AssignmentParams("@param_ServerIP") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    Public Property SystemName() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_SystemName
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    m_SystemName = Value
                    MyBase.DirtyFields("SystemName") = "SystemName"
                    MyBase.AssignmentParams("@param_SystemName") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TerminalNo is stored as any Int32 value, with no range check.
    ''' </summary>
    Public Property TerminalNo() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_TerminalNo
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New ExpressionFoundException("TerminalNo")
                Else
                    m_TerminalNo = Value
                    MyBase.DirtyFields("TerminalNo") = "TerminalNo"
                    MyBase.AssignmentParams("@param_TerminalNo") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    MyBase.DirtyFields("UserName") = "UserName"
                    MyBase.AssignmentParams("@param_UserName") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LocationId is stored as given, with no check against any other table.
    ''' </summary>
    Public Property LocationId() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_LocationId
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    MyBase.DirtyFields("LocationId") = "LocationId"
                    MyBase.AssignmentParams("@param_LocationId") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsActive is loaded by implicit conversion of the reader value to Boolean.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If MyBase.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    MyBase.DirtyFields("IsActive") = "IsActive"
                    MyBase.AssignmentParams("@param_IsActive") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    Public Property ConnectionId() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_ConnectionId
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ConnectionId") Then
                    Throw New ExpressionFoundException("ConnectionId")
                Else
                    m_ConnectionId = Value
                    MyBase.DirtyFields("ConnectionId") = "ConnectionId"
                    MyBase.AssignmentParams("@param_ConnectionId") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A NULL ConnectionTime column leaves DateTime.MinValue unless a value was loaded or set
    ''' earlier on this instance.
    ''' </summary>
    Public Property ConnectionTime() As DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_ConnectionTime
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ConnectionTime") Then
                    Throw New ExpressionFoundException("ConnectionTime")
                Else
                    m_ConnectionTime = Value
                    MyBase.DirtyFields("ConnectionTime") = "ConnectionTime"
                    MyBase.AssignmentParams("@param_ConnectionTime") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsAutoBackUp follows the same guard and recording steps as the other Boolean, IsActive.
    ''' </summary>
    Public Property IsAutoBackUp() As Boolean
        Get
            If MyBase.IsAffected = False Then
                Return m_IsAutoBackUp
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_IsAutoBackUp") Then
                    Throw New ExpressionFoundException("IsAutoBackUp")
                Else
                    m_IsAutoBackUp = Value
                    MyBase.DirtyFields("IsAutoBackUp") = "IsAutoBackUp"
                    MyBase.AssignmentParams("@param_IsAutoBackUp") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' KeyValue is a plain String that is stored and recorded as given. Nothing here reads or
    ''' changes its content.
    ''' </summary>
    Public Property KeyValue() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_KeyValue
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_KeyValue") Then
                    Throw New ExpressionFoundException("KeyValue")
                Else
                    m_KeyValue = Value
                    MyBase.DirtyFields("KeyValue") = "KeyValue"
                    MyBase.AssignmentParams("@param_KeyValue") = Value

                End If
            Else
                Throw New NoCurrentClientInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This constructor has no row condition. Table is set to "ClientInformation" only after the
    ''' base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ClientInformation"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are handed unchanged to the base constructor. The
    ''' table name is then set as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ClientInformation"
    End Sub


    ''' <summary>
    ''' Copies the current row of Reader into the fields without going through the setters, so
    ''' DirtyFields and AssignmentParams are untouched. Columns are found by name, so their order
    ''' does not matter. On any failure the reader is closed before the exception leaves.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps its earlier value. For example, a
            ' reload where UserName is NULL leaves m_UserName as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClientId")) Then
                ' GetValue returns an Object that is converted implicitly to Int32 at run time. A
                ' value that cannot convert raises InvalidCastException, which is handled by the
                ' general Catch below.
                m_ClientId = Reader.GetValue(Reader.GetOrdinal("ClientId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ClientPath")) Then
                m_ClientPath = Reader.GetValue(Reader.GetOrdinal("ClientPath"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ServerIP")) Then
                m_ServerIP = Reader.GetValue(Reader.GetOrdinal("ServerIP"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
                m_TerminalNo = Reader.GetValue(Reader.GetOrdinal("TerminalNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConnectionId")) Then
                m_ConnectionId = Reader.GetValue(Reader.GetOrdinal("ConnectionId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConnectionTime")) Then
                m_ConnectionTime = Reader.GetValue(Reader.GetOrdinal("ConnectionTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoBackUp")) Then
                m_IsAutoBackUp = Reader.GetValue(Reader.GetOrdinal("IsAutoBackUp"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("KeyValue")) Then
                m_KeyValue = Reader.GetValue(Reader.GetOrdinal("KeyValue"))
            End If

        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so the caller cannot read further
            ' rows from it after a failed load.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException when a column is absent. It is turned
            ' into an ApplicationException whose message joins ex.Message with MyBase.Table, for
            ' example ending in "does not exist in table ClientInformation".
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)

        Catch ex As Exception
            ' Any other failure also closes the reader first, then passes the exception to the
            ' caller.
            Reader.Close()
            Throw ex

        End Try
    End Sub

End Class
