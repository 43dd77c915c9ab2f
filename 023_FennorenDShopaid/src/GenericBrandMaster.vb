' Maps the BrandMaster table onto an abstract, serializable record class built on GenericWrapper.
' Each column has a private field and a property, and both reading and writing throw
' NoCurrentBrandMasterException whenever IsAffected is True. A setter first refuses a column that
' already has an entry in ExpressionParams. It then stores the value, marks the column in
' DirtyFields and records it under "@param_<column>" in AssignmentParams.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader and skips those
' collections, while SetProperties and GetProperties move values in and out by name through
' reflection.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' MustInherit, so it is only used through derived classes, and its constructors are Protected for
''' the same reason. DirtyFields, AssignmentParams, ExpressionParams, IsAffected and Table come from
''' GenericWrapper and are shared by every property below.
''' </summary>
<Serializable()> Public MustInherit Class GenericBrandMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing field for BrandCode. It changes only through the setter or
    ''' SetFieldValuesToFieldMembers, and SetProperties reaches it only through the setter.
    ''' </summary>
    Private m_BrandCode As String
    Public Property BrandCode() As String
        Get
            ' Every getter and setter in this class starts with this same IsAffected check. When
            ' it is True, neither the field nor the pending-change collections are touched, and
            ' NoCurrentBrandMasterException is thrown instead.
            If Not Me.IsAffected Then
                Return Me.m_BrandCode
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' A column that already has an expression parameter cannot also take a plain
                ' value. The check runs before anything is stored, so a refused assignment leaves
                ' the field, DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_BrandCode") Then
                    Throw New Fennoren.ExpressionFoundException("BrandCode")
                End If
                Me.m_BrandCode = Value
                ' Item assignment adds the key or overwrites it. Setting BrandCode to "A" and then
                ' "B" leaves one DirtyFields entry, and AssignmentParams("@param_BrandCode") holds
                ' "B", matching the field.
                Me.DirtyFields.Item("BrandCode") = "BrandCode"
                Me.AssignmentParams.Item("@param_BrandCode") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_BrandName As String
    Public Property BrandName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_BrandName
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BrandName") Then
                    Throw New Fennoren.ExpressionFoundException("BrandName")
                End If
                Me.m_BrandName = Value
                Me.DirtyFields.Item("BrandName") = "BrandName"
                Me.AssignmentParams.Item("@param_BrandName") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_Abbreviation As String
    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New Fennoren.ExpressionFoundException("Abbreviation")
                End If
                Me.m_Abbreviation = Value
                Me.DirtyFields.Item("Abbreviation") = "Abbreviation"
                Me.AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    ''' <summary>
    ''' DateTime is a value type, so on a new object this reads as DateTime.MinValue until a setter
    ''' or a non-null CreationDate column fills it. A null column never resets it.
    ''' </summary>
    Private m_CreationDate As DateTime
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                Me.DirtyFields.Item("CreationDate") = "CreationDate"
                Me.AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_ModifiedDate As DateTime
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Boolean, so it reads False until it is set or loaded. A DBNull IsActive column leaves
    ''' whatever value the field already held.
    ''' </summary>
    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsActive
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                End If
                Me.m_IsActive = Value
                Me.DirtyFields.Item("IsActive") = "IsActive"
                Me.AssignmentParams.Item("@param_IsActive") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    ''' <summary>
    ''' MasterId reads 0 until it is set or loaded. The setter stores any Integer as given, with no
    ''' range check.
    ''' </summary>
    Private m_MasterId As Integer
    Public Property MasterId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_MasterId
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New Fennoren.ExpressionFoundException("MasterId")
                End If
                Me.m_MasterId = Value
                Me.DirtyFields.Item("MasterId") = "MasterId"
                Me.AssignmentParams.Item("@param_MasterId") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_OldCode As String
    Public Property OldCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_OldCode
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                End If
                Me.m_OldCode = Value
                Me.DirtyFields.Item("OldCode") = "OldCode"
                Me.AssignmentParams.Item("@param_OldCode") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    ''' <summary>
    ''' MarkUp and the five Double rates after it follow the same setter pattern. Nothing here
    ''' limits their range, so negative values, zero or NaN are stored and recorded in
    ''' AssignmentParams unchanged.
    ''' </summary>
    Private m_MarkUp As Double
    Public Property MarkUp() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkUp
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkUp") Then
                    Throw New Fennoren.ExpressionFoundException("MarkUp")
                End If
                Me.m_MarkUp = Value
                Me.DirtyFields.Item("MarkUp") = "MarkUp"
                Me.AssignmentParams.Item("@param_MarkUp") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_MarkDown As Double
    Public Property MarkDown() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkDown
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkDown") Then
                    Throw New Fennoren.ExpressionFoundException("MarkDown")
                End If
                Me.m_MarkDown = Value
                Me.DirtyFields.Item("MarkDown") = "MarkDown"
                Me.AssignmentParams.Item("@param_MarkDown") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_MarkUpRate1 As Double
    Public Property MarkUpRate1() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkUpRate1
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkUpRate1") Then
                    Throw New Fennoren.ExpressionFoundException("MarkUpRate1")
                End If
                Me.m_MarkUpRate1 = Value
                Me.DirtyFields.Item("MarkUpRate1") = "MarkUpRate1"
                Me.AssignmentParams.Item("@param_MarkUpRate1") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_MarkDownRate1 As Double
    Public Property MarkDownRate1() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkDownRate1
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkDownRate1") Then
                    Throw New Fennoren.ExpressionFoundException("MarkDownRate1")
                End If
                Me.m_MarkDownRate1 = Value
                Me.DirtyFields.Item("MarkDownRate1") = "MarkDownRate1"
                Me.AssignmentParams.Item("@param_MarkDownRate1") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_MarkUpRate2 As Double
    Public Property MarkUpRate2() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkUpRate2
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkUpRate2") Then
                    Throw New Fennoren.ExpressionFoundException("MarkUpRate2")
                End If
                Me.m_MarkUpRate2 = Value
                Me.DirtyFields.Item("MarkUpRate2") = "MarkUpRate2"
                Me.AssignmentParams.Item("@param_MarkUpRate2") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property
    Private m_MarkDownRate2 As Double
    Public Property MarkDownRate2() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MarkDownRate2
            Else
                Throw New NoCurrentBrandMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarkDownRate2") Then
                    Throw New Fennoren.ExpressionFoundException("MarkDownRate2")
                End If
                Me.m_MarkDownRate2 = Value
                Me.DirtyFields.Item("MarkDownRate2") = "MarkDownRate2"
                Me.AssignmentParams.Item("@param_MarkDownRate2") = Value
            Else
                Throw New NoCurrentBrandMasterException
            End If

        End Set
    End Property

    ''' <summary>
    ''' MyBase.New must be the first statement, so Table is set to "BrandMaster" only after the
    ''' GenericWrapper constructor has run. Transaction defaults to Nothing and is passed on as
    ''' given.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BrandMaster"
    End Sub
    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired (False by default) unchanged to
    ''' GenericWrapper's constructor, then sets Table as the other overload does.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BrandMaster"
    End Sub
    ''' <summary>
    ''' Copies one row from Reader into the private fields directly rather than through the setters.
    ''' Loaded values are therefore never marked in DirtyFields or AssignmentParams, and the
    ''' IsAffected and ExpressionParams checks do not apply. Reader must already be positioned on a
    ''' row that contains every column named below.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name, and a DBNull value is skipped, so the field keeps
            ' its earlier value instead of being cleared. GetOrdinal throws for a column missing
            ' from the result set, and any fields read before it stay changed.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BrandCode")) Then
                Me.m_BrandCode = CType(Reader.GetValue(Reader.GetOrdinal("BrandCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BrandName")) Then
                Me.m_BrandName = CType(Reader.GetValue(Reader.GetOrdinal("BrandName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                Me.m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CType from Object converts at run time rather than only unboxing, so the stored
                ' value must be convertible to DateTime or an InvalidCastException is raised.
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' The Boolean conversion from Object also accepts numeric column values: a stored
                ' 0 gives False and a stored 1 gives True.
                Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                ' A MasterId stored as another numeric type is converted. A Decimal 12.5 would
                ' become 12, since VB's integer conversion rounds halves to the even number.
                Me.m_MasterId = CType(Reader.GetValue(Reader.GetOrdinal("MasterId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                Me.m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUp")) Then
                ' A Decimal column value such as 0.15 becomes the Double 0.15 through the same
                ' run-time conversion.
                Me.m_MarkUp = CType(Reader.GetValue(Reader.GetOrdinal("MarkUp")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDown")) Then
                Me.m_MarkDown = CType(Reader.GetValue(Reader.GetOrdinal("MarkDown")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate1")) Then
                Me.m_MarkUpRate1 = CType(Reader.GetValue(Reader.GetOrdinal("MarkUpRate1")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate1")) Then
                Me.m_MarkDownRate1 = CType(Reader.GetValue(Reader.GetOrdinal("MarkDownRate1")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate2")) Then
                Me.m_MarkUpRate2 = CType(Reader.GetValue(Reader.GetOrdinal("MarkUpRate2")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate2")) Then
                Me.m_MarkDownRate2 = CType(Reader.GetValue(Reader.GetOrdinal("MarkDownRate2")), Double)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Records pending updates by name. A value of the type of the property of that name, spaces
    ''' removed, goes through its setter, so the private field is changed as well. Any other
    ''' entry is recorded directly, and is refused as a setter refuses it when its column already
    ''' has an expression in ExpressionParams.
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim n As String
        Try
            ' Keys are read as String, so a Hashtable key of another type fails the For Each
            ' conversion with InvalidCastException. Entries are handled in the table's enumeration
            ' order, and an exception stops the loop with earlier entries already applied.
            For Each n In PropertyTable.Keys
                ' Spaces are stripped only for the lookup, so "Brand Name" reaches the BrandName
                ' property. GetProperty is case-sensitive here, so "brandname" finds nothing and
                ' falls to the Else branch.
                Dim Property_Info As System.Reflection.PropertyInfo = Me.GetType().GetProperty(Replace(n, " ", ""))
                ' The value must be an instance of the property type. An Integer 5 for the Double
                ' MarkUp fails this test, and so does Nothing, because IsInstanceOfType(Nothing)
                ' is False; both go to the Else branch.
                If Not Property_Info Is Nothing AndAlso Property_Info.CanWrite AndAlso Property_Info.PropertyType.IsInstanceOfType(PropertyTable.Item(n)) Then
                    ' Going through the setter keeps the field, DirtyFields and AssignmentParams
                    ' in step. An exception thrown by the setter reaches the caller wrapped in a
                    ' TargetInvocationException.
                    Property_Info.SetValue(Me, PropertyTable.Item(n), Nothing)
                Else
                    ' Here the private field is not changed. With the Integer 5 example, MarkUp
                    ' still returns its old value while AssignmentParams("@param_MarkUp") holds 5.
                    If Me.ExpressionParams.ContainsKey("@param_" & Replace(n.ToString, " ", "")) Then
                        Throw New Fennoren.ExpressionFoundException(Replace(n.ToString, " ", ""))
                    End If
                    ' DirtyFields uses the key exactly as supplied, with spaces kept, while the
                    ' parameter name below has them removed: "Mark Up" gives DirtyFields("Mark
                    ' Up") and AssignmentParams("@param_MarkUp").
                    Me.DirtyFields.Item(n) = "" & n & ""
                    Me.AssignmentParams.Item("@param_" & Replace(n.ToString, " ", "")) = PropertyTable.Item(n)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place: each key names a property, with spaces ignored, and its
    ''' value is replaced with that property's current value. Values passed in are only
    ''' placeholders, and a key with no matching property throws PropertyNotFoundException.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim oProperty As System.Reflection.PropertyInfo
        Dim oType As System.Type
        Dim oTable As New Hashtable

        Try
            oType = Me.GetType
            For Each PropertyName In PropertyTable.Keys
                ' Keys are copied into oTable first because assigning into PropertyTable while
                ' enumerating its own Keys would invalidate that enumerator.
                oTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In oTable.Keys
                oProperty = oType.GetProperty(Replace(PropertyName, " ", ""))
                If Not oProperty Is Nothing Then
                    ' GetValue runs the property getter, so when IsAffected is True the
                    ' NoCurrentBrandMasterException arrives wrapped in TargetInvocationException.
                    ' Entries already visited keep their new values.
                    PropertyTable.Item(PropertyName) = oProperty.GetValue(Me, Nothing)
                Else
                    ' The message and arguments use the name with spaces removed and the fixed
                    ' type name "BrandMaster", whatever the runtime subclass is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type BrandMaster", Replace(PropertyName, " ", ""), "BrandMaster")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
