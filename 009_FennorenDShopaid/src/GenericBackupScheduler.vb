'''<summary>
''' The base class for the BackupScheduler class in the Fennoren.DShopaid namespace.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericBackupScheduler
	Inherits GenericWrapper

	''' <summary>
	''' These members hold the row's column values for the instance; SetFieldValuesToFieldMembers
	''' fills them straight from a data reader, and the property setters write them while also
	''' recording the change in DirtyFields and AssignmentParams.
	''' </summary>
	Private m_SystemName As String
       Private m_BackupPath As String
       Private m_Bkupstatus As Boolean
       Private m_LastModifiedUser As String
       Private m_LastModifiedDate As Date
       ''' <summary>
       ''' Kept as a separate Date from m_LastModifiedDate; each is read from its own column and set
       ''' through its own property.
       ''' </summary>
       Private m_LastModifiedTime As Date
       ''' <summary>
       ''' As a Byte this member only holds 0 to 255, so a column value outside that range fails in
       ''' CByte during loading rather than being stored.
       ''' </summary>
       Private m_BackupMode As Byte
       Private m_UpdTag As Boolean
       Private m_FullBackupFrequency As Integer
       Private m_CheckfornextdayOperation As Boolean
       Private m_BackupType As Integer
       Private m_BackupStartingDate As Date
       Private m_BackupEndingDate As Date

       ''' <summary>
       ''' Every property below follows the same pattern: get and set work only while IsAffected is
       ''' False, and otherwise throw NoCurrentBackupSchedulerException. The setter checks
       ''' ExpressionParams first, so a rejected assignment leaves the member, DirtyFields and
       ''' AssignmentParams unchanged.
       ''' </summary>
       Public Property SystemName() As String
           Get
               If Not IsAffected Then
                   Return m_SystemName
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   ' If an entry is already registered under "@param_SystemName" in
                   ' ExpressionParams, the plain value is refused with ExpressionFoundException,
                   ' so one column cannot carry both an expression and an assigned value.
                   If ExpressionParams.ContainsKey("@param_SystemName") Then
                       Throw New ExpressionFoundException("SystemName")
                   End If
                   m_SystemName = Value
                   ' DirtyFields is keyed by the column name, so setting SystemName twice
                   ' addresses the same entry, and AssignmentParams keeps only the value from the
                   ' last call.
                   DirtyFields("SystemName") = "SystemName"
                   AssignmentParams("@param_SystemName") = Value
                   ' The early Return keeps a successful assignment from falling through to the
                   ' exception below.
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       Public Property BackupPath() As String
           Get
               If Not IsAffected Then
                   Return m_BackupPath
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BackupPath") Then
                       Throw New ExpressionFoundException("BackupPath")
                   End If
                   m_BackupPath = Value
                   DirtyFields("BackupPath") = "BackupPath"
                   AssignmentParams("@param_BackupPath") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Boolean status flag; when loaded from the reader it goes through CBool, so a nonzero
       ''' numeric column such as 1 becomes True and 0 becomes False.
       ''' </summary>
       Public Property Bkupstatus() As Boolean
           Get
               If Not IsAffected Then
                   Return m_Bkupstatus
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Bkupstatus") Then
                       Throw New ExpressionFoundException("Bkupstatus")
                   End If
                   m_Bkupstatus = Value
                   DirtyFields("Bkupstatus") = "Bkupstatus"
                   AssignmentParams("@param_Bkupstatus") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "LastModifiedUser"; the setter does not fill this
       ''' member in on its own when other properties change.
       ''' </summary>
       Public Property LastModifiedUser() As String
           Get
               If Not IsAffected Then
                   Return m_LastModifiedUser
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                       Throw New ExpressionFoundException("LastModifiedUser")
                   End If
                   m_LastModifiedUser = Value
                   DirtyFields("LastModifiedUser") = "LastModifiedUser"
                   AssignmentParams("@param_LastModifiedUser") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "LastModifiedDate"; an instance that was never
       ''' loaded and never set returns Date's default value, 1/1/0001.
       ''' </summary>
       Public Property LastModifiedDate() As Date
           Get
               If Not IsAffected Then
                   Return m_LastModifiedDate
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                       Throw New ExpressionFoundException("LastModifiedDate")
                   End If
                   m_LastModifiedDate = Value
                   DirtyFields("LastModifiedDate") = "LastModifiedDate"
                   AssignmentParams("@param_LastModifiedDate") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping as LastModifiedDate, keyed on "LastModifiedTime"; the whole
       ''' Date value, date part included, is stored and sent as the parameter.
       ''' </summary>
       Public Property LastModifiedTime() As Date
           Get
               If Not IsAffected Then
                   Return m_LastModifiedTime
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_LastModifiedTime") Then
                       Throw New ExpressionFoundException("LastModifiedTime")
                   End If
                   m_LastModifiedTime = Value
                   DirtyFields("LastModifiedTime") = "LastModifiedTime"
                   AssignmentParams("@param_LastModifiedTime") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "BackupMode"; the setter takes any Byte value.
       ''' </summary>
       Public Property BackupMode() As Byte
           Get
               If Not IsAffected Then
                   Return m_BackupMode
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Byte)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BackupMode") Then
                       Throw New ExpressionFoundException("BackupMode")
                   End If
                   m_BackupMode = Value
                   DirtyFields("BackupMode") = "BackupMode"
                   AssignmentParams("@param_BackupMode") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       Public Property UpdTag() As Boolean
           Get
               If Not IsAffected Then
                   Return m_UpdTag
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_UpdTag") Then
                       Throw New ExpressionFoundException("UpdTag")
                   End If
                   m_UpdTag = Value
                   DirtyFields("UpdTag") = "UpdTag"
                   AssignmentParams("@param_UpdTag") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "FullBackupFrequency"; the setter applies no range
       ''' check, so zero or negative integers are stored and queued as they are.
       ''' </summary>
       Public Property FullBackupFrequency() As Integer
           Get
               If Not IsAffected Then
                   Return m_FullBackupFrequency
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_FullBackupFrequency") Then
                       Throw New ExpressionFoundException("FullBackupFrequency")
                   End If
                   m_FullBackupFrequency = Value
                   DirtyFields("FullBackupFrequency") = "FullBackupFrequency"
                   AssignmentParams("@param_FullBackupFrequency") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "CheckfornextdayOperation"; loading converts the
       ''' column with CBool like the other flags.
       ''' </summary>
       Public Property CheckfornextdayOperation() As Boolean
           Get
               If Not IsAffected Then
                   Return m_CheckfornextdayOperation
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_CheckfornextdayOperation") Then
                       Throw New ExpressionFoundException("CheckfornextdayOperation")
                   End If
                   m_CheckfornextdayOperation = Value
                   DirtyFields("CheckfornextdayOperation") = "CheckfornextdayOperation"
                   AssignmentParams("@param_CheckfornextdayOperation") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "BackupType"; any Integer is accepted.
       ''' </summary>
       Public Property BackupType() As Integer
           Get
               If Not IsAffected Then
                   Return m_BackupType
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BackupType") Then
                       Throw New ExpressionFoundException("BackupType")
                   End If
                   m_BackupType = Value
                   DirtyFields("BackupType") = "BackupType"
                   AssignmentParams("@param_BackupType") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "BackupStartingDate"; it is stored on its own, and
       ''' the setter does not compare it with BackupEndingDate.
       ''' </summary>
       Public Property BackupStartingDate() As Date
           Get
               If Not IsAffected Then
                   Return m_BackupStartingDate
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BackupStartingDate") Then
                       Throw New ExpressionFoundException("BackupStartingDate")
                   End If
                   m_BackupStartingDate = Value
                   DirtyFields("BackupStartingDate") = "BackupStartingDate"
                   AssignmentParams("@param_BackupStartingDate") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

       ''' <summary>
       ''' Same guard and bookkeeping, keyed on "BackupEndingDate"; like the starting date, it is
       ''' not compared with the other date when set.
       ''' </summary>
       Public Property BackupEndingDate() As Date
           Get
               If Not IsAffected Then
                   Return m_BackupEndingDate
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BackupEndingDate") Then
                       Throw New ExpressionFoundException("BackupEndingDate")
                   End If
                   m_BackupEndingDate = Value
                   DirtyFields("BackupEndingDate") = "BackupEndingDate"
                   AssignmentParams("@param_BackupEndingDate") = Value
                   Return
               End If
               Throw New NoCurrentBackupSchedulerException()
           End Set
       End Property

	''' <summary>
	''' Passes the connection, plus an optional transaction that defaults to Nothing, to
	''' GenericWrapper. Table is assigned only after MyBase.New returns, because Visual Basic
	''' requires the base constructor call to come first.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "BackupScheduler"
	End Sub

	''' <summary>
	''' Hands the condition, connection, transaction and IsLockRequired (False unless given) to the
	''' base constructor, then names the "BackupScheduler" table the same way as the other
	''' constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "BackupScheduler"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the m_ members, so the reader must already be
	''' positioned on a row. It bypasses the setters, so IsAffected and ExpressionParams are not
	''' checked and DirtyFields and AssignmentParams stay untouched. Each column is looked up by
	''' name with GetOrdinal, so a result set that lacks one of these columns makes GetOrdinal
	''' throw.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

       Try
           ' A NULL column is skipped, so the member keeps its earlier value; on a fresh instance
           ' that is Nothing, False, 0 or 1/1/0001.
           If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
               m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("BackupPath")) Then
               m_BackupPath = CStr(Reader.GetValue(Reader.GetOrdinal("BackupPath")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Bkupstatus")) Then
               ' CBool maps any nonzero number to True, so a bit or integer column holding 1
               ' yields True.
               m_Bkupstatus = CBool(Reader.GetValue(Reader.GetOrdinal("Bkupstatus")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
               m_LastModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
               m_LastModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedTime")) Then
               m_LastModifiedTime = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedTime")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("BackupMode")) Then
               ' CByte rounds fractions to the nearest even number, so 2.5 gives 2, and it throws
               ' OverflowException for values such as 256 or -1.
               m_BackupMode = CByte(Reader.GetValue(Reader.GetOrdinal("BackupMode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("UpdTag")) Then
               m_UpdTag = CBool(Reader.GetValue(Reader.GetOrdinal("UpdTag")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("FullBackupFrequency")) Then
               ' CInt follows the same rounding as CByte and overflows outside the Integer range.
               m_FullBackupFrequency = CInt(Reader.GetValue(Reader.GetOrdinal("FullBackupFrequency")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CheckfornextdayOperation")) Then
               m_CheckfornextdayOperation = CBool(Reader.GetValue(Reader.GetOrdinal("CheckfornextdayOperation")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("BackupType")) Then
               m_BackupType = CInt(Reader.GetValue(Reader.GetOrdinal("BackupType")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("BackupStartingDate")) Then
               ' The starting and ending dates are converted separately with CDate, and either may
               ' be NULL while the other is filled.
               m_BackupStartingDate = CDate(Reader.GetValue(Reader.GetOrdinal("BackupStartingDate")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("BackupEndingDate")) Then
               m_BackupEndingDate = CDate(Reader.GetValue(Reader.GetOrdinal("BackupEndingDate")))
           End If
       Catch e As Exception
           ' Members assigned before the failing column keep their new values, so the object can
           ' be left partly loaded. Throw e passes the same exception object on, with its stack
           ' trace restarting at this line.
           Throw e
       End Try


	End Sub
End Class
