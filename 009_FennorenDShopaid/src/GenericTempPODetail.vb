<Serializable()> _
Public MustInherit Class GenericTempPODetail
    Inherits GenericWrapper
#Region "Fields"

    '! Field
    Private m_SeriesTransId As Integer
    '! Field
    Private m_Series As String
    '! Field
    Private m_SupplierCode As String
    '! Field
    Private m_PONumber As Integer
    '! Field
    Private m_PODate As Date
    '! Field
    Private m_TransNo As String
    '! Field
    Private m_ProductCode As Integer
    '! Field
    Private m_AutoPoQty As Double
    '! Field
    Private m_OrderedQty As Double
    '! Field
    Private m_FreeQty As Double
    '! Field
    Private m_DiscAmt As Double
    '! Field
    Private m_DiscPer As Double
    '! Field
    Private m_BulkQty As Integer
    '! Field
    Private m_LooseQty As Double
    '! Field
    Private m_bulkwithFraction As Double
    '! Field
    Private m_Rate As Double
    '! Field
    Private m_PurchaseUnit As Double
    '! Field
    Private m_Purchasetaxcode As Integer
    '! Field
    Private m_Gross As Double
    '! Field
    Private m_Tax As Double
    '! Field
    Private m_Net As Double
    '! Field
    Private m_Id As Integer
    '! Field
    Private m_POId As Integer
    '! Field
    Private m_MRP As Double
    '! Field
    Private m_POTime As Date
    '! Field
    Private m_AutoPoMode As Integer
    '! Field
    Private m_ActualQty As Double
    '! Field
    Private m_ActualFreeQty As Double

