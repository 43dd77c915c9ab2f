<Serializable()> _
Public MustInherit Class GenericSupplierCategory
    Inherits GenericWrapper


#Region " Member Variables "
    ''' <summary>
    ''' Backing members hold the last loaded or assigned value and start at type defaults (0,
    ''' Nothing, #1/1/0001#, False) until a non-null column or a setter fills them.
    ''' </summary>
    Private m_CategoryCode As Int32
    Private m_CategoryName As String
    Private m_Abbrevation As String
    Private m_IsActive As Boolean
    Private m_CreationDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedbyUser As String


#End Region
#Region " Properties "

    ''' <summary>
    ''' Every property in this class follows this pattern: the getter returns the member, and the
    ''' setter updates the member and both inherited collections; while IsAffected is True, both
    ''' directions throw NoCurrentSupplierCategoryException instead.
    ''' </summary>
    Public Property CategoryCode() As Int32
        Get
            If IsAffected = False Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' An expression already registered for this parameter takes precedence: assigning
                ' a plain value as well throws ExpressionFoundException and leaves the member and
                ' both collections unchanged.
                If ExpressionParams.ContainsKey("@param_CategoryCode") Then
                    Throw New ExpressionFoundException("CategoryCode")
                Else
                    m_CategoryCode = Value
                    ' DirtyFields uses the column name as both key and value, so setting the same
                    ' property twice leaves a single entry, and AssignmentParams keeps only the
                    ' latest value.
                    DirtyFields("CategoryCode") = "CategoryCode"
                    AssignmentParams("@param_CategoryCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            If IsAffected = False Then
                Return m_CategoryName
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CategoryName") Then
                    Throw New ExpressionFoundException("CategoryName")
                Else
                    m_CategoryName = Value
                    DirtyFields("CategoryName") = "CategoryName"
                    AssignmentParams("@param_CategoryName") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property Abbrevation() As String
        Get
            If IsAffected = False Then
                Return m_Abbrevation
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbrevation") Then
                    Throw New ExpressionFoundException("Abbrevation")
                Else
                    m_Abbrevation = Value
                    DirtyFields("Abbrevation") = "Abbrevation"
                    AssignmentParams("@param_Abbrevation") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate and ModifiedDate are not stamped automatically anywhere here; they change only
    ''' through these setters or a loaded row.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property


#End Region
#Region " Constructor "

    'Constructor for a new Supplier Category
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned after MyBase.New returns, so the base constructor runs before this
        ' table name is in place; this overload takes no condition.
        MyBase.New(Connection, Transaction)
        Table = "SupplierCategory"
    End Sub

    'Constructor for an existing Supplier Category
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition string and lock flag pass to the base unchanged; this class never reads
        ' either of them again.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierCategory"
    End Sub


#End Region
#Region " Private Functions "

    'Loads field values from the reader into member variables
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is looked up by name; a DBNull value skips the assignment and leaves the
        ' member as it was, so reloading a row whose CategoryName is NULL keeps an earlier "Tools"
        ' value.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then
                ' CType fails with InvalidCastException if the column's type cannot convert, which
                ' falls to the general catch below.
                m_CategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("CategoryCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryName")) Then
                m_CategoryName = CType(Reader.GetValue(Reader.GetOrdinal("CategoryName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) Then
                m_Abbrevation = CType(Reader.GetValue(Reader.GetOrdinal("Abbrevation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
        Catch IndexEx As IndexOutOfRangeException
            ' Both failure paths close the reader before throwing, so the caller receives it
            ' closed; on success it is left open for the caller.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for a column absent from the result set;
            ' it is rewrapped with the table name added.
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    'Assigns values of PropertyTable to respective fields.
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            ' Any key is accepted without checking that it names a property, and unlike the
            ' setters there is no IsAffected or ExpressionParams check; the members are not
            ' updated, so CategoryName still returns its earlier value after SetProperties with
            ' "Category Name" = "Tools".
            For Each Key In PropertyTable.Keys
                DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' Spaces are removed from both the DirtyFields key and the parameter name. Key
                ' "Category Name" yields DirtyFields("CategoryName") and
                ' AssignmentParams("@param_CategoryName").
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    'Extracts Property Values
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim Property_Renamed As System.Reflection.PropertyInfo
        Dim ObjectType As Type
        ' This local Table hides the inherited Table property for the rest of the method, which is
        ' why the error below names "SupplierCategory" literally.
        Dim Table As New Hashtable
        Try
            ObjectType = Me.GetType
            ' Keys are copied into a separate Hashtable first because assigning PropertyTable(Key)
            ' while enumerating PropertyTable.Keys would invalidate the enumerator and throw
            ' InvalidOperationException.
            For Each Key In PropertyTable.Keys
                Table.Add(Key, PropertyTable(Key))
            Next
            For Each Key In Table.Keys
                ' Me.GetType is the runtime derived type, so its public properties are found as
                ' well; the lookup is case-sensitive, so "Category Name" finds CategoryName but
                ' "category name" does not.
                Property_Renamed = ObjectType.GetProperty(Replace(Key, " ", ""))
                If Not Property_Renamed Is Nothing Then
                    ' The value is read through the property getter, so this throws
                    ' NoCurrentSupplierCategoryException while IsAffected is True.
                    PropertyTable(Key) = Property_Renamed.GetValue(Me, Nothing)
                Else
                    ' An unknown key ends the loop; entries already filled stay filled, and
                    ' because Hashtable order is unspecified, which entries those are cannot be
                    ' predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type SupplierCategory", Replace(Key, " ", ""), "SupplierCategory")
                End If
            Next

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


#End Region
End Class
