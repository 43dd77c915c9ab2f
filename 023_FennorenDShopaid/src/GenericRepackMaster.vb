' Maps one RepackMaster row onto typed properties for subclasses built on Fennoren.GenericWrapper.
' Values come in through SetFieldValuesToFieldMembers, which copies reader columns into the
' private fields. They go out through the property setters or SetProperties, which mark each
' change in DirtyFields and queue its value in AssignmentParams under an "@param_" name. Every
' getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentRepackMasterException when it is True. GetProperties fills a caller's Hashtable by
' reflection through those same getters, so it fails under the same condition.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Serializable, so all fifteen backing fields travel with an instance; the class is MustInherit
''' and both constructors are Protected, so only a subclass can be created.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericRepackMaster
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Backing fields hold the last value read from a row or assigned through a setter; a column
    ''' read as NULL leaves its field holding whatever it held before.
    ''' </summary>
    Private m_RepackGroupCode As String
    Private m_RepackGroupName As String
    ''' <summary>
    ''' Until a non-NULL CreationDate is read or set this holds Date's default value, Date.MinValue,
    ''' and the getter returns that rather than throwing.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedbyUser As String
    Private m_IsActive As Boolean
    Private m_Wastage As Integer
    Private m_Cleaning As Integer
    Private m_Packing As Integer
    Private m_Others As Integer
    Private m_SalePrice As Integer
    Private m_Rate1 As Integer
    Private m_Rate2 As Integer
    Private m_MasterId As Integer


    ''' <summary>
    ''' Each property below follows this same pattern: the getter returns the cached field, and the
    ''' setter updates the field and also records the change in the two inherited collections.
    ''' </summary>
    Public Property RepackGroupCode() As String
        Get
            ' The cached field is readable only while IsAffected is False; while it is True, every
            ' getter and setter in this class throws, and so does GetProperties.
            If Not Me.IsAffected Then
                Return Me.m_RepackGroupCode
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' If ExpressionParams already holds this column's parameter name, the setter
                ' refuses with ExpressionFoundException and leaves the field, DirtyFields and
                ' AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_RepackGroupCode") Then
                    Throw (New Fennoren.ExpressionFoundException("RepackGroupCode"))
                Else
                    Me.m_RepackGroupCode = Value
                    ' DirtyFields is keyed and valued by the property name, so setting the same
                    ' property twice still leaves one entry.
                    Me.DirtyFields("RepackGroupCode") = "RepackGroupCode"
                    ' Assigning through Item adds or overwrites, so the latest value replaces any
                    ' earlier one; the key is the same "@param_" name that ExpressionParams was
                    ' checked for above.
                    Me.AssignmentParams.Item("@param_RepackGroupCode") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property RepackGroupName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_RepackGroupName
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RepackGroupName") Then
                    Throw (New Fennoren.ExpressionFoundException("RepackGroupName"))
                Else
                    Me.m_RepackGroupName = Value
                    Me.DirtyFields("RepackGroupName") = "RepackGroupName"
                    Me.AssignmentParams.Item("@param_RepackGroupName") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw (New Fennoren.ExpressionFoundException("CreationDate"))
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw (New Fennoren.ExpressionFoundException("CreatedbyUser"))
                Else
                    Me.m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw (New Fennoren.ExpressionFoundException("ModifiedDate"))
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw (New Fennoren.ExpressionFoundException("ModifiedbyUser"))
                Else
                    Me.m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean field cannot hold NULL, so after a load a False here may be a stored False or a
    ''' NULL column on a fresh instance.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsActive
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw (New Fennoren.ExpressionFoundException("IsActive"))
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = "IsActive"
                    Me.AssignmentParams.Item("@param_IsActive") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wastage, Cleaning, Packing, Others, SalePrice, Rate1 and Rate2 are all Integer, so a setter
    ''' cannot take a fraction, and values read from the database are converted to Integer during
    ''' loading.
    ''' </summary>
    Public Property Wastage() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Wastage
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Wastage") Then
                    Throw (New Fennoren.ExpressionFoundException("Wastage"))
                Else
                    Me.m_Wastage = Value
                    Me.DirtyFields("Wastage") = "Wastage"
                    Me.AssignmentParams.Item("@param_Wastage") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property Cleaning() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Cleaning
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cleaning") Then
                    Throw (New Fennoren.ExpressionFoundException("Cleaning"))
                Else
                    Me.m_Cleaning = Value
                    Me.DirtyFields("Cleaning") = "Cleaning"
                    Me.AssignmentParams.Item("@param_Cleaning") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property Packing() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Packing
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Packing") Then
                    Throw (New Fennoren.ExpressionFoundException("Packing"))
                Else
                    Me.m_Packing = Value
                    Me.DirtyFields("Packing") = "Packing"
                    Me.AssignmentParams.Item("@param_Packing") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property Others() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Others
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Others") Then
                    Throw (New Fennoren.ExpressionFoundException("Others"))
                Else
                    Me.m_Others = Value
                    Me.DirtyFields("Others") = "Others"
                    Me.AssignmentParams.Item("@param_Others") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property SalePrice() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalePrice
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw (New Fennoren.ExpressionFoundException("SalePrice"))
                Else
                    Me.m_SalePrice = Value
                    Me.DirtyFields("SalePrice") = "SalePrice"
                    Me.AssignmentParams.Item("@param_SalePrice") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property Rate1() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate1
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw (New Fennoren.ExpressionFoundException("Rate1"))
                Else
                    Me.m_Rate1 = Value
                    Me.DirtyFields("Rate1") = "Rate1"
                    Me.AssignmentParams.Item("@param_Rate1") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    Public Property Rate2() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate2
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw (New Fennoren.ExpressionFoundException("Rate2"))
                Else
                    Me.m_Rate2 = Value
                    Me.DirtyFields("Rate2") = "Rate2"
                    Me.AssignmentParams.Item("@param_Rate2") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' MasterId follows the same check-then-cache pattern as the other columns; nothing in this
    ''' class treats it differently, so it can be set like any other value.
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_MasterId
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw (New Fennoren.ExpressionFoundException("MasterId"))
                Else
                    Me.m_MasterId = Value
                    Me.DirtyFields("MasterId") = "MasterId"
                    Me.AssignmentParams.Item("@param_MasterId") = Value
                End If
            Else
                Throw (New NoCurrentRepackMasterException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The table name is assigned only after the base constructor returns, so anything that
    ''' constructor runs happens before Table holds RepackMaster.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "RepackMaster"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged; as
    ''' above, Table is set only once that call has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "RepackMaster"
    End Sub

    ''' <summary>
    ''' Declared Shadows, not Overrides. A call made through a Fennoren.GenericWrapper reference
    ''' reaches the base member, not this one.
    ''' </summary>
    Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is looked up by name, so column order does not matter but the reader must
        ' expose all fifteen; under the IDataReader contract, GetOrdinal on a missing name throws
        ' IndexOutOfRangeException.
        Try
            ' NULL columns are skipped rather than reset, so on an instance loaded more than once
            ' a NULL keeps the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RepackGroupCode")) Then
                Me.m_RepackGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("RepackGroupCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RepackGroupName")) Then
                Me.m_RepackGroupName = CType(Reader.GetValue(Reader.GetOrdinal("RepackGroupName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CType converts the boxed column value by Visual Basic rules; a value that cannot
                ' become a Date throws InvalidCastException.
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' A SQL bit column arrives as Boolean; a numeric column would convert to True for
                ' any nonzero value.
                Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then
                ' A non-integer numeric column is converted by Visual Basic rules, which round
                ' halves to even: 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer
                ' range throws OverflowException.
                Me.m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cleaning")) Then
                Me.m_Cleaning = CType(Reader.GetValue(Reader.GetOrdinal("Cleaning")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Packing")) Then
                Me.m_Packing = CType(Reader.GetValue(Reader.GetOrdinal("Packing")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Others")) Then
                Me.m_Others = CType(Reader.GetValue(Reader.GetOrdinal("Others")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                Me.m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                Me.m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                Me.m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                Me.m_MasterId = CType(Reader.GetValue(Reader.GetOrdinal("MasterId")), Integer)
            End If
        Catch ex As Exception
            ' The catch only rethrows. Fields assigned before the failing column keep their new
            ' values, so a failure can leave the instance partly loaded.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key as changed and queues its value without going through the setters. No
    ''' IsAffected or ExpressionParams check is made and the private fields are not updated, so a
    ''' getter still returns the earlier value. A key that matches no property is accepted as it
    ''' stands.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim lStr As String
        Try
            For Each lStr In PropertyTable.Keys
                ' The DirtyFields key and the parameter name below both drop any spaces in the table
                ' key. For example, "Sale Price" is marked as "SalePrice" and queued as
                ' "@param_SalePrice".
                Me.DirtyFields.Item(Replace(lStr.ToString(), " ", "")) = "" & Replace(lStr.ToString(), " ", "") & ""
                ' The value is queued exactly as the table holds it, with no conversion to the
                ' property's type; a String "12" queued for Wastage stays a String.
                Me.AssignmentParams.Item("@param_" & Replace(lStr.ToString(), " ", "")) = PropertyTable.Item(lStr)
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the value of each existing key with the current value of the matching property; no
    ''' keys are added or removed, and the Hashtable passed in is changed in place.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim lStr As String
        Dim lProp As PropertyInfo
        Dim lType As Type
        Dim lTable As New Hashtable
        Try
            lType = Me.GetType
            ' Keys are copied to lTable first because assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys would change the table, and its enumerator would then
            ' throw InvalidOperationException.
            For Each lStr In PropertyTable.Keys
                lTable.Add(lStr, PropertyTable.Item(lStr))
            Next
            For Each lStr In lTable.Keys
                ' GetProperty with only a name is case-sensitive and searches public instance and
                ' static properties of the runtime type, inherited ones included. The key "Sale
                ' Price" finds SalePrice, but "saleprice" finds nothing.
                lProp = lType.GetProperty(Replace(lStr, " ", ""))
                If Not lProp Is Nothing Then
                    ' Reading through PropertyInfo runs the getter, so on an instance whose
                    ' IsAffected is True this throws, wrapped by reflection in
                    ' TargetInvocationException.
                    PropertyTable.Item(lStr) = lProp.GetValue(Me, Nothing)
                Else
                    ' The first unknown key ends the loop, so keys already filled keep their new
                    ' values and the remaining keys keep their old ones.
                    Throw (New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(lStr, " ", "") & " in type RepackMaster", Replace(lStr, " ", ""), "RepackMaster"))
                End If
            Next
        Catch ex As Exception
            ' Rethrows every failure, whether a missing property, a getter exception or a
            ' Hashtable error, leaving PropertyTable as far as it was filled.
            Throw (ex)
        End Try
    End Sub

End Class
