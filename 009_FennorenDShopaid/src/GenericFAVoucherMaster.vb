' Abstract data wrapper for rows of the FAVoucherMaster table, built on GenericWrapper. Each
' column has a private field and a public property, and both the getter and the setter throw
' NoCurrentFAVoucherMasterException when IsAffected() returns True. A setter stores the value in
' the field. It also records the column name in DirtyFields and puts the value into
' AssignmentParams under the key "@param_" plus the column name. SetProperties fills those same
' two collections in bulk from a Hashtable without touching the fields. Loading runs the other
' way: SetFieldValuesToFieldMembers copies reader columns straight into the fields, and
' GetProperties reads property values back out by reflection.
Imports System.Data
Imports System.Collections
Imports System
Imports Fennoren
Imports System.Reflection

''' <summary>
''' MustInherit with only Protected constructors, so an instance can only come from a derived class,
''' and both constructors set Table to "FAVoucherMaster".
''' </summary>
<Serializable()> Public MustInherit Class GenericFAVoucherMaster
    Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' Backing fields, one per column of the same name (m_Sufix matches the column "Sufix"). They
    ''' are written either by the property setters or by SetFieldValuesToFieldMembers, and the
    ''' second path bypasses DirtyFields and AssignmentParams.
    ''' </summary>
    Private m_VoucherID, m_ParentID, m_IncrementBy, m_LastNumber As Integer
    ''' <summary>
    ''' String fields stay Nothing until they are set or loaded from a non-NULL column.
    ''' </summary>
    Private m_VoucherName, m_Prefix, m_Sufix, m_CreatedByUser, m_ModifiedByUser As String
    ''' <summary>
    ''' Boolean fields start at False, so reading a NULL column leaves them at False on a fresh
    ''' instance, or at whatever value was held before.
    ''' </summary>
    Private m_AutoNumbering, m_ReNumbering, m_PreDefined, m_IsActive As Boolean
    ''' <summary>
    ''' Date fields start at Date.MinValue (1/1/0001 00:00) until they are assigned or loaded from a
    ''' non-NULL column.
    ''' </summary>
    Private m_CreationDate, m_ModifiedDate As Date
