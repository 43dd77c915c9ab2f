''' <summary>
''' Holds one ProductGroup row in private fields and reports edits to GenericWrapper through
''' DirtyFields and AssignmentParams. The row has a code, a name, creation and modification dates
''' and users, an isActive flag and OldCode. Loading happens in SetFieldValuesToFieldMembers from
''' the reader's current row. Changes come either from the typed property setters or, without their
''' checks, from SetProperties given a Hashtable of names and values. GetProperties reads current
''' values back into a caller's Hashtable by reflection. While IsAffected is set, every typed getter
''' and setter throws NoCurrentProductGroupException, and a column already present in
''' ExpressionParams cannot be given a direct value.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductGroup
    Inherits GenericWrapper

    Private m_ProductGroupCode As Integer
    Public Property ProductGroupCode As Integer
        Get
            ' Once IsAffected is true, the object refuses reads with
            ' NoCurrentProductGroupException rather than returning the stored code.
            If Not MyBase.IsAffected Then
                Return m_ProductGroupCode
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                ' A column can carry either an expression or a plain value, not both. The test
                ' comes before the write, so a throw here leaves the field and both dictionaries
                ' untouched.
                If MyBase.ExpressionParams.ContainsKey("@param_ProductGroupCode") = True Then
                    Throw New ExpressionFoundException("ProductGroupCode")
                End If
                m_ProductGroupCode = Value
                ' The name is both key and value, so repeated sets keep a single dirty entry, and
                ' the matching parameter simply takes the last value.
                MyBase.DirtyFields("ProductGroupCode") = "ProductGroupCode"
                MyBase.AssignmentParams("@param_ProductGroupCode") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    Private m_ProductGroupName As String
    Public Property ProductGroupName As String
        Get
            If Not MyBase.IsAffected Then
                Return m_ProductGroupName
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductGroupName") = True Then
                    Throw New ExpressionFoundException("ProductGroupName")
                End If
                ' Nothing is accepted and stored here, and it is queued as a Nothing parameter;
                ' how that reaches the database is decided by GenericWrapper.
                m_ProductGroupName = Value
                MyBase.DirtyFields("ProductGroupName") = "ProductGroupName"
                MyBase.AssignmentParams("@param_ProductGroupName") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date is a value type, so on a new object this reads Date.MinValue until a row or a setter
    ''' supplies a date.
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreationDate") = True Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                MyBase.DirtyFields("CreationDate") = "CreationDate"
                MyBase.AssignmentParams("@param_CreationDate") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    Private m_ModifiedDate As Date
    Public Property ModifiedDate As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                MyBase.DirtyFields("ModifiedDate") = "ModifiedDate"
                MyBase.AssignmentParams("@param_ModifiedDate") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser As String
        Get
            If Not MyBase.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                MyBase.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                MyBase.AssignmentParams("@param_CreatedbyUser") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser As String
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                MyBase.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                MyBase.AssignmentParams("@param_ModifiedbyUser") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays False on a new object, and also after loading a row whose isActive is DBNull.
    ''' </summary>
    Private m_isActive As Boolean
    Public Property isActive As Boolean
        Get
            If Not MyBase.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_isActive") = True Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                MyBase.DirtyFields("isActive") = "isActive"
                MyBase.AssignmentParams("@param_isActive") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property
    Private m_OldCode As Integer
    Public Property OldCode As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_OldCode") = True Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                MyBase.DirtyFields("OldCode") = "OldCode"
                MyBase.AssignmentParams("@param_OldCode") = CObj(Value)
            Else
                Throw New NoCurrentProductGroupException
            End If
        End Set
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Table becomes "ProductGroup" only after GenericWrapper's constructor has finished, so
    ''' whatever that constructor does runs before the table name is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ProductGroup"
    End Sub
    ''' <summary>
    ''' The base constructor receives Condition and IsLockRequired as given.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ProductGroup"
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Copies each named column of the reader's current row into its backing field. It bypasses the
    ''' setters, so nothing becomes dirty or queued and IsAffected is not consulted. The reader must
    ''' already be positioned on a row. A missing column name makes GetOrdinal throw, and a failed
    ''' conversion makes CType throw after earlier fields have already been replaced.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' DBNull columns are skipped rather than converted, so a reused object can keep a
            ' value from an earlier row: a code of 12 survives a row whose ProductGroupCode is
            ' null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductGroupCode")) Then
                m_ProductGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductGroupCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductGroupName")) Then
                m_ProductGroupName = CType(Reader.GetValue(Reader.GetOrdinal("ProductGroupName")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' A numeric column converts too: 0 yields False and any other number True.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), Integer)
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Marks every key as dirty and queues its value as a parameter, skipping the IsAffected and
    ''' ExpressionParams checks of the typed setters. The backing fields are not touched, so
    ''' ProductGroupName still returns the old name after SetProperties queues a new one.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' Each key must be a String. Another key type throws InvalidCastException midway, and
            ' the entries already written remain.
            For Each PropertyName In PropertyTable.Keys
                Me.DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                ' The parameter name drops spaces while DirtyFields keeps them: key "Product Group
                ' Name" gives "@param_ProductGroupName" here but "Product Group Name" in
                ' DirtyFields.
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Replaces each value in the caller's table with the current value of the property named by
    ''' its key, with spaces removed. Incoming values are ignored.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim OtherPropertyTable As New Hashtable
        Dim PropertyInfo As System.Reflection.PropertyInfo
        Dim ProductGroupType As Type
        Try
            ProductGroupType = Me.GetType()
            For Each PropertyName In PropertyTable.Keys
                ' Copying the keys first lets the loop below write into PropertyTable, since
                ' changing a Hashtable while enumerating its Keys makes the enumerator throw.
                OtherPropertyTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In OtherPropertyTable.Keys
                ' The lookup runs on the runtime type and is case-sensitive, so derived-class
                ' properties match and a key that differs only in case does not.
                PropertyInfo = ProductGroupType.GetProperty(Replace(PropertyName, " ", ""))
                If PropertyInfo IsNot Nothing Then
                    ' Reading through the getter means IsAffected still applies here and throws
                    ' NoCurrentProductGroupException.
                    PropertyTable.Item(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name aborts the loop. Keys handled before it already hold
                    ' current values, and the others keep what the caller passed.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type ProductGroup", Replace(PropertyName, " ", ""), "ProductGroup")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
