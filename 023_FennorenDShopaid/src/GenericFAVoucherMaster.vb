' Wraps one FAVoucherMaster row as a base class for more specific types. Each column has a typed
' field that is filled from an IDataReader when a row is loaded. Each column also has a property
' whose setter queues the value for a later write. Setters record the column in DirtyFields and
' the value in AssignmentParams under an "@param_" name, and refuse a column that already has an
' entry in ExpressionParams. Both accessors throw while IsAffected is true. SetProperties and
' GetProperties move the same columns in and out as Hashtable name/value pairs, with spaces
' removed from the keys.
Option Explicit On
Option Strict On
Imports System
Imports Fennoren
Imports System.Data
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericFAVoucherMaster
Inherits GenericWrapper

''' <summary>
''' These fields hold the values last loaded or assigned. A column read as DBNull leaves its field
''' as it was, so on a fresh instance it keeps the type default: 0, Nothing, False or
''' DateTime.MinValue.
''' </summary>
Private m_VoucherID As Integer
Private m_VoucherName As String
Private m_ParentID As Integer
Private m_Prefix As String
Private m_Sufix As String
Private m_AutoNumbering As Boolean
Private m_IncrementBy As Integer
Private m_ReNumbering As Boolean
Private m_PreDefined As Boolean
Private m_LastNumber As Integer
Private m_IsActive As Boolean
Private m_CreatedByUser As String
Private m_CreationDate As DateTime
Private m_ModifiedByUser As String
Private m_ModifiedDate As DateTime
Private m_DeletedByUser As String
Private m_DeletedDate As DateTime
Private m_FinancialStartDate As DateTime
Private m_FinancialEndDate As DateTime

Public Property VoucherID() As Integer
  Get
    If Not IsAffected Then
      Return m_VoucherID
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_VoucherID") Then
        Throw New ExpressionFoundException("VoucherID")
      Else
        m_VoucherID = Value
        DirtyFields.Item("VoucherID") = "VoucherID"
        AssignmentParams.Item("@param_VoucherID") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' Nothing is accepted here. It is stored, and it is queued as the parameter value unchanged.
''' </summary>
Public Property VoucherName() As String
  Get
    If Not IsAffected Then
      Return m_VoucherName
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_VoucherName") Then
        Throw New ExpressionFoundException("VoucherName")
      Else
        m_VoucherName = Value
        DirtyFields.Item("VoucherName") = "VoucherName"
        AssignmentParams.Item("@param_VoucherName") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property ParentID() As Integer
  Get
    If Not IsAffected Then
      Return m_ParentID
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ParentID") Then
        Throw New ExpressionFoundException("ParentID")
      Else
        m_ParentID = Value
        DirtyFields.Item("ParentID") = "ParentID"
        AssignmentParams.Item("@param_ParentID") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property Prefix() As String
  Get
    If Not IsAffected Then
      Return m_Prefix
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Prefix") Then
        Throw New ExpressionFoundException("Prefix")
      Else
        m_Prefix = Value
        DirtyFields.Item("Prefix") = "Prefix"
        AssignmentParams.Item("@param_Prefix") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property Sufix() As String
  Get
    If Not IsAffected Then
      Return m_Sufix
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Sufix") Then
        Throw New ExpressionFoundException("Sufix")
      Else
        m_Sufix = Value
        DirtyFields.Item("Sufix") = "Sufix"
        AssignmentParams.Item("@param_Sufix") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' The Boolean setters go through the same checks. A False assignment is still marked dirty and
''' queued, because no test compares it with the stored value.
''' </summary>
Public Property AutoNumbering() As Boolean
  Get
    If Not IsAffected Then
      Return m_AutoNumbering
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_AutoNumbering") Then
        Throw New ExpressionFoundException("AutoNumbering")
      Else
        m_AutoNumbering = Value
        DirtyFields.Item("AutoNumbering") = "AutoNumbering"
        AssignmentParams.Item("@param_AutoNumbering") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' No range check is made, so zero or negative values are stored and queued as given.
