' Defines two abstract row wrappers on top of GenericWrapper, one for the ProductLocationLink
' table and one for ProductRateGroup, each keeping one private field per column. A derived class
' loads the fields from an IDataReader through SetFieldValuesToFieldMembers, which writes the
' fields directly and so records no change. Every property setter instead records a pending change
' in collections inherited from the base class: the column name goes into DirtyFields and the
' value goes into AssignmentParams under "@param_" plus the column name. A setter refuses any
' column that already has an entry in ExpressionParams. All getters and setters throw the class's
' NoCurrent exception while the base IsAffected flag is true. The rate-group class also moves
' values in and out in bulk through a Hashtable keyed by property name.
Imports Fennoren
Imports Fennoren.ObjectToString

'---------------------------------------------------------------------------------------------------------------------------------------------------------------
' BEGIN USER CODE
'---------------------------------------------------------------------------------------------------------------------------------------------------------------


'---------------------------------------------------------------------------------------------------------------------------------------------------------------
' END USER CODE
'---------------------------------------------------------------------------------------------------------------------------------------------------------------


<Serializable()> Public MustInherit Class GenericProductLocationLink : Inherits GenericWrapper

    'generic attributes
    Private m_ProductCode As Integer
    ''' <summary>
    ''' Each backing field holds one column of the row and has no null state, so a NULL read from
    ''' the database leaves the field at whatever it held before, which is 0 or False on a fresh
    ''' object.
    ''' </summary>
    Private m_LocationId As Integer
    Private m_RackCode As Integer
    Private m_IsActive As Boolean
    Private m_Id As Integer

    'generic properties
    Public Property ProductCode() As Integer
        Get
            ' Reads are refused while IsAffected is true, so the caller gets
            ' NoCurrentProductLocationLinkException instead of a field value; every getter and
            ' setter in this class applies the same test.
            If (Not IsAffected) Then
                Return m_ProductCode
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                ' A column whose parameter key already sits in ExpressionParams is bound to an
                ' expression, so assigning a literal as well is rejected with
                ' ExpressionFoundException naming the property. The check runs before anything is
                ' written, so a rejected set leaves the field, DirtyFields and AssignmentParams as
                ' they were.
                If (ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                ' The column name is used as both key and value, so setting ProductCode twice
                ' writes the same DirtyFields key again rather than a second name.
                DirtyFields.Item("ProductCode") = "ProductCode"
                ' The key is "@param_" joined to the column name, the same spelling the
                ' ExpressionParams check looks for, so ProductCode = 42 stores 42 under
                ' "@param_ProductCode", and a later set stores its value under that same key.
                AssignmentParams.Item("@param_" + "ProductCode") = Value
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Set
    End Property
    Public Property LocationId() As Integer
        Get
            If (Not IsAffected) Then
                Return m_LocationId
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                ' Same expression guard as ProductCode, keyed on "@param_LocationId"; the field is
                ' only written once the guard has passed.
                If (ExpressionParams.ContainsKey("@param_LocationId")) Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                m_LocationId = Value
                DirtyFields.Item("LocationId") = "LocationId"
                AssignmentParams.Item("@param_" + "LocationId") = Value
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Set
    End Property
    Public Property RackCode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_RackCode
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                ' RackCode follows the identical guard, field write, dirty mark and parameter
                ' order as the other columns.
                If (ExpressionParams.ContainsKey("@param_RackCode")) Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                DirtyFields.Item("RackCode") = "RackCode"
                AssignmentParams.Item("@param_" + "RackCode") = Value
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_IsActive
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Get
        Set(ByVal Value As Boolean)

            If (Not IsAffected) Then
                ' The Boolean value is stored in AssignmentParams boxed as Boolean, under
                ' "@param_IsActive" with a capital A.
                If (ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                DirtyFields.Item("IsActive") = "IsActive"
                AssignmentParams.Item("@param_" + "IsActive") = Value
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Set
    End Property
    Public Property Id() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Id
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                ' Id gets no special treatment here: assigning it marks it dirty and queues
                ' "@param_Id" exactly like any other column.
                If (ExpressionParams.ContainsKey("@param_Id")) Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                DirtyFields.Item("Id") = "Id"
                AssignmentParams.Item("@param_" + "Id") = Value
            Else
                Throw New NoCurrentProductLocationLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hands the connection and optional transaction to GenericWrapper and then sets Table; because
    ''' MyBase.New must come first, Table holds "ProductLocationLink" only after the base
    ''' constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductLocationLink"
    End Sub

    ''' <summary>
    ''' Forwards Condition, connection, transaction and IsLockRequired unchanged to the base
    ''' constructor and names the table afterwards, so anything the base constructor does runs
    ''' before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductLocationLink"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields by column name, bypassing the setters, so
    ''' loaded values are neither checked against ExpressionParams nor marked dirty. Each column is
    ''' located with GetOrdinal, which fails when the result set lacks that name, so the query must
    ''' return all five columns. A NULL column skips its assignment.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' CType on the boxed value converts rather than merely unboxing, so a 64-bit column
            ' holding 7 becomes 7, while a value beyond the Integer range raises
            ' OverflowException.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LocationId"))) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RackCode"))) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then
                ' The Boolean conversion accepts a bit column directly, and a numeric value such
                ' as 1 also converts, giving True.
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
        Catch ex As Exception
            ' Any lookup or conversion failure reaches the caller; columns read before the failing
            ' one keep their new values and the later ones are not assigned.
            Throw ex
        End Try
    End Sub

