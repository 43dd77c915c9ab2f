' Wraps one row of the "ProductStrength" table, keeping each column's value in a private field
' behind a property of the same name. Rows come in through SetFieldValuesToFieldMembers, which
' copies the non-null columns of a data reader into the fields. Writes go through the property
' setters or SetProperties, which record the column in DirtyFields and the value in
' AssignmentParams under an "@param_" key, both inherited from GenericWrapper. Every property
' getter and setter is blocked while IsAffected is True, and GetProperties reads properties by
' name through reflection, so it is blocked in that state too.
Imports Fennoren
<Serializable()> Public MustInherit Class GenericProductStrength
    Inherits GenericWrapper

#Region "ProductStrength Class declarations of Fields"
    ''' <summary>
    ''' The fields start at the type defaults (0, Nothing, DateTime.MinValue, False). A column that
    ''' is null in the reader leaves its field at the default or at the last value loaded or
    ''' assigned.
    ''' </summary>
    Private m_ProductStrengthCode As Integer
    Private m_ProductStrengthName As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As Integer
#End Region

#Region "ProductStrength Class Properties Implementations"

    Public Property ProductStrengthCode() As Integer
        Get
            ' The same IsAffected guard opens every getter and setter in this class. While it is
            ' True, reading or writing any property throws NoCurrentProductStrengthException.
            If Not Me.IsAffected Then
                Return m_ProductStrengthCode
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' If an expression is already registered for this parameter, the setter throws
                ' before it changes the field, DirtyFields or AssignmentParams. A column therefore
                ' never gets a plain value on top of an expression.
                If ExpressionParams.ContainsKey("@param_ProductStrengthCode") Then
                    Throw New ExpressionFoundException("ProductStrengthCode")
                End If
                m_ProductStrengthCode = Value
                ' DirtyFields is keyed by column name, so assigning the same property twice keeps
                ' one entry. AssignmentParams keeps the latest value: setting the name to "A" and
                ' then "B" leaves "@param_ProductStrengthName" = "B".
                DirtyFields("ProductStrengthCode") = "ProductStrengthCode"
                AssignmentParams("@param_ProductStrengthCode") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property ProductStrengthName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProductStrengthName
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductStrengthName") Then
                    Throw New ExpressionFoundException("ProductStrengthName")
                End If
                m_ProductStrengthName = Value
                DirtyFields("ProductStrengthName") = "ProductStrengthName"
                AssignmentParams("@param_ProductStrengthName") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                ' Booleans and dates go into AssignmentParams as they are, with the same
                ' last-write-wins rule as the text and integer columns.
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

    Public Property OldCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                ' OldCode follows the same guard, expression check and dirty tracking as
                ' ProductStrengthCode. The two integers are tracked independently.
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentProductStrengthException()
            End If
        End Set
    End Property

#End Region

    '''<Summary>
    ''' Default constructor
    '''</Summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing) 'Overload for ProductStrength
        ' Me.Table is set only after MyBase.New returns, so whatever the base constructor does
        ' runs before Table holds "ProductStrength".
        MyBase.New(Connection, Transaction)
        Me.Table = "ProductStrength"
    End Sub

    '''<Summary>
    ''' Default constructor
    '''</Summary>    
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go to the base constructor unchanged. This
        ' class adds only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProductStrength"
    End Sub

#Region "Default Functions"

    ''' <summary>
    ''' Overridable so that a derived class can read more columns. Each column is found by name with
    ''' GetOrdinal, so a result set without one of these columns throws. A non-null value that CInt,
    ''' CStr, CDate or CBool cannot convert also throws. DirtyFields and AssignmentParams are not
    ''' touched, so loaded values are not queued as assignments.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductStrengthCode")) Then
                m_ProductStrengthCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductStrengthCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductStrengthName")) Then
                m_ProductStrengthName = CStr(Reader.GetValue(Reader.GetOrdinal("ProductStrengthName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CInt(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                ' Concatenating empty strings around Key gives Key itself, so the DirtyFields
                ' value equals its key.
                DirtyFields(Key) = String.Concat("", Key, "")
                AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable.Item(Key)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' PropertyTable is both input and output. Its keys name the properties to read, and each value
    ''' is replaced with the property's current value. The keys are copied into PropertyMapTable
    ''' first because writing into PropertyTable while enumerating its own Keys would invalidate
    ''' that enumeration.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim PropertyMapTable As New Hashtable
            ' Me.GetType() resolves to the concrete derived class, so public properties added
            ' there can be read as well as the ones declared here.
            Dim CurrentType As Type = Me.GetType()
            Dim key As String
            For Each key In PropertyTable.Keys
                PropertyMapTable.Add(key, PropertyTable.Item(key))
            Next
            Dim aPropertyInfo As Reflection.PropertyInfo
            For Each key In PropertyMapTable.Keys
                ' Spaces are removed before the lookup, so "Product Strength Code" finds
                ' ProductStrengthCode, but the result is stored under the original key with
                ' spaces. GetProperty without binding flags matches the name case-sensitively.
                aPropertyInfo = CurrentType.GetProperty(Replace(key, " ", ""))
                ' The value comes through the getter, so this throws
                ' NoCurrentProductStrengthException while IsAffected is True. An unknown name
                ' throws PropertyNotFoundException part-way through. Because Hashtable key order
                ' is not fixed, which entries were already overwritten at that point varies.
                If Not aPropertyInfo Is Nothing Then
                    PropertyTable.Item(key) = aPropertyInfo.GetValue(Me, Nothing)
                Else
                    'Property Not Found
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type ProductStrength", Replace(key, " ", ""), "ProductStrength")
                End If
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

#End Region


End Class
