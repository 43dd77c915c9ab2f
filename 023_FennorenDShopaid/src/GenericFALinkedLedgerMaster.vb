' Maps one row of the FALinkedLedgersMaster table onto typed fields and records which columns a
' caller has changed. Each property getter and setter works only while IsAffected is false. A
' setter refuses a column that already has an entry in ExpressionParams; otherwise it stores the
' value, adds the column name to DirtyFields and puts the value into AssignmentParams under
' "@param_" plus the name. SetFieldValuesToFieldMembers loads the fields from a data reader
' without touching either dictionary. SetProperties and GetProperties move values between a
' Hashtable and the object, the first through the change dictionaries and the second through
' reflection.
Imports System
Imports System.Data
Imports Fennoren
Imports Fennoren.ADODB
Imports System.Reflection

''' <summary>
''' Both constructors are Protected and the class is MustInherit, so instances come only from a
''' derived class, which supplies the connection and optional transaction that are passed on to
''' GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFALinkedLedgerMaster
    Inherits Fennoren.GenericWrapper

#Region "DataMembers"
    ''' <summary>
    ''' Backing fields are filled by SetFieldValuesToFieldMembers or by the property setters. A
    ''' column that was never loaded, or that was NULL, keeps its earlier value: 0, False, Nothing
    ''' or #1/1/0001# on a fresh object.
    ''' </summary>
    Private m_ID As Integer
    Private m_LinkID As Byte
    Private m_LedgerId As String
    Private m_SubID As Byte
    Private m_LedgerName As String
    Private m_GroupId As Integer
    Private m_Hierarchy As String
    Private m_TPB As String
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As Date
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As Date
#End Region

#Region "Properties"
    Public Property ID() As Integer
        Get
            ' Reads throw NoCurrentFALinkedLedgerMasterException whenever IsAffected is true, so a
            ' caller must test IsAffected first or catch that exception.
            If Not Me.IsAffected Then
                Return Me.m_ID
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' literal value, so the setter throws ExpressionFoundException with the property
                ' name rather than add a second parameter for the same column.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    Me.m_ID = Value
                    ' DirtyFields uses the column name as both key and value, so setting ID twice
                    ' leaves one entry, while AssignmentParams holds only the last value set.
                    Me.DirtyFields("ID") = "ID"
                    ' The parameter key is "@param_" plus the exact property name, the same key
                    ' SetProperties builds once spaces are removed, so either path overwrites the
                    ' other's pending value.
                    Me.AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinkID and SubID are Byte, so a caller cannot assign anything outside 0 to 255 here, and a
    ''' loaded value outside that range fails in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property LinkID() As Byte
        Get
            If Not Me.IsAffected Then
                Return Me.m_LinkID
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LinkID") Then
                    Throw New ExpressionFoundException("LinkID")
                Else
                    Me.m_LinkID = Value
                    Me.DirtyFields("LinkID") = "LinkID"
                    Me.AssignmentParams("@param_LinkID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property LedgerId() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LedgerId
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LedgerId") Then
                    Throw New ExpressionFoundException("LedgerId")
                Else
                    Me.m_LedgerId = Value
                    Me.DirtyFields("LedgerId") = "LedgerId"
                    Me.AssignmentParams("@param_LedgerId") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property SubID() As Byte
        Get
            If Not Me.IsAffected Then
                Return Me.m_SubID
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SubID") Then
                    Throw New ExpressionFoundException("SubID")
                Else
                    Me.m_SubID = Value
                    Me.DirtyFields("SubID") = "SubID"
                    Me.AssignmentParams("@param_SubID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property LedgerName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LedgerName
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LedgerName") Then
                    Throw New ExpressionFoundException("LedgerName")
                Else
                    Me.m_LedgerName = Value
                    Me.DirtyFields("LedgerName") = "LedgerName"
                    Me.AssignmentParams("@param_LedgerName") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property GroupId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_GroupId
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupId") Then
                    Throw New ExpressionFoundException("GroupId")
                Else
                    Me.m_GroupId = Value
                    Me.DirtyFields("GroupId") = "GroupId"
                    Me.AssignmentParams("@param_GroupId") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property Hierarchy() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Hierarchy
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Hierarchy") Then
                    Throw New ExpressionFoundException("Hierarchy")
                Else
                    Me.m_Hierarchy = Value
                    Me.DirtyFields("Hierarchy") = "Hierarchy"
                    Me.AssignmentParams("@param_Hierarchy") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property TPB() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TPB
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TPB") Then
                    Throw New ExpressionFoundException("TPB")
                Else
                    Me.m_TPB = Value
                    Me.DirtyFields("TPB") = "TPB"
                    Me.AssignmentParams("@param_TPB") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsActive stays False until it is set or loaded, so a new object that is never given a value
    ''' records nothing for that column in AssignmentParams.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsActive
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = "IsActive"
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    Me.m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class fills CreationDate or ModifiedDate by itself; they change only through
    ''' these setters, SetProperties or a reader load.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    Me.m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerMasterException()
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the name FALinkedLedgersMaster is
    ''' available only to code that runs after construction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "FALinkedLedgersMaster"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go unchanged to the base constructor; IsLockRequired defaults
    ''' to False when omitted.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "FALinkedLedgersMaster"
    End Sub
#End Region

#Region "DataBase Operations"
    ''' <summary>
    ''' Values are written straight into the fields, with no IsAffected or ExpressionParams check.
    ''' DirtyFields and AssignmentParams stay as they were, so a freshly loaded row has no pending
    ''' changes. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The column is looked up by name twice, once for the NULL test and once for the
            ' value, and a NULL leaves the field as it was instead of resetting it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' GetValue returns Object, and the assignment relies on implicit conversion to the
                ' field type. A stored numeric value that fits, such as 42, converts, while text
                ' such as "abc" raises InvalidCastException, which the general Catch below
                ' handles.
                Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkID")) Then
                ' Conversion to Byte fails for a stored value such as 300, which raises
                ' OverflowException and reaches the general Catch, so the reader is closed and the
                ' exception propagates.
                Me.m_LinkID = Reader.GetValue(Reader.GetOrdinal("LinkID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) Then
                Me.m_LedgerId = Reader.GetValue(Reader.GetOrdinal("LedgerId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then
                Me.m_SubID = Reader.GetValue(Reader.GetOrdinal("SubID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then
                Me.m_LedgerName = Reader.GetValue(Reader.GetOrdinal("LedgerName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
                Me.m_GroupId = Reader.GetValue(Reader.GetOrdinal("GroupId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
                Me.m_Hierarchy = Reader.GetValue(Reader.GetOrdinal("Hierarchy"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
                Me.m_TPB = Reader.GetValue(Reader.GetOrdinal("TPB"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                Me.m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                Me.m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                Me.m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
        Catch e As IndexOutOfRangeException
            ' In both Catch branches the reader is closed before throwing, so a failed load never
            ' leaves the caller's reader open.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try
    End Sub
#End Region

#Region "PropertyBag Manipulations"
    ''' <summary>
    ''' Only the two change dictionaries are written. The backing fields, IsAffected and
    ''' ExpressionParams are not consulted, and keys are not checked against real properties, so
    ''' after SetProperties a getter still returns the old value. For example, passing "LedgerName"
    ''' = "Cash" queues "Cash" while LedgerName still reads the loaded name.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' Each key is converted to String by the loop, and the values are stored exactly as
            ' given, with no conversion to the column's type.
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key and the parameter key both drop any spaces: "Ledger Name"
                ' gives DirtyFields("LedgerName") and AssignmentParams("@param_LedgerName").
                Me.DirtyFields(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Fills the values of a caller-supplied table whose keys name properties. Keys may contain
    ''' spaces, which are removed for the lookup, but the output keeps the caller's original key, so
    ''' "Ledger Name" comes back with the LedgerName value under "Ledger Name".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropInfo As PropertyInfo
        Dim ReflectionType As Type
        Dim tempHashTable As New Hashtable
        Dim PropertyName As String
        Try
            ReflectionType = Me.GetType()
            ' The keys are first copied into tempHashTable because writing
            ' PropertyTable(PropertyName) while enumerating PropertyTable.Keys would change the
            ' Hashtable during enumeration and make the enumerator throw
            ' InvalidOperationException.
            For Each PropertyName In PropertyTable.Keys
                tempHashTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In tempHashTable.Keys
                ' GetProperty runs on the runtime type, so properties of a derived class are found
                ' too. The name match is case-sensitive, so a key such as "ledgerid" is not found
                ' and the method throws.
                PropInfo = ReflectionType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' PropInfo.GetValue runs the property getter. When IsAffected is true, the
                    ' getter's NoCurrentFALinkedLedgerMasterException reaches the caller wrapped
                    ' in a TargetInvocationException.
                    PropertyTable(PropertyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop. Keys handled before it already hold
                    ' new values in PropertyTable, and keys after it keep the values the caller
                    ' passed in. The loop follows Hashtable order, which does not follow the order
                    ' the keys were added.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type FALinkedLedgerMaster" _
                    , Replace(PropertyName, " ", ""), "FALinkedLedgerMaster")
                End If
            Next

        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

End Class