End Class

''' <summary>
''' Wraps one ProductRateGroup row (a code, description, rate type, ten percentage rates, creation
''' and modification dates and users, and an active flag) with the same guarded getters and
''' dirty-tracking setters as the link class, plus Hashtable-based bulk access.
''' </summary>
<Serializable()> Public MustInherit Class GenericProductRateGroup : Inherits GenericWrapper

    'generic attributes
    Private m_RateGroupCode As Integer
    ''' <summary>
    ''' String fields start as Nothing and stay Nothing when the loaded column is NULL, so callers
    ''' of Description, CreatedByUser or ModifiedByUser should allow for that.
    ''' </summary>
    Private m_Description As String
    Private m_RateType As Integer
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
    ''' Date fields start at Date's default value and keep it when the loaded column is NULL.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    Private m_Isactive As Boolean

    'generic properties
    Public Property RateGroupCode() As Integer
        Get
            ' As in the link class, any access while IsAffected is true throws, here
            ' NoCurrentProductRateGroupException.
            If (Not IsAffected) Then
                Return m_RateGroupCode
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                ' The expression guard runs first, so a column bound to an expression in
                ' ExpressionParams can never also receive a literal through this setter.
                If (ExpressionParams.ContainsKey("@param_RateGroupCode")) Then
                    Throw New ExpressionFoundException("RateGroupCode")
                End If
                m_RateGroupCode = Value
                DirtyFields.Item("RateGroupCode") = "RateGroupCode"
                AssignmentParams.Item("@param_" + "RateGroupCode") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            If (Not IsAffected) Then
                Return m_Description
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As String)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Description")) Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                DirtyFields.Item("Description") = "Description"
                AssignmentParams.Item("@param_" + "Description") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property RateType() As Integer
        Get
            If (Not IsAffected) Then
                Return m_RateType
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Integer)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RateType")) Then
                    Throw New ExpressionFoundException("RateType")
                End If
                m_RateType = Value
                DirtyFields.Item("RateType") = "RateType"
                AssignmentParams.Item("@param_" + "RateType") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate1Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate1Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate1Percent")) Then
                    Throw New ExpressionFoundException("Rate1Percent")
                End If
                m_Rate1Percent = Value
                DirtyFields.Item("Rate1Percent") = "Rate1Percent"
                AssignmentParams.Item("@param_" + "Rate1Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate2Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate2Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate2Percent")) Then
                    Throw New ExpressionFoundException("Rate2Percent")
                End If
                m_Rate2Percent = Value
                DirtyFields.Item("Rate2Percent") = "Rate2Percent"
                AssignmentParams.Item("@param_" + "Rate2Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate3Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate3Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate3Percent")) Then
                    Throw New ExpressionFoundException("Rate3Percent")
                End If
                m_Rate3Percent = Value
                DirtyFields.Item("Rate3Percent") = "Rate3Percent"
                AssignmentParams.Item("@param_" + "Rate3Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate4Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate4Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate4Percent")) Then
                    Throw New ExpressionFoundException("Rate4Percent")
                End If
                m_Rate4Percent = Value
                DirtyFields.Item("Rate4Percent") = "Rate4Percent"
                AssignmentParams.Item("@param_" + "Rate4Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate5Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate5Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate5Percent")) Then
                    Throw New ExpressionFoundException("Rate5Percent")
                End If
                m_Rate5Percent = Value
                DirtyFields.Item("Rate5Percent") = "Rate5Percent"
                AssignmentParams.Item("@param_" + "Rate5Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate6Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate6Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate6Percent")) Then
                    Throw New ExpressionFoundException("Rate6Percent")
                End If
                m_Rate6Percent = Value
                DirtyFields.Item("Rate6Percent") = "Rate6Percent"
                AssignmentParams.Item("@param_" + "Rate6Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate7Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate7Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate7Percent")) Then
                    Throw New ExpressionFoundException("Rate7Percent")
                End If
                m_Rate7Percent = Value
                DirtyFields.Item("Rate7Percent") = "Rate7Percent"
                AssignmentParams.Item("@param_" + "Rate7Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate8Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate8Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate8Percent")) Then
                    Throw New ExpressionFoundException("Rate8Percent")
                End If
                m_Rate8Percent = Value
                DirtyFields.Item("Rate8Percent") = "Rate8Percent"
                AssignmentParams.Item("@param_" + "Rate8Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate9Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate9Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate9Percent")) Then
                    Throw New ExpressionFoundException("Rate9Percent")
                End If
                m_Rate9Percent = Value
                DirtyFields.Item("Rate9Percent") = "Rate9Percent"
                AssignmentParams.Item("@param_" + "Rate9Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Rate10Percent() As Double
        Get
            If (Not IsAffected) Then
                Return m_Rate10Percent
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Double)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate10Percent")) Then
                    Throw New ExpressionFoundException("Rate10Percent")
                End If
                m_Rate10Percent = Value
                DirtyFields.Item("Rate10Percent") = "Rate10Percent"
                AssignmentParams.Item("@param_" + "Rate10Percent") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Neither audit date is stamped automatically here; CreationDate and ModifiedDate change only
    ''' when a caller assigns them or a row is loaded.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Date)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_" + "CreationDate") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Date)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_" + "ModifiedDate") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If (Not IsAffected) Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As String)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreatedByUser")) Then
                    Throw New ExpressionFoundException("CreatedByUser")
                End If
                m_CreatedByUser = Value
                DirtyFields.Item("CreatedByUser") = "CreatedByUser"
                AssignmentParams.Item("@param_" + "CreatedByUser") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If (Not IsAffected) Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As String)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedByUser")) Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                End If
                m_ModifiedByUser = Value
                DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
                AssignmentParams.Item("@param_" + "ModifiedByUser") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property
    Public Property Isactive() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_Isactive
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Get
        Set(ByVal Value As Boolean)

            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Isactive")) Then
                    Throw New ExpressionFoundException("Isactive")
                End If
                m_Isactive = Value
                DirtyFields.Item("Isactive") = "Isactive"
                AssignmentParams.Item("@param_" + "Isactive") = Value
            Else
                Throw New NoCurrentProductRateGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the link class: the base constructor runs with the connection and
    ''' transaction, then Table is set to "ProductRateGroup".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductRateGroup"
    End Sub

    ''' <summary>
    ''' Forwards the condition and lock flag to GenericWrapper and names the table only after the
    ''' base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductRateGroup"
    End Sub

    ''' <summary>
    ''' Fills all eighteen fields from the current reader row by column name, without dirty
    ''' tracking; every column must be present in the result set, and a NULL one leaves its field
    ''' unchanged.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RateGroupCode"))) Then
                m_RateGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("RateGroupCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Description"))) Then
                ' A text column arrives as a boxed string and CType returns it as is.
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RateType"))) Then
                m_RateType = CType(Reader.GetValue(Reader.GetOrdinal("RateType")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate1Percent"))) Then
                ' CType to Double also widens other numeric column types, so a decimal column
                ' holding 2.5 yields 2.5 as a Double.
                m_Rate1Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate1Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate2Percent"))) Then
                m_Rate2Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate2Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate3Percent"))) Then
                m_Rate3Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate3Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate4Percent"))) Then
                m_Rate4Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate4Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate5Percent"))) Then
                m_Rate5Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate5Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate6Percent"))) Then
                m_Rate6Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate6Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate7Percent"))) Then
                m_Rate7Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate7Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate8Percent"))) Then
                m_Rate8Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate8Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate9Percent"))) Then
                m_Rate9Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate9Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate10Percent"))) Then
                m_Rate10Percent = CType(Reader.GetValue(Reader.GetOrdinal("Rate10Percent")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                ' CType to Date takes the boxed date value the provider returns for the column.
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then
                m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Isactive"))) Then
                m_Isactive = CType(Reader.GetValue(Reader.GetOrdinal("Isactive")), Boolean)
            End If
        Catch ex As Exception
            ' A failure partway through leaves the earlier fields already overwritten and the rest
            ' as they were, and the exception goes on to the caller.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues a batch of column values from a Hashtable keyed by column name, marking each key
    ''' dirty and storing its value as a parameter. It skips the IsAffected and ExpressionParams
    ''' checks the setters make and does not write the backing fields, so getters go on returning
    ''' the values held before the call. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            Dim strKey As String
            For Each strKey In PropertyTable.Keys
                ' DirtyFields keeps the key exactly as given, spaces included, while the parameter
                ' name drops spaces: key "Rate 1 Percent" with value 5 gives DirtyFields "Rate 1
                ' Percent" and "@param_Rate1Percent" holding 5.
                DirtyFields.Item(strKey) = "" + strKey + ""
                AssignmentParams.Item("@param_" + Replace(strKey.ToString(), " ", "")) = PropertyTable.Item(strKey)
            Next
        Catch exp As Exception
            ' Any failure, for example a non-string key failing the conversion to String, reaches
            ' the caller after the keys already handled have been queued.
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Fills in a caller-supplied Hashtable: each key names a property, spaces ignored, and its
    ''' entry is replaced with that property's current value. Reflection runs on the runtime type,
    ''' so properties declared on a derived class are found as well. Values come through the public
    ''' getters, so a getter's NoCurrentProductRateGroupException propagates out of this method.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim strKey As String
        Dim pr As System.Reflection.PropertyInfo
        Dim objType As System.Type
        Dim hshValue As System.Collections.Hashtable = New System.Collections.Hashtable()
        Try
            objType = Me.GetType()
            ' The keys are copied to a second table first because writing to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw.
            For Each strKey In PropertyTable.Keys
                hshValue.Add(strKey, PropertyTable.Item(strKey))
            Next
            For Each strKey In hshValue.Keys
                ' GetProperty matches the stripped name case-sensitively, so "Rate 2 Percent"
                ' finds Rate2Percent while "rate2percent" finds nothing and leads to the exception
                ' below.
                pr = objType.GetProperty(Replace(strKey, " ", ""))
                If (pr IsNot Nothing) Then
                    ' The value is read through the getter, so the table receives the boxed
                    ' property value, not a column value from the database.
                    PropertyTable.Item(strKey) = pr.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop with PropertyNotFoundException carrying the
                    ' stripped name and the type name "ProductRateGroup". Keys are visited in
                    ' Hashtable order, which is not defined, so which entries were already
                    ' replaced at that point cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strKey, " ", "") + " in type " + "ProductRateGroup", Replace(strKey, " ", ""), "ProductRateGroup")
                End If
            Next
        Catch exp As Exception
            ' Reflection or getter failures go to the caller the same way, with PropertyTable
            ' possibly partly updated.
            Throw exp
        End Try
    End Sub

End Class
