Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Base record for the BackupScheduler table. Every property reads and writes through the same
''' guard: it throws NoCurrentBackupSchedulerException while IsAffected is True, and a write is
''' refused when an expression is already registered under that field's parameter name.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBackupScheduler
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Members start at their type defaults. They change only through the setters below or through
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_SystemName As String
    ''' <summary>
    ''' BackupPath starts as Nothing. If the BackupPath column is DBNull on the first load, it stays
    ''' Nothing, so a caller reading BackupPath has to allow for Nothing.
    ''' </summary>
    Private m_BackupPath As String
    ''' <summary>
    ''' Bkupstatus starts as False. Through the property, a row whose Bkupstatus column is DBNull
    ''' looks the same as a row that stored False.
    ''' </summary>
    Private m_Bkupstatus As Boolean
    Private m_LastModifiedUser As String
    ''' <summary>
    ''' LastModifiedDate starts at 1/1/0001 00:00:00, the Date default. It changes only when it is
    ''' assigned or loaded from a non-null column.
    ''' </summary>
    Private m_LastModifiedDate As Date
    Private m_LastModifiedTime As Date
    ''' <summary>
    ''' This is a Byte, while the other numeric members are Integer. Any value loaded into it
    ''' therefore has to fit in 0 to 255.
    ''' </summary>
    Private m_BackupMode As Byte
    Private m_UpdTag As Boolean
    ''' <summary>
    ''' FullBackupFrequency and the other Integer members start at 0. A DBNull column on a fresh
    ''' load cannot be told apart from a stored zero.
    ''' </summary>
    Private m_FullBackupFrequency As Integer
    Private m_CheckfornextdayOperation As Boolean
    Private m_BackupType As Integer
    Private m_BackupStartingDate As Date
    Private m_BackupEndingDate As Date
    ''' <summary>
    ''' Id is kept like any other member. It starts at 0 and can be changed through its own setter,
    ''' which marks it dirty.
    ''' </summary>
    Private m_Id As Integer
    Private m_LastBackupTime As Date
    Private m_FullBackupTime As Date
    ''' <summary>
    ''' BackupInprogress is an Integer, not a Boolean, so values other than 0 and 1 are kept exactly
    ''' as given or loaded.
    ''' </summary>
    Private m_BackupInprogress As Integer
    Private m_DifferentialFrequency As Integer

    ''' <summary>
    ''' Every property below repeats this same guarded get and set pattern. Only the member, the
    ''' field name and the parameter name change, so adding a column means keeping all three in
    ''' step.
    ''' </summary>
    Public Property SystemName() As String
        Get
            ' The getter is guarded as well, so reading a value that was already loaded also
            ' throws once IsAffected is True.
            If IsAffected = False Then
                Return m_SystemName
            Else
                ' NoCurrentBackupSchedulerException is created with no argument, unlike
                ' ExpressionFoundException, which receives the field name.
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' This check runs before anything changes, so a refused write leaves the member,
                ' DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_SystemName") = True Then
                    ' The exception gets the bare field name, not the "@param_" key whose presence
                    ' caused the refusal.
                    Throw New Fennoren.ExpressionFoundException("SystemName")
                Else
                    ' The new value is not compared with the current one. Assigning the value
                    ' already held, or Nothing, still marks the field dirty and records a
                    ' parameter.
                    Me.m_SystemName = Value
                    ' The entry is keyed by the field name, so setting the same property twice
                    ' leaves one dirty entry, and the parameter on the next line holds only the
                    ' latest value.
                    Me.DirtyFields("SystemName") = "SystemName"
                    ' The parameter name is "@param_" plus the field name. It must match the key
                    ' tested above, or an expression and a plain assignment for the same field
                    ' could both be recorded.
                    Me.AssignmentParams("@param_SystemName") = Value
                End If
            Else
                ' IsAffected is tested before ExpressionParams. When both conditions would refuse
                ' a write, this exception is the one raised and ExpressionFoundException is never
                ' reached.
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does no length or content check on the path string. Whatever the caller assigns
    ''' is stored and recorded as given.
    ''' </summary>
    Public Property BackupPath() As String
        Get
            If IsAffected = False Then
                Return m_BackupPath
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupPath") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupPath")
                Else
                    Me.m_BackupPath = Value
                    Me.DirtyFields("BackupPath") = "BackupPath"
                    Me.AssignmentParams("@param_BackupPath") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' On a new object, assigning False still adds a dirty entry and a parameter, even though False
    ''' is already the member's starting value.
    ''' </summary>
    Public Property Bkupstatus() As Boolean
        Get
            If IsAffected = False Then
                Return m_Bkupstatus
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Bkupstatus") = True Then
                    Throw New Fennoren.ExpressionFoundException("Bkupstatus")
                Else
                    Me.m_Bkupstatus = Value
                    Me.DirtyFields("Bkupstatus") = "Bkupstatus"
                    Me.AssignmentParams("@param_Bkupstatus") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class fills LastModifiedUser in automatically. It changes only when a caller
    ''' assigns it or a row is loaded.
    ''' </summary>
    Public Property LastModifiedUser() As String
        Get
            If IsAffected = False Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedUser")
                Else
                    Me.m_LastModifiedUser = Value
                    Me.DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    Me.AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The whole Date is stored and passed as the parameter, time part included. Nothing here
    ''' strips the time from LastModifiedDate.
    ''' </summary>
    Public Property LastModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedDate")
                Else
                    Me.m_LastModifiedDate = Value
                    Me.DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    Me.AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastModifiedTime is held as a Date separately from LastModifiedDate. Each is loaded and
    ''' tracked on its own, so setting one leaves the other unchanged.
    ''' </summary>
    Public Property LastModifiedTime() As Date
        Get
            If IsAffected = False Then
                Return m_LastModifiedTime
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastModifiedTime") = True Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedTime")
                Else
                    Me.m_LastModifiedTime = Value
                    Me.DirtyFields("LastModifiedTime") = "LastModifiedTime"
                    Me.AssignmentParams("@param_LastModifiedTime") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BackupMode is the only Byte field, so the type itself limits values assigned here to 0 to
    ''' 255.
    ''' </summary>
    Public Property BackupMode() As Byte
        Get
            ' The getter returns the Byte as stored. Callers that widen it to Integer get 0 to 255
            ' with no sign.
            If IsAffected = False Then
                Return m_BackupMode
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupMode") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupMode")
                Else
                    Me.m_BackupMode = Value
                    Me.DirtyFields("BackupMode") = "BackupMode"
                    Me.AssignmentParams("@param_BackupMode") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    Public Property UpdTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_UpdTag
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Both checks run on every write. Once an expression is registered under
            ' "@param_UpdTag", each later assignment of UpdTag throws for as long as that key
            ' remains in ExpressionParams.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UpdTag") = True Then
                    Throw New Fennoren.ExpressionFoundException("UpdTag")
                Else
                    Me.m_UpdTag = Value
                    Me.DirtyFields("UpdTag") = "UpdTag"
                    Me.AssignmentParams("@param_UpdTag") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including zero and negative values. No range check is made in this
    ''' class.
    ''' </summary>
    Public Property FullBackupFrequency() As Integer
        Get
            If IsAffected = False Then
                Return m_FullBackupFrequency
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FullBackupFrequency") = True Then
                    Throw New Fennoren.ExpressionFoundException("FullBackupFrequency")
                Else
                    Me.m_FullBackupFrequency = Value
                    Me.DirtyFields("FullBackupFrequency") = "FullBackupFrequency"
                    Me.AssignmentParams("@param_FullBackupFrequency") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other Boolean properties, this one records True and False alike. There is no
    ''' tri-state, so a DBNull column reads back as the member's earlier value.
    ''' </summary>
    Public Property CheckfornextdayOperation() As Boolean
        Get
            If IsAffected = False Then
                Return m_CheckfornextdayOperation
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CheckfornextdayOperation") = True Then
                    Throw New Fennoren.ExpressionFoundException("CheckfornextdayOperation")
                Else
                    Me.m_CheckfornextdayOperation = Value
                    Me.DirtyFields("CheckfornextdayOperation") = "CheckfornextdayOperation"
                    Me.AssignmentParams("@param_CheckfornextdayOperation") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Integer. Nothing in this class gives particular BackupType values a
    ''' meaning or checks them.
    ''' </summary>
    Public Property BackupType() As Integer
        Get
            If IsAffected = False Then
                Return m_BackupType
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupType") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupType")
                Else
                    Me.m_BackupType = Value
                    Me.DirtyFields("BackupType") = "BackupType"
                    Me.AssignmentParams("@param_BackupType") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No check ties BackupStartingDate to BackupEndingDate. A starting date later than the ending
    ''' date is stored and recorded as given.
    ''' </summary>
    Public Property BackupStartingDate() As Date
        Get
            If IsAffected = False Then
                Return m_BackupStartingDate
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupStartingDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupStartingDate")
                Else
                    Me.m_BackupStartingDate = Value
                    Me.DirtyFields("BackupStartingDate") = "BackupStartingDate"
                    Me.AssignmentParams("@param_BackupStartingDate") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    Public Property BackupEndingDate() As Date
        Get
            If IsAffected = False Then
                Return m_BackupEndingDate
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupEndingDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupEndingDate")
                Else
                    Me.m_BackupEndingDate = Value
                    Me.DirtyFields("BackupEndingDate") = "BackupEndingDate"
                    Me.AssignmentParams("@param_BackupEndingDate") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    Public Property Id() As Integer
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") = True Then
                    Throw New Fennoren.ExpressionFoundException("Id")
                Else
                    Me.m_Id = Value
                    Me.DirtyFields("Id") = "Id"
                    Me.AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastBackupTime and FullBackupTime are separate members. Setting one leaves the other, and
    ''' each one's dirty entry, unchanged.
    ''' </summary>
    Public Property LastBackupTime() As Date
        Get
            If IsAffected = False Then
                Return m_LastBackupTime
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBackupTime") = True Then
                    Throw New Fennoren.ExpressionFoundException("LastBackupTime")
                Else
                    Me.m_LastBackupTime = Value
                    Me.DirtyFields("LastBackupTime") = "LastBackupTime"
                    Me.AssignmentParams("@param_LastBackupTime") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    Public Property FullBackupTime() As Date
        Get
            If IsAffected = False Then
                Return m_FullBackupTime
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FullBackupTime") = True Then
                    Throw New Fennoren.ExpressionFoundException("FullBackupTime")
                Else
                    Me.m_FullBackupTime = Value
                    Me.DirtyFields("FullBackupTime") = "FullBackupTime"
                    Me.AssignmentParams("@param_FullBackupTime") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This class only reads and writes the Integer. It does nothing to set or clear
    ''' BackupInprogress around any operation.
    ''' </summary>
    Public Property BackupInprogress() As Integer
        Get
            If IsAffected = False Then
                Return m_BackupInprogress
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BackupInprogress") = True Then
                    Throw New Fennoren.ExpressionFoundException("BackupInprogress")
                Else
                    Me.m_BackupInprogress = Value
                    Me.DirtyFields("BackupInprogress") = "BackupInprogress"
                    Me.AssignmentParams("@param_BackupInprogress") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DifferentialFrequency is the last member declared and the last column read by
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property DifferentialFrequency() As Integer
        Get
            If IsAffected = False Then
                Return m_DifferentialFrequency
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DifferentialFrequency") = True Then
                    Throw New Fennoren.ExpressionFoundException("DifferentialFrequency")
                Else
                    Me.m_DifferentialFrequency = Value
                    Me.DirtyFields("DifferentialFrequency") = "DifferentialFrequency"
                    Me.AssignmentParams("@param_DifferentialFrequency") = Value
                End If
            Else
                Throw New NoCurrentBackupSchedulerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both constructors are Protected, and the class is MustInherit, so a record can only be
    ''' created through a derived class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The table name is assigned only after MyBase.New returns, so the base constructor runs
        ' before Table holds "BackupScheduler".
        MyBase.New(Connection, Transaction)
        ' Table is already set when control returns to a derived class's constructor body, because
        ' this line finishes first.
        Me.Table = "BackupScheduler"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base constructor unchanged. IsLockRequired is
    ''' False when omitted.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set Table to the same name, so whichever one a derived class calls,
        ' Table ends up the same.
        Me.Table = "BackupScheduler"
    End Sub


    ''' <summary>
    ''' Copies one row from Reader straight into the member fields. Loaded values skip the
    ''' IsAffected and ExpressionParams checks and are never added to DirtyFields or
    ''' AssignmentParams, so a freshly loaded record has nothing marked for saving.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read one at a time by name in this fixed order. If a column is missing from
        ' the result, GetOrdinal fails part way, and the fields read before it are already
        ' overwritten.
        Try

            ' A DBNull column is skipped, not cleared. The member keeps what it held before: its
            ' type default (Nothing, False, 0 or 1/1/0001) on a new object, or the earlier row's
            ' value if the same object is loaded again.
            If Reader.IsDBNull(Reader.GetOrdinal("SystemName")) = False Then
                ' CType on the Object from GetValue follows Visual Basic conversion rules. A
                ' non-string column value becomes its string form instead of failing.
                Me.m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
            End If

            ' Each column's ordinal is looked up twice, once for IsDBNull and once for GetValue.
            ' Both lookups use the same name, so they resolve to the same column.
            If Reader.IsDBNull(Reader.GetOrdinal("BackupPath")) = False Then
                Me.m_BackupPath = CType(Reader.GetValue(Reader.GetOrdinal("BackupPath")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Bkupstatus")) = False Then
                ' The conversion to Boolean turns a numeric value into False when it is 0 and True
                ' for any other number.
                Me.m_Bkupstatus = CType(Reader.GetValue(Reader.GetOrdinal("Bkupstatus")), Boolean)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) = False Then
                Me.m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) = False Then
                ' If the column holds a string, the conversion to Date parses it. A string it
                ' cannot parse throws and stops the load at this column.
                Me.m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedTime")) = False Then
                Me.m_LastModifiedTime = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedTime")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BackupMode")) = False Then
                ' The conversion to Byte is checked. A stored value outside 0 to 255, for example
                ' 300, throws an OverflowException here instead of wrapping.
                Me.m_BackupMode = CType(Reader.GetValue(Reader.GetOrdinal("BackupMode")), Byte)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("UpdTag")) = False Then
                Me.m_UpdTag = CType(Reader.GetValue(Reader.GetOrdinal("UpdTag")), Boolean)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FullBackupFrequency")) = False Then
                ' The conversion to Integer rounds a fractional value to the nearest even number
                ' on a tie, so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer range
                ' throws OverflowException.
                Me.m_FullBackupFrequency = CType(Reader.GetValue(Reader.GetOrdinal("FullBackupFrequency")), Integer)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CheckfornextdayOperation")) = False Then
                Me.m_CheckfornextdayOperation = CType(Reader.GetValue(Reader.GetOrdinal("CheckfornextdayOperation")), Boolean)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BackupType")) = False Then
                Me.m_BackupType = CType(Reader.GetValue(Reader.GetOrdinal("BackupType")), Integer)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BackupStartingDate")) = False Then
                Me.m_BackupStartingDate = CType(Reader.GetValue(Reader.GetOrdinal("BackupStartingDate")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BackupEndingDate")) = False Then
                Me.m_BackupEndingDate = CType(Reader.GetValue(Reader.GetOrdinal("BackupEndingDate")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then
                ' On a new object, Id stays 0 when this column is DBNull. Like every loaded value,
                ' it is not recorded as dirty.
                Me.m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastBackupTime")) = False Then
                Me.m_LastBackupTime = CType(Reader.GetValue(Reader.GetOrdinal("LastBackupTime")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FullBackupTime")) = False Then
                Me.m_FullBackupTime = CType(Reader.GetValue(Reader.GetOrdinal("FullBackupTime")), Date)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BackupInprogress")) = False Then
                Me.m_BackupInprogress = CType(Reader.GetValue(Reader.GetOrdinal("BackupInprogress")), Integer)
            End If

            ' Columns are found by name, not by position, so only the column names in the query
            ' result matter, not their order.
            If Reader.IsDBNull(Reader.GetOrdinal("DifferentialFrequency")) = False Then
                Me.m_DifferentialFrequency = CType(Reader.GetValue(Reader.GetOrdinal("DifferentialFrequency")), Integer)
            End If


        Catch ex As Exception
            ' Any failure here, such as a missing column, a failed conversion or an overflow,
            ' passes to the caller. Nothing is reset or undone before it leaves the method.
            Throw ex
        End Try
    End Sub
End Class
