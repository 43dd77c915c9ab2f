Imports Fennoren

#Region "ProductDrug"
<Serializable()> _
Public MustInherit Class GenericProductDrug
    Inherits Fennoren.GenericWrapper

    'Table fields
    Private m_ProductDrugCode As Integer
    Private m_Description As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As Integer


#Region "Properties"


#Region "ProductDrugCode"
    ''' <summary>
    ''' Both get and set throw NoCurrentProductDrugException once IsAffected is True, so even
    ''' reading a value needs a current record. Every property in this class follows the same
    ''' pattern.
    ''' </summary>
    Public Property ProductDrugCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductDrugCode
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                ' A column already bound to an expression in ExpressionParams cannot also take
                ' a literal value. The check runs before anything changes, so on failure the
                ' member field, DirtyFields and AssignmentParams stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_ProductDrugCode") Then
                    Throw New ExpressionFoundException("ProductDrugCode")
                Else
                    ' The member field is written first, so the getter returns the new value
                    ' at once. Setting the property again overwrites both dictionary entries,
                    ' so only the last value is saved and the column is listed once.
                    m_ProductDrugCode = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ProductDrugCode") = "ProductDrugCode"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ProductDrugCode") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "Description"
    ''' <summary>
    ''' The setter does no length or content check; Nothing is stored as given.
    ''' </summary>
    Public Property Description() As String
        Get
            If Me.IsAffected = False Then
                Return m_Description
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("Description") = "Description"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_Description") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "CreationDate"
    ''' <summary>
    ''' Until it is set or loaded from a non-null column, this holds the default Date value.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("CreationDate") = "CreationDate"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "ModifiedDate"
    Public Property ModifiedDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "CreatedbyUser"
    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "ModifiedbyUser"
    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "isActive"
    ''' <summary>
    ''' This is a Boolean here, whereas GenericProduct4Menu.IsActive is a Byte.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("isActive") = "isActive"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_isActive") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region
#Region "OldCode"
    Public Property OldCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_OldCode
            Else
                Throw New NoCurrentProductDrugException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("OldCode") = "OldCode"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_OldCode") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductDrugException()
            End If
        End Set
    End Property
#End Region


#End Region '-- PROPERTIES --

