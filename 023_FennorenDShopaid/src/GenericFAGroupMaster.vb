' Holds one row of the FAGroupsMaster table as typed fields and records which columns a caller
' changes. Values come in from a data reader through SetFieldValuesToFieldMembers, or from a
' caller through the property setters or SetProperties. Each change is recorded under the column
' name in the inherited DirtyFields and under "@param_<column>" in AssignmentParams. GetProperties
' reads property values back by name through reflection. Every getter and setter first checks the
' inherited IsAffected flag, and every setter also refuses a column that already has an entry in
' ExpressionParams.
Imports Fennoren.DShopaid.GenericConstructs
Imports System.Reflection
Imports System.Collections
Imports Fennoren.DShopaid.GenericExceptions


#Region " FAGroupMaster Class "
''' <summary>
''' Marked Serializable, so a formatter that honours this attribute carries the private fields below
''' along with the object.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFAGroupMaster
    Inherits Fennoren.GenericWrapper


#Region " Variables "
    ''' <summary>
    ''' Each backing field matches one property and one column of the same name read in
    ''' SetFieldValuesToFieldMembers. A NULL column leaves the field at its previous value, so a new
    ''' object keeps 0, Nothing, False or DateTime.MinValue.
    ''' </summary>
    Private m_GroupId As Integer
    Private m_GroupName As String
    Private m_ParentId As Integer
    Private m_Hierarchy As String
    Private m_TPB As String
    Private m_PreDefined As Integer
    Private m_Levels As Integer
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As DateTime
    Private m_VouchersDebit As String
    Private m_VouchersCredit As String
    Private m_BankCode As Integer
#End Region