''' </summary>
Public Property IncrementBy() As Integer
  Get
    If Not IsAffected Then
      Return m_IncrementBy
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IncrementBy") Then
        Throw New ExpressionFoundException("IncrementBy")
      Else
        m_IncrementBy = Value
        DirtyFields.Item("IncrementBy") = "IncrementBy"
        AssignmentParams.Item("@param_IncrementBy") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property ReNumbering() As Boolean
  Get
    If Not IsAffected Then
      Return m_ReNumbering
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReNumbering") Then
        Throw New ExpressionFoundException("ReNumbering")
      Else
        m_ReNumbering = Value
        DirtyFields.Item("ReNumbering") = "ReNumbering"
        AssignmentParams.Item("@param_ReNumbering") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property PreDefined() As Boolean
  Get
    If Not IsAffected Then
      Return m_PreDefined
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PreDefined") Then
        Throw New ExpressionFoundException("PreDefined")
      Else
        m_PreDefined = Value
        DirtyFields.Item("PreDefined") = "PreDefined"
        AssignmentParams.Item("@param_PreDefined") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' The setter queues only the value it is given and does not look at IncrementBy or AutoNumbering.
''' Any link between those columns has to be kept by the caller.
''' </summary>
Public Property LastNumber() As Integer
  Get
    If Not IsAffected Then
      Return m_LastNumber
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_LastNumber") Then
        Throw New ExpressionFoundException("LastNumber")
      Else
        m_LastNumber = Value
        DirtyFields.Item("LastNumber") = "LastNumber"
        AssignmentParams.Item("@param_LastNumber") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property IsActive() As Boolean
  Get
    If Not IsAffected Then
      Return m_IsActive
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsActive") Then
        Throw New ExpressionFoundException("IsActive")
      Else
        m_IsActive = Value
        DirtyFields.Item("IsActive") = "IsActive"
        AssignmentParams.Item("@param_IsActive") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property CreatedByUser() As String
  Get
    If Not IsAffected Then
      Return m_CreatedByUser
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
        Throw New ExpressionFoundException("CreatedByUser")
      Else
        m_CreatedByUser = Value
        DirtyFields.Item("CreatedByUser") = "CreatedByUser"
        AssignmentParams.Item("@param_CreatedByUser") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' A DateTime that is never assigned or loaded stays at DateTime.MinValue. Assigning it still
''' queues that value like any other.
''' </summary>
Public Property CreationDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_CreationDate
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CreationDate") Then
        Throw New ExpressionFoundException("CreationDate")
      Else
        m_CreationDate = Value
        DirtyFields.Item("CreationDate") = "CreationDate"
        AssignmentParams.Item("@param_CreationDate") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property ModifiedByUser() As String
  Get
    If Not IsAffected Then
      Return m_ModifiedByUser
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
        Throw New ExpressionFoundException("ModifiedByUser")
      Else
        m_ModifiedByUser = Value
        DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
        AssignmentParams.Item("@param_ModifiedByUser") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property ModifiedDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_ModifiedDate
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
        Throw New ExpressionFoundException("ModifiedDate")
      Else
        m_ModifiedDate = Value
        DirtyFields.Item("ModifiedDate") = "ModifiedDate"
        AssignmentParams.Item("@param_ModifiedDate") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property DeletedByUser() As String
  Get
    If Not IsAffected Then
      Return m_DeletedByUser
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DeletedByUser") Then
        Throw New ExpressionFoundException("DeletedByUser")
      Else
        m_DeletedByUser = Value
        DirtyFields.Item("DeletedByUser") = "DeletedByUser"
        AssignmentParams.Item("@param_DeletedByUser") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

Public Property DeletedDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_DeletedDate
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DeletedDate") Then
        Throw New ExpressionFoundException("DeletedDate")
      Else
        m_DeletedDate = Value
        DirtyFields.Item("DeletedDate") = "DeletedDate"
        AssignmentParams.Item("@param_DeletedDate") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' Nothing here checks that FinancialStartDate comes before FinancialEndDate. Each date is stored
''' and queued on its own.
''' </summary>
Public Property FinancialStartDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_FinancialStartDate
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FinancialStartDate") Then
        Throw New ExpressionFoundException("FinancialStartDate")
      Else
        m_FinancialStartDate = Value
        DirtyFields.Item("FinancialStartDate") = "FinancialStartDate"
        AssignmentParams.Item("@param_FinancialStartDate") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' This is the last column with a typed property. A column added to the table needs a field, a
''' property in this same pattern, and a read in SetFieldValuesToFieldMembers.
''' </summary>
Public Property FinancialEndDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_FinancialEndDate
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Get
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FinancialEndDate") Then
        Throw New ExpressionFoundException("FinancialEndDate")
      Else
        m_FinancialEndDate = Value
        DirtyFields.Item("FinancialEndDate") = "FinancialEndDate"
        AssignmentParams.Item("@param_FinancialEndDate") = Value
      End If
    Else
      Throw New NoCurrentFAVoucherMasterException()
    End If
  End Set
End Property

''' <summary>
''' The connection and the optional transaction go to the base constructor first. Table is set to
''' "FAVoucherMaster" only after that constructor has returned.
''' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
  MyBase.New(Connection, Transaction)
  Table = "FAVoucherMaster"
End Sub

''' <summary>
''' The condition, connection, transaction and lock flag all pass unchanged to the base constructor.
''' As in the other constructor, Table is assigned afterwards.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
  MyBase.New(Condition, Connection, Transaction, IsLockRequired)
  Table = "FAVoucherMaster"
