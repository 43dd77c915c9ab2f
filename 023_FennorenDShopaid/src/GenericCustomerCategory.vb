<Serializable()> Public MustInherit Class GenericCustomerCategory
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing value for CategoryCode. It stays 0 until a reader row or the setter fills it.
    ''' </summary>
    Private m_CategoryCode As Integer
    Public Property CategoryCode() As Integer
        Get
            ' Once IsAffected is True, the getter throws rather than return the value it still
            ' holds, so callers must read before that flag is set.
            If Not Me.IsAffected Then Return m_CategoryCode Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. The check runs before anything changes, so a refused assignment leaves
                ' the field, DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_CategoryCode") Then Throw _
                               New ExpressionFoundException("CategoryCode")
                ' For example, setting CategoryCode = 7 stores 7 here, marks "CategoryCode" dirty
                ' and places 7 under "@param_CategoryCode". Every setter in this class follows the
                ' same three steps.
                m_CategoryCode = Value
                DirtyFields("CategoryCode") = "CategoryCode"
                AssignmentParams("@param_CategoryCode") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_CategoryName As String
    Public Property CategoryName() As String
        Get
            If Not Me.IsAffected Then Return m_CategoryName Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CategoryName") Then Throw _
                               New ExpressionFoundException("CategoryName")
                m_CategoryName = Value
                DirtyFields("CategoryName") = "CategoryName"
                AssignmentParams("@param_CategoryName") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_Abbrevation As String
    Public Property Abbrevation() As String
        Get
            If Not Me.IsAffected Then Return m_Abbrevation Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbrevation") Then Throw _
                               New ExpressionFoundException("Abbrevation")
                m_Abbrevation = Value
                DirtyFields("Abbrevation") = "Abbrevation"
                AssignmentParams("@param_Abbrevation") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsActive Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then Throw _
                               New ExpressionFoundException("IsActive")
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then Return m_CreationDate Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then Throw _
                               New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_CreatedbyUser As String
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then Return m_CreatedbyUser Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw _
                               New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then Return m_ModifiedDate Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw _
                               New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then Return m_ModifiedbyUser Else Throw New NoCurrentCustomerCategoryException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw _
                               New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' SetFieldValuesToFieldMembers quotes Table in its missing-column message.
        Me.Table = "CustomerCategory"
    End Sub
    Protected Sub New(ByVal Condition As String, _
    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this name is set.
        Me.Table = "CustomerCategory"
    End Sub
    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name, so the caller must
    ''' already have moved Reader onto a row. Because the m_ fields are written directly and the
    ''' setters are bypassed, loading neither marks columns dirty nor checks IsAffected or
    ''' ExpressionParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As _
                   IDataReader)
        Try
            ' A DBNull column is skipped, so its field keeps its earlier value, for example 0 for
            ' a fresh object. CInt rounds a half to the nearest even integer, so 12.5 becomes 12
            ' and 13.5 becomes 14.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then _
           m_CategoryCode = _
           CInt((Reader.GetValue(Reader.GetOrdinal("CategoryCode"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryName")) Then _
           m_CategoryName = _
           CStr((Reader.GetValue(Reader.GetOrdinal("CategoryName"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) Then _
           m_Abbrevation = _
           CStr((Reader.GetValue(Reader.GetOrdinal("Abbrevation"))))
            ' CBool turns a numeric column into False for 0 and into True for any other value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then _
           m_IsActive = _
           CBool((Reader.GetValue(Reader.GetOrdinal("IsActive"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then _
           m_CreationDate = _
           CDate((Reader.GetValue(Reader.GetOrdinal("CreationDate"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then _
           m_CreatedbyUser = _
           CStr((Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then _
           m_ModifiedDate = _
           CDate((Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then _
           m_ModifiedbyUser = _
           CStr((Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))))
        Catch E As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed before the error is rewrapped, and the exception's message is
            ' placed where the field name goes.
            Reader.Close()
            Throw New ApplicationException("The Field " & E.Message & " does " &
      "not exist in table " & Me.Table)
        Catch E As Exception
            ' Any other failure, such as a value that cannot be cast, also closes the reader
            ' before it propagates, so a failed load always leaves the reader closed.
            Reader.Close()
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key of PropertyTable as a dirty column and stores its value. It does not check
    ''' that the key names a property, and it does not consult ExpressionParams or IsAffected. It
    ''' also leaves the m_ fields untouched, so the getters keep returning the earlier loaded
    ''' values. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim ThisProperty As String
        Try
            For Each ThisProperty In PropertyTable.Keys
                ' The dirty entry and the parameter name both drop the key's spaces. For example,
                ' "Category Name" gives DirtyFields("CategoryName") and "@param_CategoryName".
                Me.DirtyFields(Replace(ThisProperty.ToString(), " ", "")) = "" & Replace(ThisProperty.ToString(), " ", "") & ""
                Me.AssignmentParams("@param_" & Replace(ThisProperty.ToString(), " ", "")) = _
                PropertyTable(ThisProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the value for every key of PropertyTable by reading the matching property of the
    ''' runtime type, so properties declared by a derived class are found as well. The caller's
    ''' table is updated in place.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim ThisProperty As String
        ' The entries are copied into a separate table first because writing PropertyTable(key)
        ' while enumerating PropertyTable.Keys would make the enumerator throw
        ' InvalidOperationException.
        Dim Properties As New Hashtable
        Dim ThisPropertyInfo As System.Reflection.PropertyInfo
        Dim ThisType As Type
        Try
            ThisType = Me.GetType
            For Each ThisProperty In PropertyTable.Keys
                Properties.Add(ThisProperty, PropertyTable(ThisProperty))
            Next
            For Each ThisProperty In Properties.Keys
                ' The lookup ignores spaces but is case-sensitive: "Category Name" finds
                ' CategoryName, but "categoryname" finds nothing.
                ThisPropertyInfo = ThisType.GetProperty _
                  (Replace(ThisProperty, " ", ""))
                If Not ThisPropertyInfo Is Nothing Then
                    ' The value is read through the getter, so when IsAffected is True this
                    ' surfaces NoCurrentCustomerCategoryException wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(ThisProperty) = ThisPropertyInfo.GetValue(Me, _
                      Nothing)
                Else
                    ' The exception carries the spaceless property name and the type name
                    ' "CustomerCategory", even when the runtime type is a subclass.
                    Throw New PropertyNotFoundException("Property Not Found : " & _
                                                    Replace(ThisProperty, " ", "") & _
                                                    " in type CustomerCategory", _
                                                       Replace(ThisProperty, " ", ""), _
                                                       "CustomerCategory")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