#End Region 'Fields
#Region "Properties"

    '! Property
    Public Property SeriesTransId() As Integer
        Get
            ' The getter does not consult ExpressionParams. It returns the member as last loaded
            ' or set.
            If Not IsAffected Then
                ' Nothing is computed here. On an object that has neither been assigned
                ' SeriesTransId nor loaded a non-NULL SeriesTransId, this returns 0, the Integer
                ' default.
                Return m_SeriesTransId
            Else
                ' Reads fail instead of returning the held value: once IsAffected is True, every
                ' getter in this class throws this same exception type.
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The order is IsAffected first, then the expression conflict, then the three writes.
            ' An object with IsAffected set throws NoCurrentTempPODetailException even when an
            ' expression conflict also exists.
            If Not IsAffected Then
                ' A column that already has an expression parameter cannot also take a plain
                ' value. The check runs before any write, so a rejected set leaves the member,
                ' DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    ' The exception gets only the bare column name. The expression already
                    ' attached to the column is not passed along.
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    ' DirtyFields is keyed by column name, so setting the same property twice
                    ' leaves one entry. There is no comparison with the old value, so assigning
                    ' the value it already holds still marks the column as changed.
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    ' The last assignment wins: setting 5 and then 7 leaves 7 as the parameter
                    ' value.
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                ' Reaching this branch means nothing was written: the member, DirtyFields and
                ' AssignmentParams all keep their earlier contents.
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Series() As String
        Get
            If Not IsAffected Then
                ' Returns Nothing if Series was never assigned and never loaded from a non-NULL
                ' column, so calling a String method on the result can raise
                ' NullReferenceException.
                Return m_Series
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The key "@param_Series" is written out twice and must match exactly in both
                ' places. A rename that misses one lets an expression and a plain value coexist
                ' for the same column.
                If ExpressionParams.ContainsKey("@param_Series") Then
                    Throw New ExpressionFoundException("Series")
                Else
                    ' No check on the value: Nothing is accepted and recorded as a change like any
                    ' other string.
                    m_Series = Value
                    ' DirtyFields names the column in its bare form, while AssignmentParams uses
                    ' the "@param_" form. The two collections therefore refer to the same column
                    ' in two spellings.
                    DirtyFields("Series") = "Series"
                    ' When Value is Nothing, AssignmentParams receives Nothing, not DBNull.Value.
                    ' Turning that into a database NULL is left to whatever reads
                    ' AssignmentParams.
                    AssignmentParams("@param_Series") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                ' SupplierCode is a String column, unlike the Integer ProductCode, so values with
                ' leading zeros or letters pass through unchanged.
                Return m_SupplierCode
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' No trimming or length check is applied, so surrounding spaces are stored and
                    ' sent exactly as given.
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property PONumber() As Integer
        Get
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    ' PONumber, ProductCode, BulkQty, Purchasetaxcode, Id, POId, AutoPoMode and
                    ' SeriesTransId are Integer. All other numeric columns here are Double.
                    m_PONumber = Value
                    DirtyFields("PONumber") = "PONumber"
                    ' The value goes into AssignmentParams as an Integer, not as the Double used
                    ' for the quantity columns.
                    AssignmentParams("@param_PONumber") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property PODate() As Date
        Get
            If Not IsAffected Then
                ' Returns Date.MinValue when nothing was assigned or loaded. That is an ordinary
                ' Date value, so an unset PODate cannot be told apart from one that holds it.
                Return m_PODate
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    ' PODate and POTime are separate Date columns. Setting one never updates or
                    ' marks the other.
                    m_PODate = Value
                    DirtyFields("PODate") = "PODate"
                    ' The whole Date is stored, time of day included; the setter does not strip
                    ' the time part even though POTime is a separate column.
                    AssignmentParams("@param_PODate") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                ' TransNo is a String and is independent of SeriesTransId; neither property reads
                ' or updates the other.
                Return m_TransNo
            Else
                Throw New NoCurrentTempPODetailException()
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
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    ' Any Integer is accepted, including 0 and negatives. Nothing here checks the
                    ' value against another table.
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property AutoPoQty() As Double
        Get
            If Not IsAffected Then
                Return m_AutoPoQty
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoPoQty") Then
                    Throw New ExpressionFoundException("AutoPoQty")
                Else
                    ' AutoPoQty, OrderedQty and ActualQty are stored side by side. Setting one
                    ' never changes or checks another, so they can disagree until each is set.
                    m_AutoPoQty = Value
                    DirtyFields("AutoPoQty") = "AutoPoQty"
                    AssignmentParams("@param_AutoPoQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property OrderedQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderedQty
            Else
                Throw New NoCurrentTempPODetailException()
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
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    ' FreeQty is kept apart from OrderedQty: 10 ordered plus 2 free is stored as
                    ' 10 and 2, never summed into one member.
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property DiscAmt() As Double
        Get
            If Not IsAffected Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then
                    Throw New ExpressionFoundException("DiscAmt")
                Else
                    ' DiscAmt and DiscPer are not derived from each other. With Gross at 200,
                    ' setting DiscPer to 10 leaves DiscAmt at its old value rather than 20.
                    m_DiscAmt = Value
                    DirtyFields("DiscAmt") = "DiscAmt"
                    AssignmentParams("@param_DiscAmt") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property DiscPer() As Double
        Get
            If Not IsAffected Then
                Return m_DiscPer
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                Else
                    ' No range check is applied, so a DiscPer below 0 or above 100 is stored and
                    ' recorded as given.
                    m_DiscPer = Value
                    DirtyFields("DiscPer") = "DiscPer"
                    AssignmentParams("@param_DiscPer") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property BulkQty() As Integer
        Get
            If Not IsAffected Then
                Return m_BulkQty
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw New ExpressionFoundException("BulkQty")
                Else
                    ' BulkQty holds whole units only. Any fraction has to go through LooseQty or
                    ' bulkwithFraction, which are Double.
                    m_BulkQty = Value
                    DirtyFields("BulkQty") = "BulkQty"
                    AssignmentParams("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property LooseQty() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQty
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    ' A Double also admits NaN, infinities and negatives, and this setter passes
                    ' them to AssignmentParams without a check.
                    m_LooseQty = Value
                    DirtyFields("LooseQty") = "LooseQty"
                    AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property bulkwithFraction() As Double
        Get
            If Not IsAffected Then
                Return m_bulkwithFraction
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_bulkwithFraction") Then
                    Throw New ExpressionFoundException("bulkwithFraction")
                Else
                    ' bulkwithFraction is set on its own. Setting BulkQty to 4 and LooseQty to 0.5
                    ' does not change bulkwithFraction to 4.5.
                    m_bulkwithFraction = Value
                    DirtyFields("bulkwithFraction") = "bulkwithFraction"
                    AssignmentParams("@param_bulkwithFraction") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    ' Rate is stored exactly as the Double given. No rounding to a fixed number of
                    ' decimals happens before it reaches AssignmentParams.
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    ' PurchaseUnit is a Double, so a fractional value such as 0.5 is kept. Rate,
                    ' Gross and the quantities are not rescaled when it changes.
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Purchasetaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                Else
                    ' Changing Purchasetaxcode does not recompute Tax or Net; those keep their
                    ' values until they are set separately.
                    m_Purchasetaxcode = Value
                    DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Gross() As Double
        Get
            If Not IsAffected Then
                Return m_Gross
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Gross") Then
                    Throw New ExpressionFoundException("Gross")
                Else
                    ' Gross, Tax and Net are three independent members. Setting Gross to 100 and
                    ' Tax to 5 leaves Net at whatever it held, not 105.
                    m_Gross = Value
                    DirtyFields("Gross") = "Gross"
                    AssignmentParams("@param_Gross") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Tax() As Double
        Get
            If Not IsAffected Then
                Return m_Tax
            Else
                Throw New NoCurrentTempPODetailException()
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
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Net() As Double
        Get
            If Not IsAffected Then
                Return m_Net
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Net") Then
                    Throw New ExpressionFoundException("Net")
                Else
                    ' Nothing checks that Net matches Gross and Tax. Whatever is assigned is what
                    ' gets recorded in AssignmentParams.
                    m_Net = Value
                    DirtyFields("Net") = "Net"
                    AssignmentParams("@param_Net") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                ' Returns 0 until an Id is assigned or loaded, so 0 here can mean either an object
                ' with no Id yet or a stored Id of 0.
                Return m_Id
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    ' Id goes through the same change tracking as every other column, so assigning
                    ' it marks Id dirty and adds "@param_Id".
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property POId() As Integer
        Get
            If Not IsAffected Then
                Return m_POId
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POId") Then
                    Throw New ExpressionFoundException("POId")
                Else
                    ' POId and PONumber are separate Integer columns; assigning one never fills in
                    ' the other.
                    m_POId = Value
                    DirtyFields("POId") = "POId"
                    AssignmentParams("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    ' MRP is not compared with Rate, so a value lower than Rate is accepted.
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property POTime() As Date
        Get
            If Not IsAffected Then
                Return m_POTime
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTime") Then
                    Throw New ExpressionFoundException("POTime")
                Else
                    ' As with PODate, the whole Date is stored. The setter does not clear the date
                    ' part, so POTime carries both date and time exactly as given.
                    m_POTime = Value
                    DirtyFields("POTime") = "POTime"
                    AssignmentParams("@param_POTime") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property AutoPoMode() As Integer
        Get
            If Not IsAffected Then
                Return m_AutoPoMode
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoPoMode") Then
                    Throw New ExpressionFoundException("AutoPoMode")
                Else
                    ' Any Integer is accepted; the setter holds no list of allowed modes.
                    m_AutoPoMode = Value
                    DirtyFields("AutoPoMode") = "AutoPoMode"
                    AssignmentParams("@param_AutoPoMode") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property ActualQty() As Double
        Get
            If Not IsAffected Then
                Return m_ActualQty
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualQty") Then
                    Throw New ExpressionFoundException("ActualQty")
                Else
                    ' ActualQty and ActualFreeQty are tracked on their own and are never compared
                    ' with OrderedQty or FreeQty.
                    m_ActualQty = Value
                    DirtyFields("ActualQty") = "ActualQty"
                    AssignmentParams("@param_ActualQty") = Value
                End If
            Else
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

    '! Property
    Public Property ActualFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_ActualFreeQty
            Else
                Throw New NoCurrentTempPODetailException()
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
                Throw New NoCurrentTempPODetailException()
            End If
        End Set
    End Property

#End Region 'Properties
#Region "Construction and Finalization"

    '! Constructor
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned after the base constructor returns. Anything the base constructor does
        ' sees the value Table had before this line.
        MyBase.New(Connection, Transaction)
        ' The same table-name literal appears in both constructors, so renaming the table means
        ' changing both lines.
        Table = "TempPODetail"
    End Sub

    '! Constructor
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, transaction and lock flag go to the base constructor unchanged. Table is
        ' set only after that call returns, as in the other constructor.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' IsLockRequired defaults to False, so a caller that omits it passes False to the base;
        ' what the flag does is decided in GenericWrapper.
        Table = "TempPODetail"
    End Sub

#End Region 'Construction and Finalization
#Region "Methods"

    '! Utility method
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Members are written directly here, not through the setters. Loading a row therefore adds
        ' nothing to DirtyFields or AssignmentParams, and it skips the IsAffected and
        ' ExpressionParams checks. If any column fails to read or convert, the rest are skipped.
        ' Members already assigned keep their new values, so the object is left holding a mix of
        ' new and earlier values.
        Try
            '! Be careful when you modify this method, this code is machine generated.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId"))) Then
                ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of this
                ' name, so the query must return every column read here. A NULL column leaves the
                ' member untouched. On a fresh object that is the type's default; otherwise it is
                ' the value from an earlier read or set.
                m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            ' Every column below follows the same pattern: two GetOrdinal calls by name, a NULL
            ' test, then a Visual Basic conversion to the member's type. Each name string must
            ' match a column the reader returns.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Series"))) Then
                ' A NULL Series leaves Nothing, while an empty column gives an empty string.
                ' Callers that test for Nothing will see these differently.
                m_Series = CStr(Reader.GetValue(Reader.GetOrdinal("Series")))
            End If
            ' CStr turns a non-string column value into its text form, so a numeric SupplierCode
            ' column arrives as text instead of failing.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            ' Reads run in declaration order. If PONumber fails to convert, SeriesTransId, Series
            ' and SupplierCode already hold values from the new row, while every later member
            ' keeps its old value.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PONumber"))) Then
                ' CInt on a non-integral column value rounds half to even: 2.5 becomes 2 and 3.5
                ' becomes 4. A value outside the Integer range throws OverflowException.
                m_PONumber = CInt(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PODate"))) Then
                ' With a NULL PODate the member stays at Date.MinValue on a fresh object, not
                ' Nothing.
                m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            ' A ProductCode stored as text is parsed by CInt. Text that is not a number throws
            ' InvalidCastException and stops the load at this column.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty"))) Then
                ' CDbl keeps about 15 to 17 significant digits, so a wide decimal column can come
                ' back slightly altered.
                m_AutoPoQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderedQty"))) Then
                m_OrderedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderedQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeQty"))) Then
                m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            ' DiscAmt and DiscPer are loaded as stored; neither is recomputed from the other or
            ' from Gross.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscAmt"))) Then
                m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscPer"))) Then
                m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BulkQty"))) Then
                ' The fraction is lost here: a stored 4.5 becomes 4. LooseQty and bulkwithFraction
                ' are read with CDbl and keep theirs.
                m_BulkQty = CInt(Reader.GetValue(Reader.GetOrdinal("BulkQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LooseQty"))) Then
                m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction"))) Then
                m_bulkwithFraction = CDbl(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Rate"))) Then
                m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) Then
                m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If
            ' Loading Purchasetaxcode does not cause Tax or Net to be recalculated; each keeps
            ' whatever its own column supplies.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode"))) Then
                m_Purchasetaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")))
            End If
            ' Gross, Tax and Net are each copied from their own column, so a row whose Net does
            ' not match Gross and Tax loads without complaint.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Gross"))) Then
                m_Gross = CDbl(Reader.GetValue(Reader.GetOrdinal("Gross")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Tax"))) Then
                m_Tax = CDbl(Reader.GetValue(Reader.GetOrdinal("Tax")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Net"))) Then
                m_Net = CDbl(Reader.GetValue(Reader.GetOrdinal("Net")))
            End If
            ' Loading does not remove entries a setter made earlier. If Id was assigned before
            ' this call, DirtyFields and AssignmentParams still hold that assignment while m_Id
            ' now holds the loaded value.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
                m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POId"))) Then
                m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then
                m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            End If
            ' CDate on a text column parses it using the current culture, so the same string can
            ' load differently under different regional settings.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POTime"))) Then
                m_POTime = CDate(Reader.GetValue(Reader.GetOrdinal("POTime")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode"))) Then
                m_AutoPoMode = CInt(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")))
            End If
            ' ActualQty and ActualFreeQty are read last, so a conversion failure in either leaves
            ' every earlier member already updated from this row.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ActualQty"))) Then
                m_ActualQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty"))) Then
                m_ActualFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")))
            End If

        Catch e As Exception
            ' The same exception object is thrown again, so the caller sees the original type,
            ' such as IndexOutOfRangeException from GetOrdinal or InvalidCastException from a
            ' conversion, and no member is reset.
            Throw e
        End Try
    End Sub

#End Region 'Methods
End Class