#End Region
#Region " Public Properties "

    Public Property VoucherID() As Integer
        Get
            If Not IsAffected() Then
                Return m_VoucherID
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherID") Then Throw New ExpressionFoundException("VoucherID")
                m_VoucherID = Value
                ' DirtyFields is keyed and valued by the column name, so assigning the same
                ' property twice overwrites this entry rather than adding another.
                DirtyFields("VoucherID") = "VoucherID"
                ' The key must follow the "@param_" + column-name form that ExpressionParams is
                ' checked against above and that SetProperties builds. The value queued is the
                ' same one just stored in the field.
                AssignmentParams("@param_VoucherID") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property VoucherName() As String
        Get
            If Not IsAffected() Then
                Return m_VoucherName
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherName") Then Throw New ExpressionFoundException("VoucherName")
                m_VoucherName = Value
                DirtyFields("VoucherName") = "VoucherName"
                AssignmentParams("@param_VoucherName") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property ParentID() As Integer
        Get
            If Not IsAffected() Then
                Return m_ParentID
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ParentID") Then Throw New ExpressionFoundException("ParentID")
                m_ParentID = Value
                DirtyFields("ParentID") = "ParentID"
                AssignmentParams("@param_ParentID") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property Prefix() As String
        Get
            If Not IsAffected() Then
                Return m_Prefix
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Prefix") Then Throw New ExpressionFoundException("Prefix")
                m_Prefix = Value
                DirtyFields("Prefix") = "Prefix"
                AssignmentParams("@param_Prefix") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property Sufix() As String
        Get
            If Not IsAffected() Then
                Return m_Sufix
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Sufix") Then Throw New ExpressionFoundException("Sufix")
                m_Sufix = Value
                DirtyFields("Sufix") = "Sufix"
                AssignmentParams("@param_Sufix") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property AutoNumbering() As Boolean
        Get
            If Not IsAffected() Then
                Return m_AutoNumbering
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_AutoNumbering") Then Throw New ExpressionFoundException("AutoNumbering")
                m_AutoNumbering = Value
                DirtyFields("AutoNumbering") = "AutoNumbering"
                AssignmentParams("@param_AutoNumbering") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property IncrementBy() As Integer
        Get
            If Not IsAffected() Then
                Return m_IncrementBy
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_IncrementBy") Then Throw New ExpressionFoundException("IncrementBy")
                m_IncrementBy = Value
                DirtyFields("IncrementBy") = "IncrementBy"
                AssignmentParams("@param_IncrementBy") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property ReNumbering() As Boolean
        Get
            If Not IsAffected() Then
                Return m_ReNumbering
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ReNumbering") Then Throw New ExpressionFoundException("ReNumbering")
                m_ReNumbering = Value
                DirtyFields("ReNumbering") = "ReNumbering"
                AssignmentParams("@param_ReNumbering") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property PreDefined() As Boolean
        Get
            If Not IsAffected() Then
                Return m_PreDefined
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_PreDefined") Then Throw New ExpressionFoundException("PreDefined")
                m_PreDefined = Value
                DirtyFields("PreDefined") = "PreDefined"
                AssignmentParams("@param_PreDefined") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like every setter here, no range check is made: zero, negative or any other Integer is
    ''' stored and queued exactly as given.
    ''' </summary>
    Public Property LastNumber() As Integer
        Get
            If Not IsAffected() Then
                Return m_LastNumber
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_LastNumber") Then Throw New ExpressionFoundException("LastNumber")
                m_LastNumber = Value
                DirtyFields("LastNumber") = "LastNumber"
                AssignmentParams("@param_LastNumber") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected() Then
                Return m_IsActive
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then Throw New ExpressionFoundException("IsActive")
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected() Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then Throw New ExpressionFoundException("CreatedByUser")
                m_CreatedByUser = Value
                DirtyFields("CreatedByUser") = "CreatedByUser"
                AssignmentParams("@param_CreatedByUser") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is stored exactly as passed, with no defaulting to the current time; an unassigned
    ''' CreationDate reads back as Date.MinValue.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected() Then
                Return m_CreationDate
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected() Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then Throw New ExpressionFoundException("ModifiedByUser")
                m_ModifiedByUser = Value
                DirtyFields("ModifiedByUser") = "ModifiedByUser"
                AssignmentParams("@param_ModifiedByUser") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected() Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentFAVoucherMasterException
            End If
        End Set
    End Property
#End Region
#Region " Class Constructor "
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before this
    ''' instance's Table holds "FAVoucherMaster". Each CType converts an argument to the type it
    ''' already has.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
        Table = "FAVoucherMaster"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired (default False) are passed unchanged to the GenericWrapper
    ''' constructor, and Transaction defaults to Nothing as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
        Table = "FAVoucherMaster"
    End Sub
