' Maps one row of the TempPODetail table onto typed fields and exposes each column as a property
' guarded by state inherited from GenericWrapper. Loading runs through
' SetFieldValuesToFieldMembers, which copies every non-NULL column of an IDataReader row into the
' matching m_ field. Changes run through the property setters, which store the new value and also
' record it in the inherited DirtyFields and AssignmentParams collections. A setter refuses a
' column that already has an entry in ExpressionParams, so one column never gets both a literal
' value and an expression. Every getter and setter throws NoCurrentTempPODetailException while
' IsAffected is True.
Imports Fennoren
Imports Fennoren.DShopaidExceptions

''' <summary>
''' Serialization covers these m_ fields as instance fields of this type; binary serialization of an
''' instance also needs GenericWrapper to be serializable, since every type in the hierarchy is
''' included.
''' </summary>
<Serializable()>
Public MustInherit Class GenericTempPODetail
    Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' One field per column, 28 in all, each read by its property and filled by
    ''' SetFieldValuesToFieldMembers. Until a row is loaded or a setter runs, numeric fields hold 0,
    ''' Date fields hold the default Date and String fields hold Nothing. A NULL column during
    ''' loading leaves the field at whatever it held before.
    ''' </summary>
    Private m_SeriesTransId, m_PONumber, m_ProductCode, m_BulkQty, m_Purchasetaxcode As Integer, m_Series, m_SupplierCode, m_TransNo As String, m_PODate As Date, m_AutoPoQty, m_OrderedQty, m_FreeQty, m_DiscAmt, m_DiscPer, m_LooseQty, m_bulkwithFraction, m_Rate, m_PurchaseUnit, m_Gross, m_Tax, m_Net As Double, m_Id, m_POId As Integer, m_MRP As Double, m_POTime As Date, m_AutoPoMode As Integer, m_ActualQty, m_ActualFreeQty As Double
#End Region

    Public Property SeriesTransId() As Integer
        Get
            ' The IsAffected test runs before anything else in both accessors, so while it is True
            ' even a value loaded earlier cannot be read.
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' This key must match the AssignmentParams key written below, letter for letter.
                ' If an expression is already registered for the column, the setter throws and
                ' leaves the field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    ' The new value is not compared with the old one, so assigning the current
                    ' value again still marks the column dirty.
                    m_SeriesTransId = Value
                    ' DirtyFields is written by key with the column name as both key and value. A
                    ' later assignment to the same property writes the same key again instead of
                    ' using a new one.
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    ' The value is stored under the parameter-style key "@param_SeriesTransId".
                    ' Only this write and the field write above carry the new value, so both must
                    ' stay in the same branch.
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                ' Throwing here, rather than ignoring the write, means a caller setting values on
                ' an affected object gets an exception, and no change is recorded.
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column: the setter stores a Nothing or empty value as given and does no length or
    ''' content check.
    ''' </summary>
    Public Property Series() As String
        Get
            If Not IsAffected Then
                ' Returns Nothing when no row has been loaded, when the loaded column was NULL and
                ' no value was set, or when Nothing was assigned.
                Return m_Series
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Series") Then
                    Throw New ExpressionFoundException("Series")
                Else
                    m_Series = Value
                    DirtyFields("Series") = "Series"
                    AssignmentParams("@param_Series") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, read with CStr, while ProductCode and Purchasetaxcode are Integers.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column; the loader converts it with CInt, so a non-integral stored value is rounded
    ''' rather than refused.
    ''' </summary>
    Public Property PONumber() As Integer
        Get
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    m_PONumber = Value
                    DirtyFields("PONumber") = "PONumber"
                    AssignmentParams("@param_PONumber") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date value type: if the column was NULL on a fresh instance, this returns the default Date
    ''' rather than Nothing, so a caller cannot tell a missing date from that default.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    m_PODate = Value
                    DirtyFields("PODate") = "PODate"
                    AssignmentParams("@param_PODate") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, loaded with CStr and stored exactly as read, with no trimming.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column; the setter records the value without checking that it refers to any existing
    ''' row.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double quantity, loaded with CDbl; nothing in this class ties it to OrderedQty or ActualQty.
    ''' </summary>
    Public Property AutoPoQty() As Double
        Get
            If Not IsAffected Then
                Return m_AutoPoQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoPoQty") Then
                    Throw New ExpressionFoundException("AutoPoQty")
                Else
                    m_AutoPoQty = Value
                    DirtyFields("AutoPoQty") = "AutoPoQty"
                    AssignmentParams("@param_AutoPoQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of FreeQty, ActualQty and AutoPoQty; setting it updates only its own
    ''' field and keys.
    ''' </summary>
    Public Property OrderedQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderedQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderedQty") Then
                    Throw New ExpressionFoundException("OrderedQty")
                Else
                    m_OrderedQty = Value
                    DirtyFields("OrderedQty") = "OrderedQty"
                    AssignmentParams("@param_OrderedQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, so fractional free quantities pass through unchanged in both loading and assignment.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmt and DiscPer are separate fields; setting one never recomputes the other, so a caller
    ''' changing one is responsible for the other.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Not IsAffected Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then
                    Throw New ExpressionFoundException("DiscAmt")
                Else
                    m_DiscAmt = Value
                    DirtyFields("DiscAmt") = "DiscAmt"
                    AssignmentParams("@param_DiscAmt") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no range check, so values below 0 or above 100 are accepted and recorded.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Not IsAffected Then
                Return m_DiscPer
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                Else
                    m_DiscPer = Value
                    DirtyFields("DiscPer") = "DiscPer"
                    AssignmentParams("@param_DiscPer") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the Double LooseQty and bulkwithFraction. The loader rounds a fractional
    ''' stored value with CInt: 7.5 becomes 8 and 6.5 becomes 6, because halves round to the even
    ''' integer.
    ''' </summary>
    Public Property BulkQty() As Integer
        Get
            If Not IsAffected Then
                Return m_BulkQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw New ExpressionFoundException("BulkQty")
                Else
                    m_BulkQty = Value
                    DirtyFields("BulkQty") = "BulkQty"
                    AssignmentParams("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, stored and recorded independently of BulkQty; nothing here converts between the two.
    ''' </summary>
    Public Property LooseQty() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    m_LooseQty = Value
                    DirtyFields("LooseQty") = "LooseQty"
                    AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    Public Property bulkwithFraction() As Double
        Get
            If Not IsAffected Then
                Return m_bulkwithFraction
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_bulkwithFraction") Then
                    Throw New ExpressionFoundException("bulkwithFraction")
                Else
                    m_bulkwithFraction = Value
                    DirtyFields("bulkwithFraction") = "bulkwithFraction"
                    AssignmentParams("@param_bulkwithFraction") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Rate does not change Gross, Tax or Net; all four are plain stored values.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, although it is read and written like the quantities, so fractional values are kept
    ''' as they are.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column, converted with CInt on load, so the same half-to-even rounding as BulkQty
    ''' applies.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                Else
                    m_Purchasetaxcode = Value
                    DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gross, Tax and Net are each stored as assigned; no property here recomputes Net when Gross
    ''' or Tax changes.
    ''' </summary>
    Public Property Gross() As Double
        Get
            If Not IsAffected Then
                Return m_Gross
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Gross") Then
                    Throw New ExpressionFoundException("Gross")
                Else
                    m_Gross = Value
                    DirtyFields("Gross") = "Gross"
                    AssignmentParams("@param_Gross") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    Public Property Tax() As Double
        Get
            If Not IsAffected Then
                Return m_Tax
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tax") Then
                    Throw New ExpressionFoundException("Tax")
                Else
                    m_Tax = Value
                    DirtyFields("Tax") = "Tax"
                    AssignmentParams("@param_Tax") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loaded with CDbl like Gross and Tax, so the three keep whatever the row held, consistent or
    ''' not.
    ''' </summary>
    Public Property Net() As Double
        Get
            If Not IsAffected Then
                Return m_Net
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Net") Then
                    Throw New ExpressionFoundException("Net")
                Else
                    m_Net = Value
                    DirtyFields("Net") = "Net"
                    AssignmentParams("@param_Net") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer link field, loaded with CInt and otherwise handled like any other column.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If Not IsAffected Then
                Return m_POId
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POId") Then
                    Throw New ExpressionFoundException("POId")
                Else
                    m_POId = Value
                    DirtyFields("POId") = "POId"
                    AssignmentParams("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, independent of Rate; neither property limits the other.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A second Date field next to PODate. Both are loaded with CDate and have the same
    ''' default-Date behaviour when NULL.
    ''' </summary>
    Public Property POTime() As Date
        Get
            If Not IsAffected Then
                Return m_POTime
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTime") Then
                    Throw New ExpressionFoundException("POTime")
                Else
                    m_POTime = Value
                    DirtyFields("POTime") = "POTime"
                    AssignmentParams("@param_POTime") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer; the code gives its values no meaning beyond storing and recording them.
    ''' </summary>
    Public Property AutoPoMode() As Integer
        Get
            If Not IsAffected Then
                Return m_AutoPoMode
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoPoMode") Then
                    Throw New ExpressionFoundException("AutoPoMode")
                Else
                    m_AutoPoMode = Value
                    DirtyFields("AutoPoMode") = "AutoPoMode"
                    AssignmentParams("@param_AutoPoMode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, stored separately from OrderedQty; nothing here copies or compares them.
    ''' </summary>
    Public Property ActualQty() As Double
        Get
            If Not IsAffected Then
                Return m_ActualQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualQty") Then
                    Throw New ExpressionFoundException("ActualQty")
                Else
                    m_ActualQty = Value
                    DirtyFields("ActualQty") = "ActualQty"
                    AssignmentParams("@param_ActualQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Final column in the pattern; like ActualQty, it is recorded only when assigned directly.
    ''' </summary>
    Public Property ActualFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_ActualFreeQty
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualFreeQty") Then
                    Throw New ExpressionFoundException("ActualFreeQty")
                Else
                    m_ActualFreeQty = Value
                    DirtyFields("ActualFreeQty") = "ActualFreeQty"
                    AssignmentParams("@param_ActualFreeQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hands connection and optional transaction to GenericWrapper and only then sets Table, so any
    ''' code in the base constructor runs before Table names this table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table also supplies the table name in the missing-column message of
        ' SetFieldValuesToFieldMembers.
        Table = "TempPODetail"
    End Sub

    ''' <summary>
    ''' Passes the condition text and IsLockRequired to GenericWrapper unchanged; when the caller
    ''' omits them, Transaction is Nothing and IsLockRequired is False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TempPODetail"
    End Sub


    ''' <summary>
    ''' Copies the reader's current row into the fields without advancing the reader, so the caller
    ''' must already have positioned it with Read. Columns are looked up by name, and any missing
    ''' one aborts the copy. Fields filled before the failure keep their new values, and fields
    ''' after it keep their old ones. The dirty and assignment collections are not touched, so
    ''' loading does not mark anything as changed.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the NULL test and once for the value.
            ' IDataRecord.GetOrdinal throws IndexOutOfRangeException for an unknown name, which
            ' the first Catch below handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' CInt rounds any fractional value, and it throws if the stored value is outside
                ' the Integer range; that exception reaches the general Catch.
                Me.m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            ' CStr on a non-NULL value; DBNull never reaches it because of the IsDBNull guard.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
                Me.m_Series = CStr(Reader.GetValue(Reader.GetOrdinal("Series")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                Me.m_PONumber = CInt(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                ' CDate accepts a DateTime column value directly; a string column would be parsed
                ' with the current culture's settings.
                Me.m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                Me.m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) Then
                ' CDbl widens integer or decimal column values to Double, so decimal values may
                ' lose precision.
                Me.m_AutoPoQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) Then
                Me.m_OrderedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderedQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                Me.m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                Me.m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                Me.m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
                ' Example: a stored BulkQty of 12.5 loads as 12 and 13.5 loads as 14, following
                ' CInt's half-to-even rounding.
                Me.m_BulkQty = CInt(Reader.GetValue(Reader.GetOrdinal("BulkQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                Me.m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) Then
                Me.m_bulkwithFraction = CDbl(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                Me.m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                Me.m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then
                Me.m_Purchasetaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Gross")) Then
                Me.m_Gross = CDbl(Reader.GetValue(Reader.GetOrdinal("Gross")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tax")) Then
                Me.m_Tax = CDbl(Reader.GetValue(Reader.GetOrdinal("Tax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Net")) Then
                Me.m_Net = CDbl(Reader.GetValue(Reader.GetOrdinal("Net")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' Id is loaded like any other column, and a NULL Id leaves m_Id at its previous
                ' value.
                Me.m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
                Me.m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                Me.m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
                Me.m_POTime = CDate(Reader.GetValue(Reader.GetOrdinal("POTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) Then
                Me.m_AutoPoMode = CInt(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) Then
                Me.m_ActualQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) Then
                ' Last column read; after this the method returns with the reader still open and
                ' positioned on the same row, for the caller to close.
                Me.m_ActualFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed only on failure; after a successful copy, closing it stays with
            ' the caller.
            Reader.Close()
            ' The exception's own message is placed where the field name goes, giving for example
            ' "The Field <message> does not exist in table TempPODetail". This Catch must come
            ' before the general one, or it would never be reached.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Every other failure, such as a conversion error from CInt or CDate, also closes the
            ' reader before it is thrown on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