#Region "New"
    ''' <summary>
    ''' Table takes its value only after MyBase.New returns, so while the base constructor runs
    ''' it does not yet name ProductDrug.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductDrug"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed unchanged to the base constructor. Table again
    ''' takes its value only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductDrug"
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    ''' <summary>
    ''' Sets field values to Field Members from the DataReader
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are found by name, so their order in the query does not matter, but every
        ' column must be present. A DBNull column leaves its member field unchanged, keeping
        ' whatever it held before. Members are written directly, so loading marks nothing
        ' dirty and skips the IsAffected and ExpressionParams checks.
        Try
            ' Fields are filled in this order. If a later one fails, the ones already read
            ' keep their new values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDrugCode")) Then m_ProductDrugCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductDrugCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CInt(Reader.GetValue(Reader.GetOrdinal("OldCode")))
        Catch dbexc As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the reader lacks, and
            ' its message is folded into the ApplicationException. The reader is closed on
            ' every failure path, so the caller must not read from it after an exception.
            Reader.Close()
            Throw New ApplicationException("The Field " & dbexc.Message & " does not exist in table " & Table)
        Catch exc As Exception
            ' Any other failure, such as a value that CInt, CStr, CDate or CBool cannot
            ' convert, also closes the reader before it is rethrown.
            Reader.Close()
            Throw exc
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Sets Property Values contained in the PropertyTable
    ''' It addresses the following inadequacies of SetProperty
    ''' 1) You cannot get properties values contained in a hashtable before they are applied
    ''' to the object. Any such check must be done on the db
    ''' 2) The names of the properties are embedded in the application code, so that in an
    ''' event some derived property name is different from the corresponding name it will be
    ''' filled in the table ( on the client ), the code will break
    ''' </summary>
    ''' <param name="PropertyTable"></param>
    ''' <remarks>This method operates only on Shadowed properties or Properties with Assignment delegates
    ''' If it is run on a readonly property , no exception is thrown.
    ''' </remarks>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' Entries go straight into DirtyFields and AssignmentParams and bypass the property
        ' setters. The member fields are not updated, so getters keep returning the old
        ' values. Neither IsAffected nor ExpressionParams is checked, and key names are not
        ' checked against real properties. An empty table changes nothing.
        Try
            ' iterate through the Property collection
            Dim ps As String
            ' Each key must be a String, since any other key type fails the conversion to ps.
            For Each ps In PropertyTable.Keys
                'mark the property as dirty
                DirtyFields(Replace(ps.ToString(), " ", "")) = "" & Replace(ps.ToString(), " ", "") & ""
                ' Spaces are removed for both the parameter name and the DirtyFields key. For
                ' example, "Old Code" gives DirtyFields("OldCode") and
                ' AssignmentParams("@param_OldCode").
                AssignmentParams("@param_" & Replace(ps.ToString(), " ", "")) = PropertyTable(ps)
            Next
        Catch exc As Exception
            Throw exc
        End Try
    End Sub


    ''' <summary>
    ''' Given a property table of name-value pairs, GetProperties retrieves the values of the
    ''' corresponding properties on the class.
    ''' </summary>
    ''' <param name="PropertyTable">The table to be filled.</param>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The keys are copied first because assigning into PropertyTable while enumerating its
        ' own Keys would invalidate the enumerator.
        Dim temp As New Hashtable
        Try
            ' Me.GetType() is the derived type, so properties declared in derived classes are
            ' found as well.
            Dim objType As Type = Me.GetType()

            'iterate through the property Collection
            Dim ps As String
            Dim pi As Reflection.PropertyInfo

            'Make a copy of the Property table
            For Each ps In PropertyTable.Keys
                temp.Add(ps, PropertyTable(ps))
            Next

            For Each ps In temp.Keys
                ' Spaces are removed before lookup, and GetProperty matches case-sensitively,
                ' so "Old Code" finds OldCode but "old code" does not.
                pi = objType.GetProperty(Replace(ps, " ", ""))
                If Not pi Is Nothing Then
                    ' The value comes through the getter, so it reflects the member field
                    ' rather than anything queued by SetProperties. It also fails when
                    ' IsAffected is True, and the getter's exception then arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(ps) = pi.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries handled before it have already
                    ' been overwritten with current values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(ps, " ", "") & " in type ProductDrug", Replace(ps, " ", ""), "ProductDrug")
                End If

            Next

        Catch exc As Exception
            Throw exc
        End Try
    End Sub
End Class




#End Region
#Region "ProductAttribute"


''' <summary>
''' Base for rows of the Product4Menus table, linking a product and a menu for a Day. It follows
''' the same IsAffected, ExpressionParams and dirty-field rules as GenericProductDrug, but
''' throws NoCurrentProduct4MenuException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProduct4Menu
    Inherits Fennoren.GenericWrapper

    'Table fields
    Private m_ProductCode As Integer
    Private m_MenuCode As Integer
    Private m_Day As String
    Private m_IsActive As Byte
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String


#Region "Properties"


#Region "ProductCode"
    ''' <summary>
    ''' ProductCode, MenuCode and Day are settable and marked dirty like any other column; the
    ''' class gives them no special handling.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ProductCode") = "ProductCode"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region


#Region "MenuCode"
    Public Property MenuCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_MenuCode
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MenuCode") Then
                    Throw New ExpressionFoundException("MenuCode")
                Else
                    m_MenuCode = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("MenuCode") = "MenuCode"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_MenuCode") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region

#Region "Day"
    ''' <summary>
    ''' Day is free text; the setter does not check it against any set of day names.
    ''' </summary>
    Public Property Day() As String
        Get
            If Me.IsAffected = False Then
                Return m_Day
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Day") Then
                    Throw New ExpressionFoundException("Day")
                Else
                    m_Day = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("Day") = "Day"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_Day") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region

#Region "IsActive"
    ''' <summary>
    ''' This is a Byte rather than a Boolean, so any value from 0 to 255 can be stored and
    ''' saved, not just 0 and 1.
    ''' </summary>
    Public Property IsActive() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As Byte)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("IsActive") = "IsActive"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region


#Region "CreationDate"
    Public Property CreationDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("CreationDate") = "CreationDate"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region

#Region "ModifiedDate"
    Public Property ModifiedDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region

#Region "CreatedbyUser"
    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region

