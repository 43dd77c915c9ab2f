''' <summary> 
''' The auto generated class for table "CustomerCategory" 
''' </summary> 
<Serializable()> _
    Public MustInherit Class GenericCustomerCategory
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing values for the eight columns. SetFieldValuesToFieldMembers fills them straight from
    ''' a reader row, the property setters overwrite them, and the getters return them.
    ''' </summary>
    Private m_CategoryCode As Integer
    Private m_CategoryName As String
    Private m_Abbrevation As String
    Private m_IsActive As Boolean
    ''' <summary>
    ''' The two Date members start at the default Date value and keep it whenever the matching
    ''' column in the row read is NULL.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedbyUser As String

    ''' <summary>
    ''' This function will set values to the properties of the CustomerCategory named in the Hashtable
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try

            Dim key As String
            ' Keys are accepted without checking that they name a column or property. Neither
            ' IsAffected nor ExpressionParams is consulted here, unlike the individual property
            ' setters.
            For Each key In PropertyTable.Keys
                ' The dirty-field entry keeps the key exactly as given, spaces included, while the
                ' parameter name drops them: key "Category Name" gives DirtyFields("Category
                ' Name") and AssignmentParams("@param_CategoryName").
                DirtyFields(key) = "" & key & ""
                ' Only the pending parameter is recorded; the matching m_ member is left as it
                ' was, so a getter called afterwards still returns the earlier value.
                AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            ' A failure part way through leaves the keys handled so far already recorded. For
            ' example, a key that is not a String fails the cast to the loop variable.
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' This function will populate the properties of the CustomerCategory  as specified in the Hashtable
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Try

            ' Keys are copied to a separate table first, because writing PropertyTable(key) while
            ' enumerating PropertyTable.Keys would invalidate that enumerator and throw.
            Dim MyHash As New Hashtable
            ' Me.GetType() gives the runtime type, so public properties declared on the concrete
            ' subclass are found as well as the column properties here.
            Dim MyType As System.Type = Me.GetType()
            Dim key As String

            For Each key In PropertyTable.Keys
                MyHash.Add(key, PropertyTable(key))
            Next

            For Each key In MyHash.Keys
                Dim MyProperty As System.Reflection.PropertyInfo
                ' Spaces are removed before the lookup, and GetProperty matches names
                ' case-sensitively: "Category Name" finds CategoryName, but "categoryname" finds
                ' nothing.
                MyProperty = MyType.GetProperty(Replace(key, " ", ""))

                If MyProperty IsNot Nothing Then
                    ' The value goes back under the original key, spaces kept. A getter throws
                    ' NoCurrentCustomerCategoryException when IsAffected is True, and that
                    ' exception leaves this loop.
                    PropertyTable(key) = MyProperty.GetValue(Me, Nothing)
                Else
                    ' When this is thrown, the keys handled before the unknown one have already
                    ' been overwritten, and the Hashtable's enumeration order decides which keys
                    ' those are.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type CustomerCategory", Replace(key, " ", ""), "CustomerCategory")
                End If
            Next

        Catch ex As Exception

            Throw ex

        End Try
    End Sub

    ' Properties representing the database columns for the table "CustomerCategory"

    ''' <summary>
    ''' Column Name: CategoryCode
    ''' </summary>
    Public Property CategoryCode() As Integer
        Get
            ' Each getter returns its member only while IsAffected is False; otherwise it throws
            ' instead of handing back the member's value.
            If IsAffected = False Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Each setter keeps this order: the IsAffected check first, then a refusal if an
            ' expression parameter is already registered for the column, and only then the three
            ' writes.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CategoryCode") Then
                    ' A column already given by an expression cannot also take a plain value, so
                    ' the setter throws before anything is changed.
                    Throw New ExpressionFoundException("CategoryCode")
                Else

                    ' The member, the dirty marker and the parameter are written together so the
                    ' getter and the pending assignment agree. Setting the property again simply
                    ' overwrites all three.
                    m_CategoryCode = Value
                    DirtyFields("CategoryCode") = "CategoryCode"
                    AssignmentParams("@param_CategoryCode") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: CategoryName
    ''' </summary>
    Public Property CategoryName() As String
        Get
            If IsAffected = False Then
                Return m_CategoryName
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CategoryName") Then
                    Throw New ExpressionFoundException("CategoryName")
                Else

                    ' Nothing is stored and recorded as given; no length or emptiness check is
                    ' made.
                    m_CategoryName = Value
                    DirtyFields("CategoryName") = "CategoryName"
                    AssignmentParams("@param_CategoryName") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Abbrevation
    ''' </summary>
    Public Property Abbrevation() As String
        Get
            If IsAffected = False Then
                Return m_Abbrevation
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The parameter key uses the column's own spelling, Abbrevation, so an expression
                ' must be registered under that exact name to be detected here.
                If ExpressionParams.ContainsKey("@param_Abbrevation") Then
                    Throw New ExpressionFoundException("Abbrevation")
                Else

                    m_Abbrevation = Value
                    DirtyFields("Abbrevation") = "Abbrevation"
                    AssignmentParams("@param_Abbrevation") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: IsActive
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else

                    ' False is recorded like any other value, so clearing the flag still marks
                    ' IsActive dirty.
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: CreationDate
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else

                    ' No range check is made, so the default Date value is accepted and passed on
                    ' as the parameter.
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: CreatedbyUser
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentCustomerCategoryException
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
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: ModifiedDate
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCustomerCategoryException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else

                    ' ModifiedDate is not touched when other properties change; it is only updated
                    ' when a caller sets it.
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value

                End If
            Else
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: ModifiedbyUser
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentCustomerCategoryException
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
                Throw New NoCurrentCustomerCategoryException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Initializes the base with the connection and the optional transaction, then sets Table once
    ''' the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CustomerCategory"
    End Sub

    ''' <summary>
    ''' Passes the selection condition and the lock request through to the base unchanged, then sets
    ''' the table name in the same way.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CustomerCategory"

    End Sub

    ''' <summary>
    ''' Copies the reader's current row directly into the members, bypassing the setters, so no
    ''' dirty fields or assignment parameters are recorded and IsAffected is not checked.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Each column name must exist in the reader's result, since GetOrdinal is called for
            ' every one. A NULL column leaves the member at its previous value rather than
            ' resetting it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then
                ' GetValue returns Object and the assignment converts it implicitly. A decimal 2.5
                ' becomes 2 and 3.5 becomes 4, because Visual Basic rounds to the nearest even
                ' integer.
                m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryName")) Then
                m_CategoryName = Reader.GetValue(Reader.GetOrdinal("CategoryName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) Then
                m_Abbrevation = Reader.GetValue(Reader.GetOrdinal("Abbrevation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' A numeric column converts here too: any non-zero value becomes True and zero
                ' becomes False.
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If

        Catch ex As Exception
            ' The exception is passed on with its original type, and members assigned before the
            ' failing column keep their new values.
            Throw ex
        End Try
    End Sub

End Class
