''' -----------------------------------------------------------------------------
''' Class:	GenericPendingPOHeader
''' -----------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericPendingPOHeader
    Inherits GenericWrapper

#Region " Private Members"
    ''' <summary>
    ''' Backing fields for the row's columns. They are filled directly by
    ''' SetFieldValuesToFieldMembers and by the property setters. Until a non-null column or a
    ''' setter assigns one, each keeps its type default: 0, False, Nothing, or the zero Date.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_Series As String
    Private m_SupplierCode As String
    Private m_PONumber As Integer
    ''' <summary>
    ''' A Date field cannot hold Nothing, so a null PODate column leaves it at 1/1/0001 midnight.
    ''' This field alone cannot tell a null column from a field that was never loaded.
    ''' </summary>
    Private m_PODate As Date
    Private m_TransNo As String
    Private m_TotalItems As Integer
    ''' <summary>
    ''' Quantities and totals are Double, so values loaded from the reader are stored as the nearest
    ''' binary floating-point number, not as exact decimals.
    ''' </summary>
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    Private m_Remarks As String
    Private m_UserName As String
    ''' <summary>
    ''' Boolean fields default to False, so a null IsAutoPo or TransactionValidity column reads back
    ''' as False.
    ''' </summary>
    Private m_IsAutoPo As Boolean
    Private m_TransactionValidity As Boolean
    Private m_CancelledDate As Date
    Private m_CancelledUser As String
    Private m_ApprovedBy As String
    Private m_POTime As Date
    Private m_PrintCount As Integer
    Private m_NoOfSplits As Integer
    Private m_DispatchDate As Date
    Private m_ChequeNo As String
    Private m_ModeofTransport As String
    Private m_PoMode As Integer
    Private m_ActualTotalQty As Double
    Private m_ParentPO As String
    Private m_ParentPODate As Date
    Private m_ActualNoofSplits As Integer
#End Region


#Region " Public Properties"

    ''' <summary>
    ''' Every property here follows the same pattern. The getter hands back the backing field only
    ''' while the inherited IsAffected is False, and throws NoCurrentPendingPOHeaderException
    ''' otherwise. In that state no value is returned, even one that was loaded earlier.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            ' The early Return means the Throw below is reached only when IsAffected is True. The
            ' same two-line shape repeats in every getter.
            If Not IsAffected Then Return m_SeriesTransId
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            ' The setter checks in order: IsAffected first, then the expression guard. Only when
            ' both pass does it change anything, so a rejected assignment leaves the field,
            ' DirtyFields and AssignmentParams exactly as they were.
            If Not IsAffected Then
                ' A field can carry either an expression or a plain value, not both. Once
                ' "@param_SeriesTransId" exists in ExpressionParams, assigning here throws
                ' ExpressionFoundException naming the field.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                ' The backing field is updated first, so the getter returns the new value
                ' immediately after the set.
                m_SeriesTransId = Value
                ' The entry is written through the indexer with the field name as its key. Setting
                ' the same property twice therefore targets one key rather than adding a second
                ' entry.
                DirtyFields("SeriesTransId") = "SeriesTransId"
                ' The parameter key is the field name prefixed with "@param_". Setting 5 and then
                ' 7 writes the same key twice, leaving 7 as the value held.
                AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Series is a reference type. Before any load or set, the getter returns Nothing.
    ''' </summary>
    Public Property Series() As String
        Get
            If Not IsAffected Then Return m_Series
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Series") Then Throw New ExpressionFoundException("Series")
                ' The string is stored as given, with no trimming or length check. The same value
                ' goes to both the field and AssignmentParams.
                m_Series = Value
                DirtyFields("Series") = "Series"
                AssignmentParams("@param_Series") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter performs no validation. Assigning Nothing to SupplierCode is stored and marked
    ''' dirty like any other value.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then Return m_SupplierCode
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PONumber is an Integer, while TransNo and ParentPO are Strings. Each is tracked under its
    ''' own dirty entry and parameter key.
    ''' </summary>
    Public Property PONumber() As Integer
        Get
            If Not IsAffected Then Return m_PONumber
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                m_PONumber = Value
                DirtyFields("PONumber") = "PONumber"
                AssignmentParams("@param_PONumber") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PODate and POTime are separate Date properties. Setting one neither changes nor marks the
    ''' other dirty.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Not IsAffected Then Return m_PODate
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                m_PODate = Value
                DirtyFields("PODate") = "PODate"
                AssignmentParams("@param_PODate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is set and tracked independently of PONumber; nothing here derives one from the
    ''' other.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then Return m_TransNo
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting TotalItems does not recompute any other total, and nothing in this class ties it to
    ''' the quantity or amount fields.
    ''' </summary>
    Public Property TotalItems() As Integer
        Get
            If Not IsAffected Then Return m_TotalItems
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalQty and ActualTotalQty are distinct fields with distinct parameter keys. Changing one
    ''' leaves the other and its dirty state untouched.
    ''' </summary>
    Public Property TotalQty() As Double
        Get
            If Not IsAffected Then Return m_TotalQty
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then Throw New ExpressionFoundException("TotalQty")
                m_TotalQty = Value
                DirtyFields("TotalQty") = "TotalQty"
                AssignmentParams("@param_TotalQty") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalGross, TotalVat and TotalNet are stored independently. No setter recomputes one from
    ''' the others, so nothing in this class keeps them consistent.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If Not IsAffected Then Return m_TotalGross
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then Throw New ExpressionFoundException("TotalGross")
                m_TotalGross = Value
                DirtyFields("TotalGross") = "TotalGross"
                AssignmentParams("@param_TotalGross") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the other Double setters, any value is accepted, including negatives and zero. The
    ''' value is recorded as given.
    ''' </summary>
    Public Property TotalVat() As Double
        Get
            If Not IsAffected Then Return m_TotalVat
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalVat") Then Throw New ExpressionFoundException("TotalVat")
                m_TotalVat = Value
                DirtyFields("TotalVat") = "TotalVat"
                AssignmentParams("@param_TotalVat") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting TotalNet marks only "TotalNet" dirty. Gross and VAT keep whatever dirty state they
    ''' already had.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then Return m_TotalNet
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then Throw New ExpressionFoundException("TotalNet")
                m_TotalNet = Value
                DirtyFields("TotalNet") = "TotalNet"
                AssignmentParams("@param_TotalNet") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Remarks is accepted as-is. An assignment of Nothing is stored and recorded rather than
    ''' ignored.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then Return m_Remarks
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName follows the same guard and tracking steps. A rejected set, whether from the
    ''' affected state or an expression conflict, leaves the old name in place.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then Return m_UserName
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsAutoPo defaults to False. Assigning False explicitly still marks it dirty, even though the
    ''' field value does not change.
    ''' </summary>
    Public Property IsAutoPo() As Boolean
        Get
            If Not IsAffected Then Return m_IsAutoPo
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsAutoPo") Then Throw New ExpressionFoundException("IsAutoPo")
                m_IsAutoPo = Value
                DirtyFields("IsAutoPo") = "IsAutoPo"
                AssignmentParams("@param_IsAutoPo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Every set marks the field dirty, whether or not the value differs from the current one.
    ''' Writing back the loaded TransactionValidity value still adds it to DirtyFields.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then Return m_TransactionValidity
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because CancelledDate is a Date, it cannot be set to Nothing as a null. The closest
    ''' available value is the zero Date, and it is recorded like any other date.
    ''' </summary>
    Public Property CancelledDate() As Date
        Get
            If Not IsAffected Then Return m_CancelledDate
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then Throw New ExpressionFoundException("CancelledDate")
                m_CancelledDate = Value
                DirtyFields("CancelledDate") = "CancelledDate"
                AssignmentParams("@param_CancelledDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancelledUser and CancelledDate are independent. Setting one does not set or mark the other.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then Return m_CancelledUser
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value
                DirtyFields("CancelledUser") = "CancelledUser"
                AssignmentParams("@param_CancelledUser") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ApprovedBy is a plain string with the standard guard. No approval state is checked before
    ''' assignment.
    ''' </summary>
    Public Property ApprovedBy() As String
        Get
            If Not IsAffected Then Return m_ApprovedBy
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ApprovedBy") Then Throw New ExpressionFoundException("ApprovedBy")
                m_ApprovedBy = Value
                DirtyFields("ApprovedBy") = "ApprovedBy"
                AssignmentParams("@param_ApprovedBy") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' POTime holds a full Date value separate from PODate; nothing here combines the two.
    ''' </summary>
    Public Property POTime() As Date
        Get
            If Not IsAffected Then Return m_POTime
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTime") Then Throw New ExpressionFoundException("POTime")
                m_POTime = Value
                DirtyFields("POTime") = "POTime"
                AssignmentParams("@param_POTime") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintCount is assigned, not incremented. Raising it takes a read followed by a set, and both
    ''' steps throw if IsAffected is True.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then Return m_PrintCount
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    Public Property NoOfSplits() As Integer
        Get
            If Not IsAffected Then Return m_NoOfSplits
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfSplits") Then Throw New ExpressionFoundException("NoOfSplits")
                m_NoOfSplits = Value
                DirtyFields("NoOfSplits") = "NoOfSplits"
                AssignmentParams("@param_NoOfSplits") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DispatchDate is stored and tracked independently of PODate. No ordering between the two
    ''' dates is checked.
    ''' </summary>
    Public Property DispatchDate() As Date
        Get
            If Not IsAffected Then Return m_DispatchDate
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then Throw New ExpressionFoundException("DispatchDate")
                m_DispatchDate = Value
                DirtyFields("DispatchDate") = "DispatchDate"
                AssignmentParams("@param_DispatchDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ChequeNo is a String, so any text, including digits with leading zeros, is stored unchanged.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Not IsAffected Then Return m_ChequeNo
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then Throw New ExpressionFoundException("ChequeNo")
                m_ChequeNo = Value
                DirtyFields("ChequeNo") = "ChequeNo"
                AssignmentParams("@param_ChequeNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The field name, dirty key, parameter key and column name all use the spelling
    ''' "ModeofTransport". Changing the spelling in one place but not the others would break the
    ''' match.
    ''' </summary>
    Public Property ModeofTransport() As String
        Get
            If Not IsAffected Then Return m_ModeofTransport
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeofTransport") Then Throw New ExpressionFoundException("ModeofTransport")
                m_ModeofTransport = Value
                DirtyFields("ModeofTransport") = "ModeofTransport"
                AssignmentParams("@param_ModeofTransport") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PoMode is a plain Integer. Any value is accepted, since the setter checks no range.
    ''' </summary>
    Public Property PoMode() As Integer
        Get
            If Not IsAffected Then Return m_PoMode
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoMode") Then Throw New ExpressionFoundException("PoMode")
                m_PoMode = Value
                DirtyFields("PoMode") = "PoMode"
                AssignmentParams("@param_PoMode") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ActualTotalQty is set and tracked separately from TotalQty; no relation between them is
    ''' enforced here.
    ''' </summary>
    Public Property ActualTotalQty() As Double
        Get
            If Not IsAffected Then Return m_ActualTotalQty
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualTotalQty") Then Throw New ExpressionFoundException("ActualTotalQty")
                m_ActualTotalQty = Value
                DirtyFields("ActualTotalQty") = "ActualTotalQty"
                AssignmentParams("@param_ActualTotalQty") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ParentPO is a String, so loading converts the column value to its text form.
    ''' </summary>
    Public Property ParentPO() As String
        Get
            If Not IsAffected Then Return m_ParentPO
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentPO") Then Throw New ExpressionFoundException("ParentPO")
                m_ParentPO = Value
                DirtyFields("ParentPO") = "ParentPO"
                AssignmentParams("@param_ParentPO") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ParentPODate is independent of ParentPO. Either can be set without the other.
    ''' </summary>
    Public Property ParentPODate() As Date
        Get
            If Not IsAffected Then Return m_ParentPODate
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentPODate") Then Throw New ExpressionFoundException("ParentPODate")
                m_ParentPODate = Value
                DirtyFields("ParentPODate") = "ParentPODate"
                AssignmentParams("@param_ParentPODate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ActualNoofSplits is the last property. Its spelling differs from NoOfSplits in case only,
    ''' and the keys are used exactly as written.
    ''' </summary>
    Public Property ActualNoofSplits() As Integer
        Get
            If Not IsAffected Then Return m_ActualNoofSplits
            Throw New NoCurrentPendingPOHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then Throw New ExpressionFoundException("ActualNoofSplits")
                m_ActualNoofSplits = Value
                DirtyFields("ActualNoofSplits") = "ActualNoofSplits"
                AssignmentParams("@param_ActualNoofSplits") = Value
            Else : Throw New NoCurrentPendingPOHeaderException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Protected, so only derived classes can construct this wrapper. This overload passes no
    ''' condition. VB requires MyBase.New to be the first statement, so Table is assigned only after
    ''' the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same table name after the base call. A derived class
        ' inherits it unless it assigns Table again.
        Table = "PendingPOHeader"
    End Sub

    ''' <summary>
    ''' Forwards Condition, the connection, the optional transaction and the lock flag unchanged to
    ''' the base constructor. Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, this runs after MyBase.New, so the base constructor
        ' executes before Table holds "PendingPOHeader".
        Table = "PendingPOHeader"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name. It writes the fields
    ''' directly, so it skips the IsAffected and expression checks and adds nothing to DirtyFields
    ''' or AssignmentParams. The reader must already be positioned on a row, and its result must
    ''' contain all 29 column names used below.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' If any line throws, fields assigned earlier keep their new values while later ones keep
        ' their previous values, so a failed load can leave a mix.
        Try
            ' Each line looks up the same ordinal twice. A null column skips the assignment, so
            ' the field keeps what it held before instead of being reset, which matters when one
            ' object is loaded more than once.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            ' GetValue returns Object, and the assignment converts it implicitly to Integer. For
            ' example, a decimal 2.5 becomes 2 and 3.5 becomes 4, since VB rounds halves to the
            ' even integer.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            ' A decimal column value such as 1234.56 becomes the nearest Double. The Double totals
            ' below convert the same way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = Reader.GetValue(Reader.GetOrdinal("TotalGross"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = Reader.GetValue(Reader.GetOrdinal("TotalVat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            ' A numeric column converts to Boolean as 0 to False and any non-zero value to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then m_IsAutoPo = Reader.GetValue(Reader.GetOrdinal("IsAutoPo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            ' If CancelledDate is null, the field keeps its prior value, which on a fresh object
            ' is the zero Date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = Reader.GetValue(Reader.GetOrdinal("CancelledDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = Reader.GetValue(Reader.GetOrdinal("CancelledUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then m_ApprovedBy = Reader.GetValue(Reader.GetOrdinal("ApprovedBy"))
            ' POTime is loaded from its own column. Nothing here combines it with PODate.
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then m_POTime = Reader.GetValue(Reader.GetOrdinal("POTime"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then m_NoOfSplits = Reader.GetValue(Reader.GetOrdinal("NoOfSplits"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = Reader.GetValue(Reader.GetOrdinal("DispatchDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = Reader.GetValue(Reader.GetOrdinal("ModeofTransport"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then m_PoMode = Reader.GetValue(Reader.GetOrdinal("PoMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then m_ActualTotalQty = Reader.GetValue(Reader.GetOrdinal("ActualTotalQty"))
            ' A numeric ParentPO column would be converted to its text form when stored in this
            ' String field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPO")) Then m_ParentPO = Reader.GetValue(Reader.GetOrdinal("ParentPO"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPODate")) Then m_ParentPODate = Reader.GetValue(Reader.GetOrdinal("ParentPODate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then m_ActualNoofSplits = Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits"))
        Catch Ex As Exception
            ' The exception is thrown on to the caller rather than swallowed, and any fields
            ' already assigned stay as they are.
            Throw Ex
        End Try
    End Sub
End Class