#End Region
#Region " Class Method : protected overridable function SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' 	The function retrieves values from the reader and 
    '''		populates member variables representing the database columns
    '''		with the values
    ''' </summary>
    ''' <param name="Reader">IDataReader object</param>
    ''' <remarks>
    '''		This function may be overloaded to meet custom needs 
    ''' </remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is located by name with GetOrdinal, so a column missing from the result set
        ' throws rather than being skipped. A NULL column only leaves its field at the existing
        ' value. The Object from GetValue is converted implicitly to the field's type, which
        ' throws if the database value cannot convert. Fields are written directly, so a freshly
        ' loaded row adds nothing to DirtyFields or AssignmentParams.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then m_VoucherID = Reader.GetValue(Reader.GetOrdinal("VoucherID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherName")) Then m_VoucherName = Reader.GetValue(Reader.GetOrdinal("VoucherName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentID")) Then m_ParentID = Reader.GetValue(Reader.GetOrdinal("ParentID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Prefix")) Then m_Prefix = Reader.GetValue(Reader.GetOrdinal("Prefix"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sufix")) Then m_Sufix = Reader.GetValue(Reader.GetOrdinal("Sufix"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoNumbering")) Then m_AutoNumbering = Reader.GetValue(Reader.GetOrdinal("AutoNumbering"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IncrementBy")) Then m_IncrementBy = Reader.GetValue(Reader.GetOrdinal("IncrementBy"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReNumbering")) Then m_ReNumbering = Reader.GetValue(Reader.GetOrdinal("ReNumbering"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreDefined")) Then m_PreDefined = Reader.GetValue(Reader.GetOrdinal("PreDefined"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastNumber")) Then m_LastNumber = Reader.GetValue(Reader.GetOrdinal("LastNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))

        Catch ex As Exception
            ' Rethrows whatever GetOrdinal, GetValue or a conversion raised. Fields assigned
            ' before the failing column keep their new values.
            Throw ex
        End Try
    End Sub
#End Region
#Region " Class Method : public sub SetProperties"
    ''' <summary>
    ''' The function helps populate properites (property table) of FAVoucherMaster
    ''' </summary>
    ''' <param name="PropertyTable">Hashtable object containing the properties to be populated</param>
    ''' <remarks>
    '''	Use method overloading in the derived class to populate primary keys
    '''	or relational attributes
    ''' </remarks>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim p As String

        Try
            ' Each key is recorded as-is in DirtyFields, but its spaces are removed to build the
            ' AssignmentParams key. For example, the entry ("Last Number", 10) gives
            ' DirtyFields("Last Number") = "Last Number" and AssignmentParams("@param_LastNumber")
            ' = 10. The backing fields are not updated, so the getters keep returning the old
            ' values. Unlike the property setters, this path neither consults ExpressionParams nor
            ' checks that the key names a column. An empty Hashtable changes nothing.
            For Each p In PropertyTable.Keys
                ' Concatenating with empty strings leaves the key text unchanged, so the
                ' DirtyFields entry maps the key to itself.
                DirtyFields.Item(p) = "" & p & ""
                AssignmentParams.Item("@param_" & Replace(p.ToString(), " ", "")) = PropertyTable.Item(p)
            Next

        Catch exc As Exception
            Throw exc
        End Try

    End Sub
#End Region
#Region " Class Method : public sub  GetProperties"
    ''' <summary>
    ''' The function populates the objects property table with values from the object
    ''' </summary>
    ''' <param name="PropertyTable">Hashtable to be populated</param>
    ''' <remarks>
    '''	Use method overloading in the derived class to populate primary keys only
    ''' </remarks>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The caller's Hashtable is updated in place. Its keys name properties, possibly with
        ' spaces, and their values are replaced by the current property values.
        Dim p As String
        Dim input As New Hashtable
        Dim classType As Type
        Dim prpInfo As PropertyInfo

        Try
            classType = Me.GetType

            ' The keys are copied into a separate Hashtable first, because writing to
            ' PropertyTable while enumerating its own Keys would invalidate that enumerator.
            For Each p In PropertyTable.Keys
                input.Add(p, PropertyTable.Item(p))
            Next

            For Each p In input.Keys
                ' Spaces are stripped before lookup, so "Last Number" resolves to LastNumber.
                ' GetProperty matches names case-sensitively against Me.GetType, the runtime
                ' derived type, so public properties declared in the derived class resolve as
                ' well.
                prpInfo = classType.GetProperty(Replace(p, " ", ""))
                If Not prpInfo Is Nothing Then
                    ' The value is read through the property getter, so this throws
                    ' NoCurrentFAVoucherMasterException when IsAffected() is True. The result is
                    ' written back under the original, unstripped key.
                    PropertyTable.Item(p) = prpInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop with this exception. Keys handled before it,
                    ' in the Hashtable's unspecified enumeration order, already hold property
                    ' values, while the remaining keys keep what the caller supplied.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(p, " ", "") & " in type FAVoucherMaster", Replace(p, " ", ""), "FAVoucherMaster")
                End If
            Next

        Catch exc As Exception
            ' Rethrows the lookup, getter or PropertyNotFoundException error to the caller, and
            ' PropertyTable is left partly updated.
            Throw exc
        End Try

    End Sub
#End Region
End Class