End Sub

''' <summary>
''' Copies the reader's current row into the fields directly, not through the properties. Loading
''' therefore skips the IsAffected and ExpressionParams checks and marks nothing dirty. Columns are
''' found by name, so their order in the result set does not matter.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
  Try
    Dim Ordinal As Integer

    ' GetOrdinal throws IndexOutOfRangeException when the result set has no column with this name.
    ' The first catch block turns that into a message naming the table.
    Ordinal = Reader.GetOrdinal("VoucherID")
    ' The DBNull test comes before the cast because casting DBNull to Integer would throw. A NULL
    ' column simply keeps the field's earlier value.
    If Not Reader.IsDBNull(Ordinal) Then m_VoucherID = CType(Reader.GetValue(Ordinal), Integer)

    Ordinal = Reader.GetOrdinal("VoucherName")
    If Not Reader.IsDBNull(Ordinal) Then m_VoucherName = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("ParentID")
    If Not Reader.IsDBNull(Ordinal) Then m_ParentID = CType(Reader.GetValue(Ordinal), Integer)

    Ordinal = Reader.GetOrdinal("Prefix")
    If Not Reader.IsDBNull(Ordinal) Then m_Prefix = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("Sufix")
    If Not Reader.IsDBNull(Ordinal) Then m_Sufix = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("AutoNumbering")
    ' CType on the boxed value uses Visual Basic conversion, so the database type does not have to
    ' be exactly Boolean. A value that cannot be converted raises an exception, which the general
    ' catch block handles.
    If Not Reader.IsDBNull(Ordinal) Then m_AutoNumbering = CType(Reader.GetValue(Ordinal), Boolean)

    Ordinal = Reader.GetOrdinal("IncrementBy")
    If Not Reader.IsDBNull(Ordinal) Then m_IncrementBy = CType(Reader.GetValue(Ordinal), Integer)

    Ordinal = Reader.GetOrdinal("ReNumbering")
    If Not Reader.IsDBNull(Ordinal) Then m_ReNumbering = CType(Reader.GetValue(Ordinal), Boolean)

    Ordinal = Reader.GetOrdinal("PreDefined")
    If Not Reader.IsDBNull(Ordinal) Then m_PreDefined = CType(Reader.GetValue(Ordinal), Boolean)

    Ordinal = Reader.GetOrdinal("LastNumber")
    If Not Reader.IsDBNull(Ordinal) Then m_LastNumber = CType(Reader.GetValue(Ordinal), Integer)

    Ordinal = Reader.GetOrdinal("IsActive")
    If Not Reader.IsDBNull(Ordinal) Then m_IsActive = CType(Reader.GetValue(Ordinal), Boolean)

    Ordinal = Reader.GetOrdinal("CreatedByUser")
    If Not Reader.IsDBNull(Ordinal) Then m_CreatedByUser = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("CreationDate")
    If Not Reader.IsDBNull(Ordinal) Then m_CreationDate = CType(Reader.GetValue(Ordinal), DateTime)

    Ordinal = Reader.GetOrdinal("ModifiedByUser")
    If Not Reader.IsDBNull(Ordinal) Then m_ModifiedByUser = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("ModifiedDate")
    If Not Reader.IsDBNull(Ordinal) Then m_ModifiedDate = CType(Reader.GetValue(Ordinal), DateTime)

    Ordinal = Reader.GetOrdinal("DeletedByUser")
    If Not Reader.IsDBNull(Ordinal) Then m_DeletedByUser = CType(Reader.GetValue(Ordinal), String)

    Ordinal = Reader.GetOrdinal("DeletedDate")
    If Not Reader.IsDBNull(Ordinal) Then m_DeletedDate = CType(Reader.GetValue(Ordinal), DateTime)

    Ordinal = Reader.GetOrdinal("FinancialStartDate")
    If Not Reader.IsDBNull(Ordinal) Then m_FinancialStartDate = CType(Reader.GetValue(Ordinal), DateTime)

    Ordinal = Reader.GetOrdinal("FinancialEndDate")
    If Not Reader.IsDBNull(Ordinal) Then m_FinancialEndDate = CType(Reader.GetValue(Ordinal), DateTime)
  Catch IndexOutOfEx As IndexOutOfRangeException
    Reader.Close()
    Throw New ApplicationException("The Field " + IndexOutOfEx.Message + " does not exist in table " + Table)
  Catch Ex As Exception
    Reader.Close()
    Throw Ex
  End Try
