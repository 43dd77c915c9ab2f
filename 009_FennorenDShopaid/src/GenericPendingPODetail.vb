' Maps one row of the PendingPODetail table onto typed members for a concrete subclass of
' GenericWrapper. Row values come in through SetFieldValuesToFieldMembers, which copies reader
' columns straight into the backing fields. Callers then change values through the properties, and
' each setter records the column in DirtyFields and the value in AssignmentParams under an
' "@param_" key, so the changed columns and their values are gathered for the base class. Each
' getter and setter first checks IsAffected and throws NoCurrentPendingPODetailException when it
' is True. A setter also refuses any column that already has an entry in ExpressionParams.
Imports System.Data

''' <summary>
''' SerializableAttribute is not inherited, so each concrete subclass needs its own attribute before
''' an instance can be serialized; the backing fields below are the state that travels with it.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingPODetail
    Inherits GenericWrapper
#Region "Private Vars"
    ''' <summary>
    ''' Backing fields, one per column, each named after its column. Until a reader loads them they
    ''' hold the type defaults: 0 for numbers, Nothing for strings, and Date.MinValue for dates.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_Series As String
    Private m_SupplierCode As String
    Private m_PONumber As Integer
    Private m_PODate As Date
    Private m_TransNo As String
    Private m_ProductCode As Integer
    ''' <summary>
    ''' Quantities are Double so fractional amounts survive the round trip, unlike BulkQty and the
    ''' other Integer fields, which lose any fraction when loaded.
    ''' </summary>
    Private m_AutoPoQty As Double
    Private m_OrderedQty As Double
    Private m_FreeQty As Double
    Private m_DiscAmt As Double
    Private m_DiscPer As Double
    ''' <summary>
    ''' Integer, while LooseQty and bulkwithFraction are Double. A stored 12.5 read through CInt
    ''' becomes 12 because of banker's rounding, and 13.5 becomes 14.
    ''' </summary>
    Private m_BulkQty As Integer
    Private m_LooseQty As Double
    Private m_bulkwithFraction As Double
    Private m_Rate As Double
    Private m_PurchaseUnit As Double
    ''' <summary>
    ''' Integer even though Tax is Double, so a fractional Purchasetax column value is rounded when
    ''' loaded rather than kept.
    ''' </summary>
    Private m_Purchasetax As Integer
    Private m_Gross As Double
    Private m_Tax As Double
    Private m_Net As Double
    ''' <summary>
    ''' Loaded and settable like any other column; nothing here protects it from being changed or
    ''' keeps it unique.
    ''' </summary>
    Private m_Id As Integer
    ''' <summary>
    ''' Kept apart from PODate; the class does not combine or compare the two values.
    ''' </summary>
    Private m_POTime As Date
    Private m_MRP As Double
    Private m_POId As Integer
    Private m_AutoPoMode As Integer
    Private m_ActualQty As Double
    Private m_ActualFreeQty As Double
    Private m_PendingPoQty As Double
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Sets the pattern shared by each property: check IsAffected, then either return or store the
    ''' backing field and record the change in the two base-class collections.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            ' When IsAffected is True, reading throws instead of returning a stale value from the
            ' backing field.
            If Not Me.IsAffected Then
                Return Me.m_SeriesTransId
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The check runs before anything is assigned. If the column already has an
                ' expression parameter, the field, DirtyFields and AssignmentParams all stay as
                ' they were.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                Me.m_SeriesTransId = Value
                ' The key and the value are both the plain column name. Each set writes to the
                ' same key, so setting a column twice marks it once.
                Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                ' The "@param_" key must match the key tested in ExpressionParams on the line
                ' above; otherwise one column could hold both a plain value and an expression.
                Me.AssignmentParams("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given, including Nothing or an empty string; no length or content
    ''' check happens here.
    ''' </summary>
    Public Property Series() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Series
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The exception carries the bare column name "Series", not the "@param_" key, so
                ' callers can tell which property was refused.
                If Me.ExpressionParams.ContainsKey("@param_Series") Then Throw New ExpressionFoundException("Series")
                Me.m_Series = Value
                Me.DirtyFields("Series") = "Series"
                Me.AssignmentParams("@param_Series") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SupplierCode
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                Me.m_SupplierCode = Value
                Me.DirtyFields("SupplierCode") = "SupplierCode"
                Me.AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column: a caller cannot set a fractional PONumber, and the loader rounds one read
    ''' from the reader.
    ''' </summary>
    Public Property PONumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PONumber
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                Me.m_PONumber = Value
                Me.DirtyFields("PONumber") = "PONumber"
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so this property cannot represent a database NULL. After a NULL column
    ''' it reads as Date.MinValue, or whatever value was there before.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_PODate
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                Me.m_PODate = Value
                Me.DirtyFields("PODate") = "PODate"
                Me.AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, like Series. Assigning Nothing records a Nothing value in AssignmentParams
    ''' rather than skipping the column.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransNo
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                Me.m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"
                Me.AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer key column stored as given; the class does not check that the product exists.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ProductCode
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                Me.m_ProductCode = Value
                Me.DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of OrderedQty and PendingPoQty; none of these quantities is derived
    ''' from another.
    ''' </summary>
    Public Property AutoPoQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_AutoPoQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoPoQty") Then Throw New ExpressionFoundException("AutoPoQty")
                Me.m_AutoPoQty = Value
                Me.DirtyFields("AutoPoQty") = "AutoPoQty"
                Me.AssignmentParams("@param_AutoPoQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property OrderedQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_OrderedQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderedQty") Then Throw New ExpressionFoundException("OrderedQty")
                Me.m_OrderedQty = Value
                Me.DirtyFields("OrderedQty") = "OrderedQty"
                Me.AssignmentParams("@param_OrderedQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is not added to OrderedQty anywhere in this class; each is tracked as its own
    ''' column.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_FreeQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
                Me.m_FreeQty = Value
                Me.DirtyFields("FreeQty") = "FreeQty"
                Me.AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmt and DiscPer are independent. Changing one does not recompute the other, so the
    ''' caller must keep them consistent.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DiscAmt
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
                Me.m_DiscAmt = Value
                Me.DirtyFields("DiscAmt") = "DiscAmt"
                Me.AssignmentParams("@param_DiscAmt") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property DiscPer() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DiscPer
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
                Me.m_DiscPer = Value
                Me.DirtyFields("DiscPer") = "DiscPer"
                Me.AssignmentParams("@param_DiscPer") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Integer parameter means a caller under Option Strict Off can pass a Double that is
    ''' rounded on conversion before this setter runs.
    ''' </summary>
    Public Property BulkQty() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BulkQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BulkQty") Then Throw New ExpressionFoundException("BulkQty")
                Me.m_BulkQty = Value
                Me.DirtyFields("BulkQty") = "BulkQty"
                Me.AssignmentParams("@param_BulkQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property LooseQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_LooseQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LooseQty") Then Throw New ExpressionFoundException("LooseQty")
                Me.m_LooseQty = Value
                Me.DirtyFields("LooseQty") = "LooseQty"
                Me.AssignmentParams("@param_LooseQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property bulkwithFraction() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_bulkwithFraction
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_bulkwithFraction") Then Throw New ExpressionFoundException("bulkwithFraction")
                Me.m_bulkwithFraction = Value
                Me.DirtyFields("bulkwithFraction") = "bulkwithFraction"
                Me.AssignmentParams("@param_bulkwithFraction") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate is not multiplied into Gross here; setting Rate leaves Gross, Tax and Net unchanged.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Rate
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
                Me.m_Rate = Value
                Me.DirtyFields("Rate") = "Rate"
                Me.AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property PurchaseUnit() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PurchaseUnit
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
                Me.m_PurchaseUnit = Value
                Me.DirtyFields("PurchaseUnit") = "PurchaseUnit"
                Me.AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property Purchasetax() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Purchasetax
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Purchasetax") Then Throw New ExpressionFoundException("Purchasetax")
                Me.m_Purchasetax = Value
                Me.DirtyFields("Purchasetax") = "Purchasetax"
                Me.AssignmentParams("@param_Purchasetax") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gross, Tax and Net are plain stored values. Changing Gross does not update Net, so all three
    ''' must be set when any of them changes.
    ''' </summary>
    Public Property Gross() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Gross
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Gross") Then Throw New ExpressionFoundException("Gross")
                Me.m_Gross = Value
                Me.DirtyFields("Gross") = "Gross"
                Me.AssignmentParams("@param_Gross") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property Tax() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Tax
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Tax") Then Throw New ExpressionFoundException("Tax")
                Me.m_Tax = Value
                Me.DirtyFields("Tax") = "Tax"
                Me.AssignmentParams("@param_Tax") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The class does not check Net against Gross and Tax; mismatched values are stored as given.
    ''' </summary>
    Public Property Net() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Net
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Net") Then Throw New ExpressionFoundException("Net")
                Me.m_Net = Value
                Me.DirtyFields("Net") = "Net"
                Me.AssignmentParams("@param_Net") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Id marks it dirty like any other column, so it is included with the other
    ''' assignments.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Id
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                Me.m_Id = Value
                Me.DirtyFields("Id") = "Id"
                Me.AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property POTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_POTime
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POTime") Then Throw New ExpressionFoundException("POTime")
                Me.m_POTime = Value
                Me.DirtyFields("POTime") = "POTime"
                Me.AssignmentParams("@param_POTime") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column stored as given, with no check against Rate.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MRP
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                Me.m_MRP = Value
                Me.DirtyFields("MRP") = "MRP"
                Me.AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer link value stored as given; nothing here checks it against PONumber.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_POId
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POId") Then Throw New ExpressionFoundException("POId")
                Me.m_POId = Value
                Me.DirtyFields("POId") = "POId"
                Me.AssignmentParams("@param_POId") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer mode value; the class gives no meaning to particular numbers and accepts any
    ''' Integer.
    ''' </summary>
    Public Property AutoPoMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_AutoPoMode
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoPoMode") Then Throw New ExpressionFoundException("AutoPoMode")
                Me.m_AutoPoMode = Value
                Me.DirtyFields("AutoPoMode") = "AutoPoMode"
                Me.AssignmentParams("@param_AutoPoMode") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ActualQty and ActualFreeQty sit beside OrderedQty and FreeQty but are not derived from them.
    ''' </summary>
    Public Property ActualQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_ActualQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActualQty") Then Throw New ExpressionFoundException("ActualQty")
                Me.m_ActualQty = Value
                Me.DirtyFields("ActualQty") = "ActualQty"
                Me.AssignmentParams("@param_ActualQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property ActualFreeQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_ActualFreeQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActualFreeQty") Then Throw New ExpressionFoundException("ActualFreeQty")
                Me.m_ActualFreeQty = Value
                Me.DirtyFields("ActualFreeQty") = "ActualFreeQty"
                Me.AssignmentParams("@param_ActualFreeQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PendingPoQty is stored, not computed from OrderedQty minus ActualQty, so it changes only
    ''' when set directly or reloaded.
    ''' </summary>
    Public Property PendingPoQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PendingPoQty
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PendingPoQty") Then Throw New ExpressionFoundException("PendingPoQty")
                Me.m_PendingPoQty = Value
                Me.DirtyFields("PendingPoQty") = "PendingPoQty"
                Me.AssignmentParams("@param_PendingPoQty") = Value
            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The base constructor runs first and Table is assigned afterwards, so anything GenericWrapper
    ''' does during its own constructor runs before Table holds "PendingPODetail".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Fixes the table name for every subclass. A subclass that needs another table must
        ' overwrite Table after this constructor returns.
        Me.Table = "PendingPODetail"

    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base class. The lock flag defaults to False
    ''' when left out, and Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PendingPODetail"

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills the backing fields from the reader's current row, bypassing the setters, so loaded
    ''' values are not added to DirtyFields or AssignmentParams and no IsAffected or expression
    ''' check runs. The reader must already be on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' value. A column missing from the result set makes GetOrdinal throw, which ends the
            ' load partway through.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then Me.m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))

            ' A NULL column is skipped, not cleared, so a reused instance keeps the value from an
            ' earlier row. A NULL Series after a row with Series "A" still reads "A".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then Me.m_Series = CStr(Reader.GetValue(Reader.GetOrdinal("Series")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then Me.m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then Me.m_PONumber = CInt(Reader.GetValue(Reader.GetOrdinal("PONumber")))

            ' CDate also accepts a string value and converts it, so a text column holding a date
            ' string loads without error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then Me.m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then Me.m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then Me.m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) Then Me.m_AutoPoQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) Then Me.m_OrderedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderedQty")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then Me.m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then Me.m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then Me.m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))

            ' CInt rounds fractional data using banker's rounding: 2.5 loads as 2 and 3.5 as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then Me.m_BulkQty = CInt(Reader.GetValue(Reader.GetOrdinal("BulkQty")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then Me.m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))

            ' Column names in GetOrdinal must match the result set. Matching is case-insensitive
            ' only as a fallback, after an exact-case match fails.
            If Not Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) Then Me.m_bulkwithFraction = CDbl(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then Me.m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then Me.m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) Then Me.m_Purchasetax = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetax")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Gross")) Then Me.m_Gross = CDbl(Reader.GetValue(Reader.GetOrdinal("Gross")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tax")) Then Me.m_Tax = CDbl(Reader.GetValue(Reader.GetOrdinal("Tax")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Net")) Then Me.m_Net = CDbl(Reader.GetValue(Reader.GetOrdinal("Net")))

            ' Id is loaded like every other column, so after loading it reflects the row rather
            ' than any value set earlier through the property.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then Me.m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then Me.m_POTime = CDate(Reader.GetValue(Reader.GetOrdinal("POTime")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then Me.m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then Me.m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) Then Me.m_AutoPoMode = CInt(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) Then Me.m_ActualQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualQty")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) Then Me.m_ActualFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")))

            ' Last column read; a subclass override can call this base method and then read its
            ' own extra columns from the same reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingPoQty")) Then Me.m_PendingPoQty = CDbl(Reader.GetValue(Reader.GetOrdinal("PendingPoQty")))

        Catch ex As Exception
            ' Any failure, such as a missing column or a failed conversion, is passed on to the
            ' caller. Fields assigned before the failing column keep their new values.
            Throw ex

        Finally
        End Try
    End Sub

#End Region
End Class
