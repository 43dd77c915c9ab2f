' Wraps one row of the CPaymentAdjustment table as an abstract base for concrete wrapper classes.
' Each column lives in a private field exposed through a property whose getter and setter both
' throw NoCurrentCPaymentAdjustmentException while the inherited IsAffected flag is True. A
' successful set stores the value, records the column in DirtyFields and stores the value in
' AssignmentParams under "@param_" plus the column name, but it is refused when ExpressionParams
' already holds that key. The protected constructors hand connection, transaction and the optional
' condition and lock flag to GenericWrapper and then fix Table. SetFieldValuesToFieldMembers fills
' the fields from a data reader without touching the dirty-tracking collections.
Imports System
Imports Fennoren.ShopaidExceptions
Imports Fennoren
''' <summary>
''' Serializable lets .NET serialization carry the column fields; the attribute is not inherited, so
''' each derived class that must be serialized needs it too.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCPaymentAdjustment

    Inherits Fennoren.GenericWrapper


    ''' <summary>
    ''' Backing value for Receipt_Adjustment_No; it starts at 0 and changes only through the setter
    ''' or through SetFieldValuesToFieldMembers when the column is not DBNull.
    ''' </summary>
    Private m_Receipt_Adjustment_No As Integer
    ''' <summary>
    ''' Every column property below repeats this shape, so a change to the guard or the tracking
    ''' logic has to be made in each property and kept in step with the loader.
    ''' </summary>
    Public Property Receipt_Adjustment_No() As Integer
        Get
            ' The getter refuses to return anything while IsAffected is True, so a caller can only
            ' read the field when that flag is False.
            If Not Me.IsAffected Then
                Return m_Receipt_Adjustment_No
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The expression check runs before any assignment, so a rejected set leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were. The key is a
                ' literal string and must match the "@param_" form that ExpressionParams uses.
                If Me.ExpressionParams.ContainsKey("@param_Receipt_Adjustment_No") Then
                    Throw New Fennoren.ExpressionFoundException("Receipt_Adjustment_No")
                End If
                m_Receipt_Adjustment_No = Value
                ' DirtyFields is keyed and valued by the column name, so setting the same column
                ' twice keeps one entry; setting 5 and then 7 leaves a single
                ' "Receipt_Adjustment_No" entry.
                Me.DirtyFields("Receipt_Adjustment_No") = "Receipt_Adjustment_No"
                ' AssignmentParams holds only the latest value under the parameter key; after a
                ' set to 42 the entry "@param_Receipt_Adjustment_No" holds 42.
                Me.AssignmentParams("@param_Receipt_Adjustment_No") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column value; a DBNull read leaves whatever value the field already had, which is 0
    ''' for a fresh object.
    ''' </summary>
    Private m_ReceiptSno As Integer
    Public Property ReceiptSno() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ReceiptSno
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' Same guard as Receipt_Adjustment_No: a column already tied to an expression
                ' parameter cannot also take a plain value.
                If Me.ExpressionParams.ContainsKey("@param_ReceiptSno") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptSno")
                End If
                m_ReceiptSno = Value
                Me.DirtyFields("ReceiptSno") = "ReceiptSno"
                Me.AssignmentParams("@param_ReceiptSno") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Byte holds 0 to 255; the loader converts the reader's object into this range, and a larger
    ''' stored value raises OverflowException inside the loader's Try.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Public Property SeriesTransId() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransId
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransId")
                End If
                m_SeriesTransId = Value
                Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                Me.AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String fields start as Nothing and stay Nothing when the column is DBNull, so code reading
    ''' SeriesName must allow for that.
    ''' </summary>
    Private m_SeriesName As String
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                Me.DirtyFields("SeriesName") = "SeriesName"
                ' Nothing is also accepted here and is stored in AssignmentParams as given, with
                ' no length or content check.
                Me.AssignmentParams("@param_SeriesName") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is held as text, so the value keeps exactly the characters that were stored or
    ''' assigned, with no numeric conversion.
    ''' </summary>
    Private m_TransNo As String
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New Fennoren.ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"
                Me.AssignmentParams("@param_TransNo") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date fields start at Date.MinValue and keep it when the column is DBNull, which is how an
    ''' unset date shows up to callers.
    ''' </summary>
    Private m_ReceiptDate As Date
    Public Property ReceiptDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ReceiptDate
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReceiptDate") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptDate")
                End If
                m_ReceiptDate = Value
                Me.DirtyFields("ReceiptDate") = "ReceiptDate"
                Me.AssignmentParams("@param_ReceiptDate") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdjustmentTime is stored as a full Date, so any time-of-day portion returned by the reader
    ''' is kept.
    ''' </summary>
    Private m_AdjustmentTime As Date
    Public Property AdjustmentTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_AdjustmentTime
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
                    Throw New Fennoren.ExpressionFoundException("AdjustmentTime")
                End If
                m_AdjustmentTime = Value
                Me.DirtyFields("AdjustmentTime") = "AdjustmentTime"
                Me.AssignmentParams("@param_AdjustmentTime") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefNo, RefTransId and RefSeriesName are three independent columns; setting one neither
    ''' checks nor updates the others.
    ''' </summary>
    Private m_RefNo As Integer
    Public Property RefNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_RefNo
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RefNo") Then
                    Throw New Fennoren.ExpressionFoundException("RefNo")
                End If
                m_RefNo = Value
                Me.DirtyFields("RefNo") = "RefNo"
                Me.AssignmentParams("@param_RefNo") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second Byte column, with the same 0 to 255 limit and overflow behaviour on load as
    ''' SeriesTransId.
    ''' </summary>
    Private m_RefTransId As Byte
    Public Property RefTransId() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_RefTransId
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RefTransId") Then
                    Throw New Fennoren.ExpressionFoundException("RefTransId")
                End If
                m_RefTransId = Value
                Me.DirtyFields("RefTransId") = "RefTransId"
                Me.AssignmentParams("@param_RefTransId") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_RefSeriesName As String
    Public Property RefSeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_RefSeriesName
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RefSeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("RefSeriesName")
                End If
                m_RefSeriesName = Value
                Me.DirtyFields("RefSeriesName") = "RefSeriesName"
                Me.AssignmentParams("@param_RefSeriesName") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bill_Receipt_No is a String, unlike the Integer RefNo, so no numeric conversion is applied
    ''' to it on load.
    ''' </summary>
    Private m_Bill_Receipt_No As String
    Public Property Bill_Receipt_No() As String
        Get
            If Not Me.IsAffected Then
                Return m_Bill_Receipt_No
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bill_Receipt_No") Then
                    Throw New Fennoren.ExpressionFoundException("Bill_Receipt_No")
                End If
                m_Bill_Receipt_No = Value
                Me.DirtyFields("Bill_Receipt_No") = "Bill_Receipt_No"
                Me.AssignmentParams("@param_Bill_Receipt_No") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_Bill_Receipt_Date As Date
    Public Property Bill_Receipt_Date() As Date
        Get
            If Not Me.IsAffected Then
                Return m_Bill_Receipt_Date
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bill_Receipt_Date") Then
                    Throw New Fennoren.ExpressionFoundException("Bill_Receipt_Date")
                End If
                m_Bill_Receipt_Date = Value
                Me.DirtyFields("Bill_Receipt_Date") = "Bill_Receipt_Date"
                Me.AssignmentParams("@param_Bill_Receipt_Date") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount columns use Double; the loader converts the reader value, so a stored decimal such as
    ''' 125.50 arrives as the nearest Double.
    ''' </summary>
    Private m_Bill_Actual_Amount As Double
    Public Property Bill_Actual_Amount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Bill_Actual_Amount
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bill_Actual_Amount") Then
                    Throw New Fennoren.ExpressionFoundException("Bill_Actual_Amount")
                End If
                m_Bill_Actual_Amount = Value
                Me.DirtyFields("Bill_Actual_Amount") = "Bill_Actual_Amount"
                Me.AssignmentParams("@param_Bill_Actual_Amount") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No code in this class relates AdjustedAmount to Bill_Actual_Amount; any consistency between
    ''' them is left to callers.
    ''' </summary>
    Private m_AdjustedAmount As Double
    Public Property AdjustedAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_AdjustedAmount
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustedAmount") Then
                    Throw New Fennoren.ExpressionFoundException("AdjustedAmount")
                End If
                m_AdjustedAmount = Value
                Me.DirtyFields("AdjustedAmount") = "AdjustedAmount"
                Me.AssignmentParams("@param_AdjustedAmount") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountPercent and DiscountAmount are stored independently; nothing here derives one from
    ''' the other or from the bill amount.
    ''' </summary>
    Private m_DiscountPercent As Double
    Public Property DiscountPercent() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DiscountPercent
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountPercent") Then
                    Throw New Fennoren.ExpressionFoundException("DiscountPercent")
                End If
                m_DiscountPercent = Value
                Me.DirtyFields("DiscountPercent") = "DiscountPercent"
                Me.AssignmentParams("@param_DiscountPercent") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_DiscountAmount As Double
    Public Property DiscountAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DiscountAmount
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw New Fennoren.ExpressionFoundException("DiscountAmount")
                End If
                m_DiscountAmount = Value
                Me.DirtyFields("DiscountAmount") = "DiscountAmount"
                Me.AssignmentParams("@param_DiscountAmount") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double can hold negative values, and this setter, like every other amount setter here,
    ''' applies no range check.
    ''' </summary>
    Private m_Excess_Shortage_Amount As Double
    Public Property Excess_Shortage_Amount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Excess_Shortage_Amount
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Excess_Shortage_Amount") Then
                    Throw New Fennoren.ExpressionFoundException("Excess_Shortage_Amount")
                End If
                m_Excess_Shortage_Amount = Value
                Me.DirtyFields("Excess_Shortage_Amount") = "Excess_Shortage_Amount"
                Me.AssignmentParams("@param_Excess_Shortage_Amount") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_OtherCredits As Double
    Public Property OtherCredits() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OtherCredits
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OtherCredits") Then
                    Throw New Fennoren.ExpressionFoundException("OtherCredits")
                End If
                m_OtherCredits = Value
                Me.DirtyFields("OtherCredits") = "OtherCredits"
                Me.AssignmentParams("@param_OtherCredits") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillDate is separate from Bill_Receipt_Date and ReceiptDate; each is loaded and
    ''' dirty-tracked on its own.
    ''' </summary>
    Private m_BillDate As Date
    Public Property BillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillDate
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New Fennoren.ExpressionFoundException("BillDate")
                End If
                m_BillDate = Value
                Me.DirtyFields("BillDate") = "BillDate"
                Me.AssignmentParams("@param_BillDate") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerCode and BilledCustomerCode are separate columns with separate dirty keys, so
    ''' setting one never marks the other.
    ''' </summary>
    Private m_CustomerCode As Integer
    Public Property CustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerCode")
                End If
                m_CustomerCode = Value
                Me.DirtyFields("CustomerCode") = "CustomerCode"
                Me.AssignmentParams("@param_CustomerCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_AreaCode As Integer
    Public Property AreaCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AreaCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New Fennoren.ExpressionFoundException("AreaCode")
                End If
                m_AreaCode = Value
                Me.DirtyFields("AreaCode") = "AreaCode"
                Me.AssignmentParams("@param_AreaCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesManCode and CollectionSalesManCode may hold different values; each has its own
    ''' parameter key and dirty entry.
    ''' </summary>
    Private m_SalesManCode As Integer
    Public Property SalesManCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesManCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New Fennoren.ExpressionFoundException("SalesManCode")
                End If
                m_SalesManCode = Value
                Me.DirtyFields("SalesManCode") = "SalesManCode"
                Me.AssignmentParams("@param_SalesManCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_CollectionSalesManCode As Integer
    Public Property CollectionSalesManCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CollectionSalesManCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CollectionSalesManCode") Then
                    Throw New Fennoren.ExpressionFoundException("CollectionSalesManCode")
                End If
                m_CollectionSalesManCode = Value
                Me.DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
                Me.AssignmentParams("@param_CollectionSalesManCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransportBill is a Byte, and the setter accepts any value from 0 to 255 with no further
    ''' check.
    ''' </summary>
    Private m_TransportBill As Byte
    Public Property TransportBill() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_TransportBill
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransportBill") Then
                    Throw New Fennoren.ExpressionFoundException("TransportBill")
                End If
                m_TransportBill = Value
                Me.DirtyFields("TransportBill") = "TransportBill"
                Me.AssignmentParams("@param_TransportBill") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode is a String even though the other code columns are Integers, so its values are
    ''' stored and compared as text.
    ''' </summary>
    Private m_DivisionCode As String
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_DivisionCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                Me.DirtyFields("DivisionCode") = "DivisionCode"
                Me.AssignmentParams("@param_DivisionCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    Private m_BilledCustomerCode As Integer
    Public Property BilledCustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BilledCustomerCode
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BilledCustomerCode") Then
                    Throw New Fennoren.ExpressionFoundException("BilledCustomerCode")
                End If
                m_BilledCustomerCode = Value
                Me.DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
                Me.AssignmentParams("@param_BilledCustomerCode") = Value
            Else : Throw New Fennoren.DShopaid.NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a wrapper from a connection and an optional transaction alone. Table is assigned
    ''' after MyBase.New returns, so it holds "CPaymentAdjustment" for every later call on the
    ''' object, including the error text in the loader.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CPaymentAdjustment"
    End Sub

    ''' <summary>
    ''' Condition, transaction and lock flag go straight to GenericWrapper; this class only supplies
    ''' the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CPaymentAdjustment"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields, one column at a time in declaration order. It
    ''' writes the fields directly, so it bypasses the IsAffected guard, the expression check and
    ''' dirty tracking; loading adds nothing to DirtyFields or AssignmentParams. The reader must
    ''' already be positioned on a row, and on success it is left open for the caller.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name with GetOrdinal and then skipped if DBNull, so a
            ' null keeps the field's previous value instead of resetting it. If a later column
            ' fails, the fields read before it have already been overwritten, leaving a partial
            ' row.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Receipt_Adjustment_No"))) Then
                ' GetValue returns Object, and the assignment converts it to the field type
                ' late-bound; an Int16 value of 5 widens to the Integer 5.
                m_Receipt_Adjustment_No = Reader.GetValue(Reader.GetOrdinal("Receipt_Adjustment_No"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptSno"))) Then
                m_ReceiptSno = Reader.GetValue(Reader.GetOrdinal("ReceiptSno"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId"))) Then
                ' A stored value of 300 cannot fit the Byte field and raises OverflowException,
                ' which reaches the general handler below rather than the missing-column handler.
                m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate"))) Then
                m_ReceiptDate = Reader.GetValue(Reader.GetOrdinal("ReceiptDate"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime"))) Then
                m_AdjustmentTime = Reader.GetValue(Reader.GetOrdinal("AdjustmentTime"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RefNo"))) Then
                m_RefNo = Reader.GetValue(Reader.GetOrdinal("RefNo"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RefTransId"))) Then
                m_RefTransId = Reader.GetValue(Reader.GetOrdinal("RefTransId"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RefSeriesName"))) Then
                m_RefSeriesName = Reader.GetValue(Reader.GetOrdinal("RefSeriesName"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_No"))) Then
                m_Bill_Receipt_No = Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_No"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_Date"))) Then
                m_Bill_Receipt_Date = Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_Date"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Actual_Amount"))) Then
                m_Bill_Actual_Amount = Reader.GetValue(Reader.GetOrdinal("Bill_Actual_Amount"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedAmount"))) Then
                m_AdjustedAmount = Reader.GetValue(Reader.GetOrdinal("AdjustedAmount"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent"))) Then
                m_DiscountPercent = Reader.GetValue(Reader.GetOrdinal("DiscountPercent"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount"))) Then
                m_DiscountAmount = Reader.GetValue(Reader.GetOrdinal("DiscountAmount"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Excess_Shortage_Amount"))) Then
                m_Excess_Shortage_Amount = Reader.GetValue(Reader.GetOrdinal("Excess_Shortage_Amount"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits"))) Then
                m_OtherCredits = Reader.GetValue(Reader.GetOrdinal("OtherCredits"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("BillDate"))) Then
                m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode"))) Then
                m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode"))) Then
                m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode"))) Then
                m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode"))) Then
                m_CollectionSalesManCode = Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransportBill"))) Then
                m_TransportBill = Reader.GetValue(Reader.GetOrdinal("TransportBill"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode"))) Then
                ' The last column is read here; once it passes without error every column has been
                ' checked, and the reader is still open.
                m_BilledCustomerCode = Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode"))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
            ' name; the reader is closed first so it is not left open on this failure path.
            Reader.Close()
            ' Turns the missing-column error into an ApplicationException that names the table; if
            ' AreaCode were absent from the query, the text would be "The Field ", then the
            ' reader's own message, then " does not exist in table CPaymentAdjustment".
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As System.Exception
            ' Any other failure, such as a conversion error, also closes the reader and then
            ' rethrows the same exception object to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
