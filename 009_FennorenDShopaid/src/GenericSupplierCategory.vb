<Serializable()> _
Public MustInherit Class GenericSupplierCategory
    Inherits GenericWrapper

#Region "Instance Properties For SupplierCategory"

    ''' <summary>
    ''' Backing value for CategoryCode; it stays 0 until a reader row with a non-null CategoryCode
    ''' or the setter assigns it.
    ''' </summary>
    Private m_CategoryCode As Integer
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column CategoryCode
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    Public Property CategoryCode() As Integer
        Get
            ' The getter returns the field only while IsAffected is False; otherwise control falls
            ' through to the throw, so no value is returned once IsAffected is True.
            If Not IsAffected Then
                Return m_CategoryCode
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As Integer)
            If Not IsAffected Then
                ' If ExpressionParams already holds "@param_CategoryCode", the setter throws
                ' ExpressionFoundException and leaves the field, DirtyFields and AssignmentParams
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_CategoryCode") Then
                    Throw New ExpressionFoundException("CategoryCode")
                Else
                    m_CategoryCode = newvalue
                    ' Indexer assignment adds or overwrites, so setting the property twice leaves
                    ' one DirtyFields entry and only the last value in AssignmentParams; for
                    ' example, 5 then 7 leaves "@param_CategoryCode" = 7.
                    DirtyFields.Item("CategoryCode") = "CategoryCode"
                    AssignmentParams.Item("@param_CategoryCode") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing value for CategoryName; it is Nothing until it is loaded or assigned, and a database
    ''' NULL leaves it unchanged.
    ''' </summary>
    Private m_CategoryName As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column CategoryName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property CategoryName() As String
        Get
            If Not IsAffected Then
                Return m_CategoryName
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CategoryName") Then
                    Throw New ExpressionFoundException("CategoryName")
                Else
                    ' No null check is made, so Nothing is accepted and recorded in
                    ' AssignmentParams as Nothing.
                    m_CategoryName = newvalue
                    DirtyFields.Item("CategoryName") = "CategoryName"
                    AssignmentParams.Item("@param_CategoryName") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Private m_Abbrevation As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column Abbrevation
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Abbrevation() As String
        Get
            If Not IsAffected Then
                Return m_Abbrevation
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbrevation") Then
                    Throw New ExpressionFoundException("Abbrevation")
                Else
                    m_Abbrevation = newvalue
                    DirtyFields.Item("Abbrevation") = "Abbrevation"
                    AssignmentParams.Item("@param_Abbrevation") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing value for IsActive; it is False by default, so an unloaded row or a NULL column
    ''' reads as False.
    ''' </summary>
    Private m_IsActive As Boolean
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column IsActive
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = newvalue
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams.Item("@param_IsActive") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date cannot be Nothing, so when no row or only a NULL CreationDate has been loaded, the
    ''' getter returns the Date type's default.
    ''' </summary>
    Private m_CreationDate As Date
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column CreationDate
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = newvalue
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException
            End If
        End Set
    End Property

    Private m_CreatedbyUser As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column CreatedbyUser
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = newvalue
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException

            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column ModifiedDate
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = newvalue
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException

            End If
        End Set
    End Property

    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column ModifiedbyUser
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            End If
            Throw New NoCurrentSupplierCategoryException
        End Get
        Set(ByVal newvalue As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = newvalue
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierCategoryException

            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Connection and the optional Transaction go straight to GenericWrapper. Table is assigned
    ''' only after MyBase.New returns, so the base constructor runs before Table holds
    ''' "SupplierCategory".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "SupplierCategory"

    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired through unchanged; as in the other constructor, Table is
    ''' set after the base constructor completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierCategory"

    End Sub

    '//  Generic Methods For SupplierCategory Object

    ''' <param name="Reader">Reader</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Copies each column of the reader's current row into its backing field, bypassing the
        ' setters, so neither IsAffected nor ExpressionParams is checked and nothing is added to
        ' DirtyFields or AssignmentParams. A NULL column is skipped and keeps the field's previous
        ' value. The reader must already be positioned on a row, and GetOrdinal throws if a named
        ' column is absent.
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode"))) Then
                m_CategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("CategoryCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CategoryName"))) Then
                m_CategoryName = CType(Reader.GetValue(Reader.GetOrdinal("CategoryName")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation"))) Then
                m_Abbrevation = CType(Reader.GetValue(Reader.GetOrdinal("Abbrevation")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then
                ' CType converts the boxed value at run time, so if the provider returns a number
                ' rather than a Boolean, any nonzero value becomes True.
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
        Catch ex As Exception
            ' Rethrows the same exception object with no added handling, and its stack trace then
            ' starts at this statement.
            Throw ex
        End Try

    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try
            Dim PropertyName As String

            For Each PropertyName In PropertyTable.Keys
                ' The empty strings around PropertyName leave it as it is, so the stored value
                ' equals the key.
                DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                AssignmentParams.Item(("@param_" & Replace(PropertyName.ToString(), " ", ""))) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property named by its
    ''' key, spaces removed; for example, key "Category Name" receives CategoryName's value. The
    ''' same table carries the names in and the values out.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim typ As Type
        Dim PropInfo As Reflection.PropertyInfo

        ' The keys are copied into FakeTable first, because assigning PropertyTable.Item inside a
        ' loop over PropertyTable.Keys would invalidate that enumerator and throw
        ' InvalidOperationException.
        Dim FakeTable As New Hashtable()
        Try
            Dim PropertyName As String
            ' Me.GetType() gives the runtime derived type, so properties declared in a subclass
            ' are found as well as the ones declared here.
            typ = Me.GetType()
            For Each PropertyName In PropertyTable.Keys
                FakeTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next
            For Each PropertyName In FakeTable.Keys
                ' GetProperty matches public properties with exact case, so "categorycode" is not
                ' found and reaches the throw below.
                PropInfo = typ.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' GetValue runs the property getter, so while IsAffected is True, the getter's
                    ' exception arrives wrapped in a TargetInvocationException. Keys handled
                    ' before a failure keep their new values.
                    PropertyTable.Item(PropertyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with a PropertyNotFoundException that carries
                    ' the spaceless name and the type name.
                    Throw New PropertyNotFoundException(("Property Not Found : " & Replace(PropertyName, " ", "")) & " in type SupplierCategory", Replace(PropertyName, " ", ""), "SupplierCategory")
                End If
            Next PropertyName
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
