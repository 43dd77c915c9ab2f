' Maps one row of the DrugManufacturers table onto private typed fields and adds name-driven bulk
' access on top of the per-column properties. Each getter throws
' NoCurrentDrugManufacturerException while IsAffected is True. Each setter also refuses a column
' with a queued expression, then writes the field, marks DirtyFields and stores the value under
' "@param_" plus the column name in AssignmentParams. SetFieldValuesToFieldMembers fills the
' fields from a data reader. SetProperties and GetProperties move values by column name, the
' latter by calling the public properties through System.Reflection, which is what the import
' serves.
Imports System.Reflection

''' <summary>
''' Its fields are Private, so subclasses reach them only through the properties. Apart from the
''' reader-based loader, every write goes through the IsAffected and expression checks.
''' </summary>
<Serializable()> Public MustInherit Class GenericDrugManufacturer
    Inherits Fennoren.GenericWrapper

    ''  Fields   
    Private m_ManufacturerCode As Integer
    Private m_ManufacturerName As String
    ''' <summary>
    ''' A null column leaves CreationDate and ModifiedDate at DateTime.MinValue on a fresh object,
    ''' because the loader skips DBNull values.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Defaults to False until a row is loaded or the property is set, so an unloaded object reads
    ''' as inactive.
    ''' </summary>
    Private m_isActive As Boolean

    ''  Properties            

    Public Property ManufacturerCode() As Integer
        Get
            If IsAffected = False Then
                Return Me.m_ManufacturerCode
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' Example: with "@param_ManufacturerCode" already in ExpressionParams,
                ' ManufacturerCode = 5 throws ExpressionFoundException("ManufacturerCode") and
                ' m_ManufacturerCode keeps its previous value.
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    Me.m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("@param_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ManufacturerName() As String
        Get
            If IsAffected = False Then
                Return Me.m_ManufacturerName
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ManufacturerName") Then
                    Throw New ExpressionFoundException("ManufacturerName")
                Else
                    ' The name is stored and queued as given, including Nothing or an empty
                    ' string; the setter does no trimming or length check.
                    Me.m_ManufacturerName = Value
                    DirtyFields("ManufacturerName") = "ManufacturerName"
                    AssignmentParams("@param_ManufacturerName") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property CreationDate() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' No rule ties CreationDate to ModifiedDate. Either accepts any DateTime, and
                    ' neither is filled automatically by this class.
                    Me.m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    Me.m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    Me.m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperty in GetProperties matches names case-sensitively, so a key must read "isActive"
    ''' with the lowercase i to reach this property.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    Me.m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentDrugManufacturerException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set after MyBase.New returns, so anything the base constructor does happens before
    ''' DrugManufacturers is named as the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "DrugManufacturers"
    End Sub

    ''' <summary>
    ''' Condition, Connection, Transaction and the lock flag pass to the base constructor unchanged,
    ''' followed by the same Table assignment.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DrugManufacturers"
    End Sub

    ''' <summary>
    ''' Copies each non-DBNull column into its field and leaves fields for null columns untouched. A
    ''' missing column surfaces as ApplicationException and any other failure is rethrown, with the
    ''' reader closed in both cases.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                Me.m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerName")) Then
                Me.m_ManufacturerName = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' CType to Boolean converts the column value, so a numeric column maps 0 to False
                ' and any non-zero value to True.
                Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch Ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            Reader.Close()
            Throw (Ex)
        End Try
    End Sub

#Region "Method Wrappers"

    ''' <summary>
    ''' Queues values by name without touching the backing fields, so the getters keep returning
    ''' the loaded values after this call. Like the setters, it throws while IsAffected is set or
    ''' when a column already has an expression. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String
            ' Because this check comes before the loop, an empty table still throws while
            ' IsAffected is True.
            If IsAffected Then Throw New NoCurrentDrugManufacturerException
            ' Hashtable keys come back in no defined order, and an exception partway through
            ' leaves every key handled before it already queued.
            For Each key In PropertyTable.Keys
                ' Spaces are removed only for the parameter name and the exception, while
                ' DirtyFields uses the key exactly as given. Example: key "Manufacturer Name"
                ' records DirtyFields("Manufacturer Name") and queues the value under
                ' "@param_ManufacturerName".
                If ExpressionParams.ContainsKey("@param_" & Replace(key.ToString, " ", "")) Then Throw New ExpressionFoundException(Replace(key.ToString, " ", ""))
                DirtyFields(key) = "" & key & ""
                ' The value is queued as the object found in the table, with no conversion to the
                ' matching property's type.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next
        Catch Ex As Exception
            Throw (Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caller's table supplies property names as keys and receives values in place; no key is
    ''' added or removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String, tmpPropertyTable As Hashtable = New Hashtable, pinfo As PropertyInfo
        Dim MySelf As Type
        Try
            MySelf = Me.GetType
            ' Keys are copied into tmpPropertyTable first. Assigning PropertyTable(key) while
            ' enumerating PropertyTable.Keys would make the enumerator throw
            ' InvalidOperationException.
            For Each key In PropertyTable.Keys
                tmpPropertyTable.Add(key, PropertyTable(key))
            Next
            For Each key In tmpPropertyTable.Keys
                ' GetProperty with only a name matches public properties case-sensitively after
                ' spaces are dropped. So "Manufacturer Name" finds ManufacturerName, but
                ' "manufacturer name" finds nothing.
                pinfo = MySelf.GetProperty(Replace(key, " ", ""))
                If Not pinfo Is Nothing Then
                    ' The value goes back under the original key, spaces included. A getter that
                    ' throws because IsAffected is True reaches the caller wrapped in
                    ' TargetInvocationException.
                    PropertyTable(key) = pinfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, but keys
                    ' processed before it already hold their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type DrugManufacturer", Replace(key, " ", ""), "DrugManufacturer")
                End If
            Next
        Catch Ex As Exception
            Throw (Ex)
        End Try
    End Sub

#End Region

End Class
