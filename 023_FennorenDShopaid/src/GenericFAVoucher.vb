Imports System
Imports System.Data
Imports Fennoren
Imports Fennoren.ADODB
Imports System.Reflection

''' <summary>
''' Abstract serializable wrapper for rows of the FAVouchers table. Each of the ten columns has a
''' private member and a property, and each setter also records the change in the inherited
''' DirtyFields and AssignmentParams collections. Both constructors are protected, so only derived
''' types can create instances.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFAVoucher
    Inherits Fennoren.GenericWrapper

#Region "DataMembers"
    ''' <summary>
    ''' Until a row is loaded or a setter runs, members keep their type defaults: 0 for the
    ''' integers, Nothing for the strings, False for IsActive and Date.MinValue for the dates.
    ''' </summary>
    Private m_VoucherID As Integer
    Private m_VoucherName As String
    Private m_ParentID As Integer
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As Date
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As Date
    Private m_DeletedByUser As String
    Private m_DeletedDate As Date
#End Region

#Region "Properties"
    Public Property VoucherID() As Integer
        Get
            ' While IsAffected is true, reads and writes of every property throw
            ' NoCurrentFAVoucherException rather than touching the member.
            If Not Me.IsAffected Then
                Return Me.m_VoucherID
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Checks run before any write, so a rejected assignment leaves the member,
            ' DirtyFields and AssignmentParams as they were.
            If Not Me.IsAffected Then
                ' A field already bound to an expression under this "@param_" key refuses a
                ' plain value. The key spelling must match the AssignmentParams key below.
                If Me.ExpressionParams.ContainsKey("@param_VoucherID") Then
                    Throw New ExpressionFoundException("VoucherID")
                Else
                    Me.m_VoucherID = Value
                    ' The field is marked dirty even when the new value equals the old one.
                    Me.DirtyFields("VoucherID") = "VoucherID"
                    ' Value is stored as Object under the key. Assigning again replaces the
                    ' earlier entry instead of adding a second one, so setting 5 and then 7 leaves
                    ' only 7 recorded.
                    Me.AssignmentParams("@param_VoucherID") = Value
                End If
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same guard, expression check and bookkeeping as VoucherID. A Nothing value is
    ''' accepted and is recorded in AssignmentParams as Nothing.
    ''' </summary>
    Public Property VoucherName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_VoucherName
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VoucherName") Then
                    Throw New ExpressionFoundException("VoucherName")
                Else
                    Me.m_VoucherName = Value
                    Me.DirtyFields("VoucherName") = "VoucherName"
                    Me.AssignmentParams("@param_VoucherName") = Value
                End If
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property ParentID() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ParentID
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParentID") Then
                    Throw New ExpressionFoundException("ParentID")
                Else
                    Me.m_ParentID = Value
                    Me.DirtyFields("ParentID") = "ParentID"
                    Me.AssignmentParams("@param_ParentID") = Value
                End If
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsActive
            Else
                Throw New NoCurrentFAVoucherException()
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
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New NoCurrentFAVoucherException()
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
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Date is recorded with its time part unchanged; nothing here truncates it to the day.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentFAVoucherException()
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
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New NoCurrentFAVoucherException()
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
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentFAVoucherException()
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
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting DeletedByUser and DeletedDate only records values. Nothing in this class removes the
    ''' row or changes IsActive as a result.
    ''' </summary>
    Public Property DeletedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DeletedByUser
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DeletedByUser") Then
                    Throw New ExpressionFoundException("DeletedByUser")
                Else
                    Me.m_DeletedByUser = Value
                    Me.DirtyFields("DeletedByUser") = "DeletedByUser"
                    Me.AssignmentParams("@param_DeletedByUser") = Value
                End If
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
    Public Property DeletedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_DeletedDate
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DeletedDate") Then
                    Throw New ExpressionFoundException("DeletedDate")
                Else
                    Me.m_DeletedDate = Value
                    Me.DirtyFields("DeletedDate") = "DeletedDate"
                    Me.AssignmentParams("@param_DeletedDate") = Value
                End If
            Else
                Throw New NoCurrentFAVoucherException()
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads no row: the connection and optional transaction go to the base unchanged, and the
    ''' table is named, so every member holds its default until it is loaded or assigned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "FAVouchers"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are forwarded unchanged. Transaction defaults to Nothing and
    ''' IsLockRequired to False when omitted.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is assigned after the base constructor returns, so that constructor runs
        ' before Table holds this name.
        Me.Table = "FAVouchers"
    End Sub
#End Region

#Region "DataBase Operations"
    ''' <summary>
    ''' Loads one row into the members only; nothing is marked dirty. NULL columns are skipped,
    ''' so on a new object DeletedDate keeps Date.MinValue when the row holds no deletion date.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must already be on a row. Each column is looked up by name with GetOrdinal,
        ' which raises IndexOutOfRangeException for an absent name. Columns are read in
        ' declaration order, so a missing column leaves earlier members updated and later ones
        ' untouched: with no ParentID column, VoucherID and VoucherName are already set when the
        ' exception is caught.
        Try
            ' IsDBNull is tested first because GetValue returns DBNull.Value for a NULL column,
            ' and that does not convert to Integer, String, Boolean or Date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then
                ' GetValue returns Object and is converted implicitly. A value that does not
                ' fit the member type raises an exception, which reaches the general handler.
                Me.m_VoucherID = Reader.GetValue(Reader.GetOrdinal("VoucherID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherName")) Then
                Me.m_VoucherName = Reader.GetValue(Reader.GetOrdinal("VoucherName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentID")) Then
                Me.m_ParentID = Reader.GetValue(Reader.GetOrdinal("ParentID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' The Object is converted to Boolean implicitly, so a numeric column value of 1
                ' becomes True and 0 becomes False.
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedByUser")) Then
                Me.m_DeletedByUser = Reader.GetValue(Reader.GetOrdinal("DeletedByUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedDate")) Then
                Me.m_DeletedDate = Reader.GetValue(Reader.GetOrdinal("DeletedDate"))
            End If
        Catch e As IndexOutOfRangeException
            ' The reader is closed only when loading fails; after success it stays open for
            ' the caller.
            Reader.Close()
            ' The new message joins the caught exception's message with the Table value, ending in
            ' "does not exist in table FAVouchers". The caught exception is not attached as
            ' InnerException.
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            Reader.Close()
            ' Any other failure, such as a conversion error from GetValue, is rethrown after the
            ' reader is closed.
            Throw e
        End Try
    End Sub
#End Region

#Region "PropertyBag Manipulations"
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' Keys are not checked against the properties, so any name is recorded. Keys that
            ' differ only by spaces, such as "Voucher ID" and "VoucherID", write the same entries,
            ' and the one enumerated last wins; Hashtable enumeration order is not defined.
            For Each PropertyName In PropertyTable.Keys
                Me.DirtyFields(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each existing key receives the current value of the
    ''' property whose name is that key without spaces, so a key "Voucher ID" receives VoucherID.
    ''' Keys are never added or removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropInfo As PropertyInfo
        Dim ReflectionType As Type
        Dim tempHashTable As New Hashtable
        Dim PropertyName As String
        Try
            ReflectionType = Me.GetType()
            ' The keys are copied because changing a value in a Hashtable while enumerating
            ' its Keys invalidates the enumerator.
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot collide here, because the source keys are already unique.
                tempHashTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In tempHashTable.Keys
                ' The name is stripped of spaces and matched case-sensitively against the
                ' runtime type's properties; the value is written back under the original key.
                PropInfo = ReflectionType.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty looks at public properties of the runtime type, including ones
                ' declared on base types, so a key naming such a property also resolves.
                If Not PropInfo Is Nothing Then
                    ' Calls the getter, so this throws while IsAffected is true, wrapped by
                    ' reflection in TargetInvocationException.
                    PropertyTable(PropertyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' Keys processed before an unknown name are already overwritten when this
                    ' throws.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type FAVoucher" _
                    , Replace(PropertyName, " ", ""), "FAVoucher")
                End If
            Next

        Catch e As Exception
            ' Every failure, including PropertyNotFoundException and a wrapped getter exception,
            ' reaches the caller through this rethrow.
            Throw e
        End Try
    End Sub
#End Region

End Class