End Sub

''' <summary>
''' The values go straight into DirtyFields and AssignmentParams and skip the typed setters. There
''' is no IsAffected or ExpressionParams check, and the m_ fields are left as they were, so the
''' getters keep returning the old values.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As Hashtable)
  Try
    ' This method extracts the property name and value pairs from the hashtable 
    ' and assigns them to the current object		
    Dim ColumnName As String
    ' Keys are handled in whatever order the Hashtable lists them. An empty table queues nothing.
    For Each ColumnName In PropertyTable.Keys
      ' The DirtyFields entry drops the key's spaces, as the parameter name does.
      DirtyFields.Item(Replace(ColumnName.ToString(), " ", "")) = "" & Replace(ColumnName.ToString(), " ", "") & ""
      ' Spaces are stripped from the parameter name as well. For example, "Last Number" becomes
      ' "@param_LastNumber" and DirtyFields gets "LastNumber". A key that matches no column is
      ' still queued.
      AssignmentParams.Item("@param_" + Replace(ColumnName.ToString(), " ", "")) = PropertyTable(ColumnName)
    Next ColumnName
  Catch Ex As Exception
    ' If a key fails partway through, the keys handled before it stay in DirtyFields and
    ' AssignmentParams.
    Throw Ex
  End Try
End Sub

''' <summary>
''' For each key already in PropertyTable, replaces that key's value with the matching property
''' value read by reflection. Keys stay as the caller wrote them, spaces included.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)
  Try
    'This method extracts the property name and value pairs from the current object and 
    'assigns them to the passed in hashtable
    Dim Temp As New Hashtable
    Dim ColumnName As String
    Dim ReflectProperty As PropertyInfo
    Dim CurrentClass As Type = Me.GetType()

    ' The keys are copied into Temp first, because assigning to PropertyTable while looping over
    ' its own Keys would make the Hashtable enumerator throw.
    For Each ColumnName In PropertyTable.Keys
      Temp.Add(ColumnName, PropertyTable(ColumnName))
    Next ColumnName

    For Each ColumnName In Temp.Keys
      ' Spaces are removed before the lookup, so "Voucher Name" finds VoucherName. The lookup is
      ' case-sensitive and uses Me.GetType(), so public properties of a derived class can be found
      ' as well.
      ReflectProperty = CurrentClass.GetProperty(Replace(ColumnName, " ", ""))
      If (Not ReflectProperty Is Nothing) Then
        ' GetValue runs the getter. While IsAffected is True, the getter's
        ' NoCurrentFAVoucherMasterException comes back wrapped in a TargetInvocationException.
        PropertyTable(ColumnName) = ReflectProperty.GetValue(Me, Nothing)
      Else
        ' The exception is thrown at the first key with no matching property. Values already
        ' written for earlier keys stay in the caller's table.
        Throw New PropertyNotFoundException("Property Not Found : " + Replace(ColumnName, " ", "") + " in type FAVoucherMaster", Replace(ColumnName, " ", ""), "FAVoucherMaster")
      End If
    Next ColumnName
  Catch Ex As Exception
    Throw Ex
  End Try
End Sub

End Class
