' Maps one row of the ProductRateGroup table onto typed properties: a code, a description, a rate
' type, ten percentage rates, audit dates and users, and an active flag. It builds on the
' GenericWrapper base class. Values come in from an IDataReader through
' SetFieldValuesToFieldMembers, or from callers through the property setters and SetProperties.
' Those setters record the changed column in DirtyFields and stage its value in AssignmentParams
' under an "@param_" name. Every getter and setter first checks the inherited IsAffected flag and
' throws NoCurrentProductRateGroupException while it is True. GetProperties reads values back by
' name through reflection, so the same getter checks apply to it.
Imports System.Data
Imports System.Reflection
Imports Fennoren
<Serializable()> _
Public MustInherit Class GenericProductRateGroup
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields hold the last value loaded from a reader or assigned through a property
    ''' setter; SetProperties never writes them. A column read as NULL leaves its field untouched,
    ''' so a new object keeps the type default: 0, Nothing, False or DateTime.MinValue.
    ''' </summary>
    Private m_RateGroupCode As Integer
    Private m_Description As String
    Private m_RateType As Integer
    ''' <summary>
    ''' Each rate is stored as a Double exactly as given. Neither the setters nor the reader apply a
    ''' range check or rounding, so negative values or values above 100 pass through unchanged.
    ''' </summary>
    Private m_Rate1Percent As Double
    Private m_Rate2Percent As Double
    Private m_Rate3Percent As Double
    Private m_Rate4Percent As Double
    Private m_Rate5Percent As Double
    Private m_Rate6Percent As Double
    Private m_Rate7Percent As Double
    Private m_Rate8Percent As Double
    Private m_Rate9Percent As Double
    Private m_Rate10Percent As Double
    ''' <summary>
    ''' DateTime is a value type, so a NULL CreationDate or ModifiedDate column leaves
    ''' DateTime.MinValue, or an earlier loaded value, in place rather than Nothing.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    Private m_Isactive As Boolean

    ''' <summary>
    ''' Every property below repeats this pattern. The getter returns the backing field. The setter
    ''' updates the field and stages the value for a later write through DirtyFields and
    ''' AssignmentParams. Both directions refuse to work while IsAffected is True.
    ''' </summary>
    Public Property RateGroupCode() As Integer
        Get
            ' IsAffected comes from GenericWrapper. While it is True, the getter throws
            ' NoCurrentProductRateGroupException instead of returning the field, whatever value
            ' the field still holds.
            If Not Me.IsAffected Then
                Return Me.m_RateGroupCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Integer)
           If  Not Me.IsAffected Then 
                ' A column that already has an entry in ExpressionParams under
                ' "@param_RateGroupCode" cannot also take a plain value. The setter throws
                ' ExpressionFoundException with the column name and leaves the field, DirtyFields
                ' and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_RateGroupCode") Then
                    Throw New Fennoren.ExpressionFoundException("RateGroupCode")
                Else
                     Me.m_RateGroupCode = Value
                     ' DirtyFields maps the column name to itself, so setting the same property
                     ' twice keeps a single entry, while the second value replaces the first in
                     ' AssignmentParams.
                     Me.DirtyFields("RateGroupCode") = "RateGroupCode"
                     ' The parameter name is "@param_" plus the column name. SetProperties builds
                     ' the same name from its keys, so both routes stage into the same
                     ' AssignmentParams slot and the later call wins.
                     AssignmentParams("@param_RateGroupCode") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing is accepted, stored and staged as Nothing; the setter does no length or content
    ''' check.
    ''' </summary>
    Public Property Description() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Description
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As String)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New Fennoren.ExpressionFoundException("Description")
                Else
                     Me.m_Description = Value
                     Me.DirtyFields("Description") = "Description"
                     AssignmentParams("@param_Description") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is stored and staged; nothing here checks it against a set of allowed rate
    ''' types.
    ''' </summary>
    Public Property RateType() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_RateType
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Integer)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_RateType") Then
                    Throw New Fennoren.ExpressionFoundException("RateType")
                Else
                     Me.m_RateType = Value
                     Me.DirtyFields("RateType") = "RateType"
                     AssignmentParams("@param_RateType") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate1Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate1Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate1Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate1Percent")
                Else
                     Me.m_Rate1Percent = Value
                     Me.DirtyFields("Rate1Percent") = "Rate1Percent"
                     AssignmentParams("@param_Rate1Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate2Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate2Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate2Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate2Percent")
                Else
                     Me.m_Rate2Percent = Value
                     Me.DirtyFields("Rate2Percent") = "Rate2Percent"
                     AssignmentParams("@param_Rate2Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate3Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate3Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate3Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate3Percent")
                Else
                     Me.m_Rate3Percent = Value
                     Me.DirtyFields("Rate3Percent") = "Rate3Percent"
                     AssignmentParams("@param_Rate3Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate4Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate4Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate4Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate4Percent")
                Else
                     Me.m_Rate4Percent = Value
                     Me.DirtyFields("Rate4Percent") = "Rate4Percent"
                     AssignmentParams("@param_Rate4Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate5Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate5Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate5Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate5Percent")
                Else
                     Me.m_Rate5Percent = Value
                     Me.DirtyFields("Rate5Percent") = "Rate5Percent"
                     AssignmentParams("@param_Rate5Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate6Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate6Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate6Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate6Percent")
                Else
                     Me.m_Rate6Percent = Value
                     Me.DirtyFields("Rate6Percent") = "Rate6Percent"
                     AssignmentParams("@param_Rate6Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate7Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate7Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate7Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate7Percent")
                Else
                     Me.m_Rate7Percent = Value
                     Me.DirtyFields("Rate7Percent") = "Rate7Percent"
                     AssignmentParams("@param_Rate7Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate8Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate8Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate8Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate8Percent")
                Else
                     Me.m_Rate8Percent = Value
                     Me.DirtyFields("Rate8Percent") = "Rate8Percent"
                     AssignmentParams("@param_Rate8Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate9Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate9Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate9Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate9Percent")
                Else
                     Me.m_Rate9Percent = Value
                     Me.DirtyFields("Rate9Percent") = "Rate9Percent"
                     AssignmentParams("@param_Rate9Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property Rate10Percent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate10Percent
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Double)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rate10Percent") Then
                    Throw New Fennoren.ExpressionFoundException("Rate10Percent")
                Else
                     Me.m_Rate10Percent = Value
                     Me.DirtyFields("Rate10Percent") = "Rate10Percent"
                     AssignmentParams("@param_Rate10Percent") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class fills in CreationDate automatically; it is loaded from the reader or
    ''' staged only when a caller assigns it.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As DateTime)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                     Me.m_CreationDate = Value
                     Me.DirtyFields("CreationDate") = "CreationDate"
                     AssignmentParams("@param_CreationDate") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning ModifiedDate does not touch ModifiedByUser or any other field. Each audit value is
    ''' staged only for the property actually set.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As DateTime)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                     Me.m_ModifiedDate = Value
                     Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                     AssignmentParams("@param_ModifiedDate") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored and staged as given, including Nothing. The setter does not look up or validate the
    ''' user string.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As String)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedByUser")
                Else
                     Me.m_CreatedByUser = Value
                     Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                     AssignmentParams("@param_CreatedByUser") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As String)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedByUser")
                Else
                     Me.m_ModifiedByUser = Value
                     Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                     AssignmentParams("@param_ModifiedByUser") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter throws while IsAffected is True, like the others. A caller testing Isactive on
    ''' such an object gets an exception rather than False.
    ''' </summary>
    Public Property Isactive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_Isactive
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Get
        Set(ByVal Value As Boolean)
           If  Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Isactive") Then
                    Throw New Fennoren.ExpressionFoundException("Isactive")
                Else
                     Me.m_Isactive = Value
                     Me.DirtyFields("Isactive") = "Isactive"
                     AssignmentParams("@param_Isactive") = Value

                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductRateGroupException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a wrapper on the given connection and optional transaction. Table is assigned only
    ''' after MyBase.New returns, so any code run by the base constructor sees Table as it stood
    ''' before this line.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' SetFieldValuesToFieldMembers puts Table into its missing-column message, so this
        ' assignment is what makes that message name ProductRateGroup.
        Table = "ProductRateGroup"
    End Sub

    ''' <summary>
    ''' Passes Condition, the connection, the optional transaction and IsLockRequired straight to
    ''' the base constructor; this class adds only the Table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired as Boolean = false)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductRateGroup"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the backing fields by column name, in declaration order.
    ''' The reader must already be positioned on a row. This method neither advances it nor closes
    ''' it on success. Fields are written directly, so DirtyFields and AssignmentParams are not
    ''' touched, and a loaded row is not staged as changed.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException when the column is absent from the result
            ' set, and the first Catch turns that into a clearer error. For example, if a query
            ' lacks Rate7Percent, the failure comes at that column after RateGroupCode through
            ' Rate6Percent have already been copied, so the object is left partly loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateGroupCode")) Then
                        ' CType converts the boxed column value. A value that cannot convert to
                        ' Int32 raises InvalidCastException, which falls through to the general
                        ' Catch.
                        m_RateGroupCode= CType(Reader.GetValue(Reader.GetOrdinal("RateGroupCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                        m_Description= CType(Reader.GetValue(Reader.GetOrdinal("Description")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateType")) Then
                        m_RateType= CType(Reader.GetValue(Reader.GetOrdinal("RateType")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1Percent")) Then
                        m_Rate1Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate1Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2Percent")) Then
                        m_Rate2Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate2Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate3Percent")) Then
                        m_Rate3Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate3Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate4Percent")) Then
                        m_Rate4Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate4Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate5Percent")) Then
                        m_Rate5Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate5Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate6Percent")) Then
                        m_Rate6Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate6Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate7Percent")) Then
                        m_Rate7Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate7Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate8Percent")) Then
                        m_Rate8Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate8Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate9Percent")) Then
                        m_Rate9Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate9Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate10Percent")) Then
                        m_Rate10Percent= CType(Reader.GetValue(Reader.GetOrdinal("Rate10Percent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                        m_CreationDate= CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                        m_ModifiedDate= CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                        m_CreatedByUser= CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                        m_ModifiedByUser= CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
                        m_Isactive= CType(Reader.GetValue(Reader.GetOrdinal("Isactive")), System.Boolean)
            End If

        Catch Ex As IndexOutOfRangeException
            ' Both Catch blocks close the reader before throwing. A caller that handles the
            ' exception cannot read further rows from that reader.
            Reader.Close()
            ' The provider's GetOrdinal message is embedded as is, so the exact wording depends on
            ' the data provider; Table supplies the table name set in the constructor.
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Stages several columns at once from a Hashtable of column name to value. Unlike the property
    ''' setters, it checks neither IsAffected nor ExpressionParams and does not update the m_
    ''' fields. After this call the getters still return the values they held before.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            ' An empty Hashtable stages nothing. A Nothing argument fails on PropertyTable.Keys,
            ' and that exception is thrown again by the Catch below.
            For Each Key In PropertyTable.Keys
                ' The DirtyFields key is the key with its spaces removed. Keys are not checked
                ' against the table's columns.
                DirtyFields(Replace(Key.ToString(), " ", "")) = String.Concat("",Replace(Key.ToString(), " ", ""),"")
                ' Spaces are removed from the parameter name too. For example, the key "Rate 1
                ' Percent" marks DirtyFields("Rate1Percent") and stages "@param_Rate1Percent". A
                ' later key that maps to the same parameter replaces the earlier value.
                AssignmentParams("" & "@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
             Next
        Catch Ex As Exception
            Throw Ex
         End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place: each key names a property, and its value is replaced
    ''' by that property's current value. Keys are matched with spaces removed, but each result
    ''' stays under the original key. For example, "Rate 1 Percent" receives the value of
    ''' Rate1Percent under the spaced key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
            Dim Key As String
            Dim Prop As PropertyInfo
            Dim ObjType As Type
            Dim tempHt As New Hashtable
             Try
                ObjType = Me.GetType()
                For Each Key In PropertyTable.Keys
                    ' The keys are copied to tempHt first. Assigning to PropertyTable while
                    ' enumerating its own Keys would invalidate that enumerator and throw
                    ' InvalidOperationException. Only tempHt is enumerated, so the writes below
                    ' are allowed.
                    tempHt.Add(Key, PropertyTable(Key))
                Next
            For Each Key In tempHt.Keys
                ' Me.GetType() returns the runtime subclass, so properties declared by a derived
                ' class can be requested too. The lookup is by exact, case-sensitive name, so a
                ' key of "IsActive" does not find Isactive.
                Prop = ObjType.GetProperty(Replace(Key, " ", ""))
                If Not Prop Is Nothing Then
                    ' GetValue runs the property getter. While IsAffected is True this fails on
                    ' the first key reached, with NoCurrentProductRateGroupException wrapped by
                    ' reflection in a TargetInvocationException.
                    PropertyTable(Key) = Prop.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop with PropertyNotFoundException. Entries
                    ' processed before it have already been overwritten, and Hashtable key order
                    ' is not defined, so which entries changed before the failure cannot be
                    ' predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type ProductRateGroup", Replace(Key, " ", ""), "ProductRateGroup")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
End Class