#Region " Properties "
    ''' <summary>
    ''' Every property follows this pattern. Reading or writing throws
    ''' NoCurrentFAGroupMasterException while IsAffected is True. A write checks ExpressionParams
    ''' first, so a column given an expression cannot also take a plain value. The field,
    ''' DirtyFields and AssignmentParams are then updated together, so the stored value and the
    ''' parameter stay equal.
    ''' </summary>
    Public Property GroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_GroupId
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' For example, if "@param_GroupId" is already in ExpressionParams, setting GroupId
                ' to 5 throws ExpressionFoundException("GroupId") and leaves m_GroupId,
                ' DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_GroupId") Then
                    Throw New ExpressionFoundException("GroupId")
                Else
                    m_GroupId = Value
                    ' The dirty entry uses the column name as both key and value. Both collections
                    ' are written by key, so writing the same property twice leaves one entry
                    ' holding the last value.
                    DirtyFields("GroupId") = "GroupId"
                    AssignmentParams("@param_GroupId") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CStr. On a fresh object a NULL column leaves Nothing here, and the setter
    ''' accepts Nothing as well.
    ''' </summary>
    Public Property GroupName() As String
        Get
            If Not IsAffected Then
                Return m_GroupName
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupName") Then
                    Throw New ExpressionFoundException("GroupName")
                Else
                    m_GroupName = Value
                    DirtyFields("GroupName") = "GroupName"
                    AssignmentParams("@param_GroupName") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as given. The setter does not compare the value with GroupId or with any
    ''' other row.
    ''' </summary>
    Public Property ParentId() As Integer
        Get
            If Not IsAffected Then
                Return m_ParentId
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentId") Then
                    Throw New ExpressionFoundException("ParentId")
                Else
                    m_ParentId = Value
                    DirtyFields("ParentId") = "ParentId"
                    AssignmentParams("@param_ParentId") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A plain string copied as it stands in both directions. Nothing in this class relates it to
    ''' ParentId or Levels, so keeping them consistent is up to the caller.
    ''' </summary>
    Public Property Hierarchy() As String
        Get
            If Not IsAffected Then
                Return m_Hierarchy
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Hierarchy") Then
                    Throw New ExpressionFoundException("Hierarchy")
                Else
                    m_Hierarchy = Value
                    DirtyFields("Hierarchy") = "Hierarchy"
                    AssignmentParams("@param_Hierarchy") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guard pattern as the other string properties. The value is loaded with CStr and the
    ''' name is used as it stands for the column and the parameter.
    ''' </summary>
    Public Property TPB() As String
        Get
            If Not IsAffected Then
                Return m_TPB
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TPB") Then
                    Throw New ExpressionFoundException("TPB")
                Else
                    m_TPB = Value
                    DirtyFields("TPB") = "TPB"
                    AssignmentParams("@param_TPB") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CInt, so the column value must convert to the Integer range, or the load fails
    ''' with a conversion error.
    ''' </summary>
    Public Property PreDefined() As Integer
        Get
            If Not IsAffected Then
                Return m_PreDefined
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PreDefined") Then
                    Throw New ExpressionFoundException("PreDefined")
                Else
                    m_PreDefined = Value
                    DirtyFields("PreDefined") = "PreDefined"
                    AssignmentParams("@param_PreDefined") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CInt like PreDefined. The setter takes any Integer, including zero and
    ''' negatives.
    ''' </summary>
    Public Property Levels() As Integer
        Get
            If Not IsAffected Then
                Return m_Levels
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Levels") Then
                    Throw New ExpressionFoundException("Levels")
                Else
                    m_Levels = Value
                    DirtyFields("Levels") = "Levels"
                    AssignmentParams("@param_Levels") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CBool, so a numeric column value of 0 becomes False and any other number becomes
    ''' True.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CDate. If the column is NULL on a fresh object, the field stays
    ''' DateTime.MinValue, and the getter returns that value rather than signalling a missing date.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as CreatedByUser. The setter does not update ModifiedDate, so callers set both
    ''' separately.
    ''' </summary>
    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    Public Property VouchersDebit() As String
        Get
            If Not IsAffected Then
                Return m_VouchersDebit
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VouchersDebit") Then
                    Throw New ExpressionFoundException("VouchersDebit")
                Else
                    m_VouchersDebit = Value
                    DirtyFields("VouchersDebit") = "VouchersDebit"
                    AssignmentParams("@param_VouchersDebit") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirrors VouchersDebit with its own column, dirty entry and parameter.
    ''' </summary>
    Public Property VouchersCredit() As String
        Get
            If Not IsAffected Then
                Return m_VouchersCredit
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VouchersCredit") Then
                    Throw New ExpressionFoundException("VouchersCredit")
                Else
                    m_VouchersCredit = Value
                    DirtyFields("VouchersCredit") = "VouchersCredit"
                    AssignmentParams("@param_VouchersCredit") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column loaded with CInt, with the same IsAffected and ExpressionParams guards.
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    m_BankCode = Value
                    DirtyFields("BankCode") = "BankCode"
                    AssignmentParams("@param_BankCode") = Value
                End If
            Else
                Throw New NoCurrentFAGroupMasterException
            End If
        End Set
    End Property
#End Region