#Region "ModifiedbyUser"
    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProduct4MenuException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProduct4MenuException()
            End If
        End Set
    End Property
#End Region


#End Region '-- PROPERTIES --

#Region "New"
    ''' <summary>
    ''' Table is "Product4Menus", plural unlike the class name. It takes its value only after
    ''' the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Product4Menus"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired pass straight through; Table is set afterwards, as in the
    ''' other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Product4Menus"
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    ''' <summary>
    ''' Sets field values to Field Members from the DataReader
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' This uses the same name lookup, DBNull handling and reader closing as
        ' GenericProductDrug.SetFieldValuesToFieldMembers.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuCode")) Then m_MenuCode = CInt(Reader.GetValue(Reader.GetOrdinal("MenuCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Day")) Then m_Day = CStr(Reader.GetValue(Reader.GetOrdinal("Day")))
            ' CByte throws OverflowException for a stored value above 255 or below 0. That
            ' goes to the general catch, which closes the reader and rethrows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CByte(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
        Catch dbexc As IndexOutOfRangeException
            Reader.Close()
            ' Fields read before the missing column keep their new values; those after it are
            ' not read.
            Throw New ApplicationException("The Field " & dbexc.Message & " does not exist in table " & Table)
        Catch exc As Exception
            Reader.Close()
            Throw exc
        End Try
    End Sub
#End Region


End Class

''' <summary>
''' Base for rows of the ProductAttributeValue table, one Attributevalue for one ProductCode and
''' AttributeID. It follows the same IsAffected, ExpressionParams and dirty-field rules, but
''' throws NoCurrentProductAttributeValueException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductAttributeValue
    Inherits Fennoren.GenericWrapper

    'Table fields
    Private m_ID As Integer
    Private m_ProductCode As Integer
    Private m_AttributeID As Integer
    Private m_Attributevalue As String


#Region "Properties"


#Region "ID"
    ''' <summary>
    ''' ID is settable and marked dirty like any other column; nothing in this class keeps it
    ''' fixed once loaded.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ID") = "ID"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ID") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Set
    End Property
#End Region


#Region "ProductCode"
    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("ProductCode") = "ProductCode"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Set
    End Property
#End Region


#Region "AttributeID"
    Public Property AttributeID() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_AttributeID
            Else
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AttributeID") Then
                    Throw New ExpressionFoundException("AttributeID")
                Else
                    m_AttributeID = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("AttributeID") = "AttributeID"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_AttributeID") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Set
    End Property
#End Region

#Region "Attributevalue"
    ''' <summary>
    ''' Held as a String; on load, CStr converts the column value to text.
    ''' </summary>
    Public Property Attributevalue() As String
        Get
            If Me.IsAffected = False Then
                Return m_Attributevalue
            Else
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Get
        Set(ByVal Value As String)
            ' throw an exception if this record is not current
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Attributevalue") Then
                    Throw New ExpressionFoundException("Attributevalue")
                Else
                    m_Attributevalue = Value
                    'Set the field as Dirty i.e. to be updated
                    DirtyFields("Attributevalue") = "Attributevalue"
                    'And add the field in the assignment collection
                    AssignmentParams("@param_Attributevalue") = Value
                End If
            Else 'throw an exception if this record is not current
                Throw New NoCurrentProductAttributeValueException()
            End If
        End Set
    End Property
#End Region

#End Region '-- PROPERTIES --


#Region "New"
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductAttributeValue"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductAttributeValue"
    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"
    ''' <summary>
    ''' Sets field values to Field Members from the DataReader
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' This uses the same name lookup and reader closing as the other classes. A DBNull
        ' Attributevalue leaves the member as it was, which is Nothing on a fresh object.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then m_AttributeID = CInt(Reader.GetValue(Reader.GetOrdinal("AttributeID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attributevalue")) Then m_Attributevalue = CStr(Reader.GetValue(Reader.GetOrdinal("Attributevalue")))
        Catch dbexc As IndexOutOfRangeException
            Reader.Close()
            ' The missing column's name comes from the IndexOutOfRangeException message, and
            ' Table gives the table name.
            Throw New ApplicationException("The Field " & dbexc.Message & " does not exist in table " & Table)
        Catch exc As Exception
            Reader.Close()
            Throw exc
        End Try
    End Sub
#End Region


End Class
#End Region