#Region " Private/Protected Methods "
    ' Constructor 1 : Is called when Inserting a new FAGroupMaster AND to create the Business object. You can use the constructor for Initialisations
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first. Table is assigned only once it returns, so the name is
        ' in place for every later call on the object.
        MyBase.New(Connection, Transaction)
        Table = "FAGroupsMaster"
    End Sub
    ' Constructor 2 : Is called when retrieving FAGroupMaster. You can use the constructor for Initialisations
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passes the condition, connection, transaction and lock flag straight to the base class,
        ' then sets the same table name as the first constructor.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "FAGroupsMaster"
    End Sub
    ''' <summary>
    ''' Copies one reader row into the backing fields directly, so DirtyFields and AssignmentParams
    ''' are not touched and no ExpressionParams check is made. The reader must already be positioned
    ''' on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, and a NULL value skips the assignment.
            ' For example, a row with GroupId 7 and GroupName NULL sets m_GroupId to 7 and keeps
            ' m_GroupName unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then m_GroupId = CInt(Reader.GetValue(Reader.GetOrdinal("GroupId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupName")) Then m_GroupName = CStr(Reader.GetValue(Reader.GetOrdinal("GroupName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentId")) Then m_ParentId = CInt(Reader.GetValue(Reader.GetOrdinal("ParentId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then m_Hierarchy = CStr(Reader.GetValue(Reader.GetOrdinal("Hierarchy")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then m_TPB = CStr(Reader.GetValue(Reader.GetOrdinal("TPB")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreDefined")) Then m_PreDefined = CInt(Reader.GetValue(Reader.GetOrdinal("PreDefined")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then m_Levels = CInt(Reader.GetValue(Reader.GetOrdinal("Levels")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then m_CreatedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then m_ModifiedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersDebit")) Then m_VouchersDebit = CStr(Reader.GetValue(Reader.GetOrdinal("VouchersDebit")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersCredit")) Then m_VouchersCredit = CStr(Reader.GetValue(Reader.GetOrdinal("VouchersCredit")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then m_BankCode = CInt(Reader.GetValue(Reader.GetOrdinal("BankCode")))
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a named column is absent. The reader
            ' is closed before the new error is raised, and the exception's message goes into the
            ' error text together with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Table)
        Catch Ex As Exception
            ' Any other failure also closes the reader before it reaches the caller, for example a
            ' CInt or CDate conversion error on an unexpected value.
            Reader.Close()
            Throw Ex
        End Try
    End Sub
#End Region

#Region " Public Methods"
    ''' <summary>
    ''' Takes column names, which may contain spaces, mapped to values, and records each one as
    ''' dirty along with its parameter. The property setters are bypassed, so the IsAffected and
    ''' ExpressionParams checks are skipped and the m_ fields are not changed. Getters therefore
    ''' keep returning their earlier values after this call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            ' Key is declared as String, so a non-string key in the Hashtable fails the loop
            ' conversion and surfaces through the Catch below.
            For Each Key In PropertyTable.Keys
                ' The dirty-field entry and the parameter name both have the key's spaces removed.
                ' For example, "Group Name" gives DirtyFields("GroupName") and "@param_GroupName".
                DirtyFields(Replace(Key.ToString(), " ", "")) = String.Empty + Replace(Key.ToString(), " ", "") + String.Empty
                ' The value is stored without any conversion or type check, and a Nothing value is
                ' stored as well.
                AssignmentParams("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills in a caller-supplied table. Each key, with its spaces removed, names a public property
    ''' of the runtime type, and that property's current value replaces the entry's value. Keys come
    ''' back unchanged, with their spaces intact.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        ' The keys are first copied into FieldsIndex. Writing to PropertyTable while enumerating
        ' its own Keys would make the Hashtable enumerator throw InvalidOperationException.
        Dim FieldsIndex As New Hashtable()
        Try
            ' Me.GetType() gives the runtime type, so properties declared in a derived class are
            ' found as well as the ones above.
            Dim Type As Type = Me.GetType()
            For Each Key In PropertyTable.Keys
                FieldsIndex.Add(Key, PropertyTable(Key))
            Next
            Dim Property_ As PropertyInfo
            For Each Key In FieldsIndex.Keys
                ' For example, the key "Group Name" looks up the property GroupName. GetProperty
                ' matches case-sensitively, so "group name" would not be found.
                Property_ = Type.GetProperty(Replace(Key, " ", ""))
                If Not Property_ Is Nothing Then
                    ' This calls the getter, so it throws NoCurrentFAGroupMasterException while
                    ' IsAffected is True.
                    PropertyTable(Key) = Property_.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at once. Entries handled before it are
                    ' already updated and the rest keep their values, in whatever order the
                    ' Hashtable enumerated them.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type FAGroupMaster", Replace(Key, " ", ""), "FAGroupMaster")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
#End Region
