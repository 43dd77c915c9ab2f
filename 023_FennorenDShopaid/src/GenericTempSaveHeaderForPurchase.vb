' Holds one row of the TempSaveHeaderForPurchase table as typed private fields and exposes each
' column through a property guarded by the inherited IsAffected flag. Values arrive by two paths.
' SetFieldValuesToFieldMembers copies columns from an IDataReader straight into the fields. Each
' property setter also records the column name in DirtyFields and the new value in
' AssignmentParams under an "@param_" key. A setter refuses to run when ExpressionParams already
' holds its key, and once IsAffected is True every getter and setter throws
' NoCurrentTempSaveHeaderForPurchaseException. Derived classes create instances through the
' protected constructors, which set the table name after the base constructor has run.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Data
Imports Fennoren
Imports Fennoren.ShopaidExceptions.DShopaidExceptions

''' <summary>
''' Marked Serializable, so the runtime serializer includes every field declared below, all of which
''' are primitives, Date or String. Being MustInherit with only Protected constructors, the class is
''' instantiated only through a derived class. That derived class can override
''' SetFieldValuesToFieldMembers to read further columns after calling this one.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempSaveHeaderForPurchase
    Inherits GenericWrapper

#Region " Private Members of TempSaveHeaderForPurchase "

    ''' <summary>
    ''' Each field keeps its type's default until a setter or SetFieldValuesToFieldMembers writes
    ''' it: 0 for Integer, Byte and Double, False for Boolean, Nothing for String, and Date.MinValue
    ''' (midnight, 1 January of year 1) for Date. A getter called on a fresh instance therefore
    ''' returns these defaults instead of throwing. The field list, the properties and the reader
    ''' blocks all cover the same 49 columns in the same order.
    ''' </summary>
    Private m_Ponumber As Integer
    ''' <summary>
    ''' Date is a value type and cannot hold Nothing, so a NULL date column on a freshly built
    ''' object shows up only as Date.MinValue, never as an empty value.
    ''' </summary>
    Private m_Podate As Date
    Private m_Grnnumber As Integer
    Private m_Grndate As Date
    ''' <summary>
    ''' String fields may stay Nothing; callers of the matching getters must allow for Nothing as
    ''' well as an empty string.
    ''' </summary>
    Private m_Suppliercode As String
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    Private m_Invoicedate As Date
    Private m_Duedate As Date
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Invoicestatus As String
    Private m_Cancelleddate As Date
    Private m_Remarks As String
    Private m_Transactiontime As Date
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As Date
    Private m_InvoiceSeries As String
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Private m_ModifyNumber As Integer
    ''' <summary>
    ''' Byte fields accept only 0 to 255; SetFieldValuesToFieldMembers throws OverflowException for
    ''' a stored number outside that range.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Boolean fields read from the database go through CType, so a numeric column value becomes
    ''' False for 0 and True for any other number.
    ''' </summary>
    Private m_PaymentMode As Boolean
    Private m_TempSaveTag As Byte
    Private m_DcSaveTag As Boolean
    Private m_DivisionCode As String
    Private m_TransItSaveTag As Boolean
    Private m_TransNo As String
    Private m_TotalFreeQty As Double
    Private m_OverAllMargin As Double
    Private m_PoBased As Boolean
    Private m_TransactionValidity As Boolean
    Private m_POTransNo As String
    Private m_CancelRemark As String
    Private m_TotMarginPercentage As Double
    Private m_TotMarginValue As Double
    Private m_ProductionCentreCode As Integer
    Private m_OtherAdditionalCost As Double

#End Region

#Region " Properties for TempSaveHeaderForPurchase "

    ''' <summary>
    ''' Every property below repeats this pattern. The literal "Ponumber" appears five times in the
    ''' setter: the ExpressionParams key, the exception argument, the DirtyFields key and value, and
    ''' the AssignmentParams key. It also appears twice in SetFieldValuesToFieldMembers. All seven
    ''' must change together if the column is renamed, or the reader, the dirty list and the
    ''' parameter keys will fall out of step.
    ''' </summary>
    Public Property Ponumber() As Integer
        Get
            ' The guard comes before the field is read, so once IsAffected turns True the value
            ' can no longer be read through the property, even though m_Ponumber still holds it.
            If Not IsAffected Then
                Return m_Ponumber
            Else
                ' The parentheses around New have no effect on what is thrown; getters and setters
                ' throw the same exception type, so a caller cannot tell a failed read from a
                ' failed write by type alone.
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Both checks run before any state changes. If either one throws, the field,
            ' DirtyFields and AssignmentParams are all left as they were. An assignment is
            ' recorded only when IsAffected is False and no expression is registered for the
            ' column.
            If Not IsAffected Then

                ' ExpressionParams is checked with the same "@param_" key that AssignmentParams is
                ' written with. Through this setter, therefore, a column already present in
                ' ExpressionParams never gains an entry in AssignmentParams; the caller gets
                ' ExpressionFoundException naming the property instead.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    Throw New Fennoren.ExpressionFoundException("Ponumber")
                End If

                ' No comparison with the current value is made, so assigning the value the field
                ' already holds still marks the column dirty and writes the parameter again.
                m_Ponumber = Value
                ' Key and value are both the bare property name, which is also the column name
                ' SetFieldValuesToFieldMembers reads, without the "@param_" prefix used by the two
                ' parameter collections.
                Me.DirtyFields("Ponumber") = "Ponumber"
                ' The value stored here is the same one just written to m_Ponumber, so the field
                ' and the recorded parameter agree after a successful set.
                Me.AssignmentParams.Item("@param_Ponumber") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to this Date property from VB passes Date.MinValue, and that value is what
    ''' lands in both the field and AssignmentParams.
    ''' </summary>
    Public Property Podate() As Date
        Get
            If Not IsAffected Then
                Return m_Podate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New Fennoren.ExpressionFoundException("Podate")
                End If

                m_Podate = Value
                Me.DirtyFields("Podate") = "Podate"
                Me.AssignmentParams.Item("@param_Podate") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Int32 value, including 0 and negatives, is accepted by the setter. A database value
    ''' loaded by SetFieldValuesToFieldMembers must fit Int32, or the CType there throws
    ''' OverflowException.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New Fennoren.ExpressionFoundException("Grnnumber")
                End If

                m_Grnnumber = Value
                Me.DirtyFields("Grnnumber") = "Grnnumber"
                Me.AssignmentParams.Item("@param_Grnnumber") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Grndate is not compared with Podate or any other date in this class, so any Date, earlier or
    ''' later, is stored and recorded as given.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New Fennoren.ExpressionFoundException("Grndate")
                End If

                m_Grndate = Value
                Me.DirtyFields("Grndate") = "Grndate"
                Me.AssignmentParams.Item("@param_Grndate") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setters accept Nothing, empty strings and any length without checking. A NULL
    ''' Suppliercode column on a new instance leaves the getter returning Nothing.
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New Fennoren.ExpressionFoundException("Suppliercode")
                End If

                m_Suppliercode = Value
                Me.DirtyFields("Suppliercode") = "Suppliercode"
                Me.AssignmentParams.Item("@param_Suppliercode") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so negative percentages or values above 100 are stored as given.
    ''' Setting this does not recompute Discountamount or any total; those columns change only
    ''' through their own setters.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New Fennoren.ExpressionFoundException("Discountpercentage")
                End If

                m_Discountpercentage = Value
                Me.DirtyFields("Discountpercentage") = "Discountpercentage"
                Me.AssignmentParams.Item("@param_Discountpercentage") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' An independent Double; setting it leaves Discountpercentage, Grossamount and Netamount
    ''' untouched and adds only "Discountamount" to DirtyFields.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New Fennoren.ExpressionFoundException("Discountamount")
                End If

                m_Discountamount = Value
                Me.DirtyFields("Discountamount") = "Discountamount"
                Me.AssignmentParams.Item("@param_Discountamount") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as Double like the other amounts. A Decimal database value converted by CType in
    ''' SetFieldValuesToFieldMembers becomes the nearest Double; for example, 0.1 cannot be stored
    ''' exactly, so sums of several such values may differ in the last digits.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    Throw New Fennoren.ExpressionFoundException("ProductDiscount")
                End If

                m_ProductDiscount = Value
                Me.DirtyFields("ProductDiscount") = "ProductDiscount"
                Me.AssignmentParams.Item("@param_ProductDiscount") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String, unlike the Integer Ponumber and Grnnumber, so leading zeros and letters
    ''' are kept exactly as set or read.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not IsAffected Then
                Return m_Invoicenumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New Fennoren.ExpressionFoundException("Invoicenumber")
                End If

                m_Invoicenumber = Value
                Me.DirtyFields("Invoicenumber") = "Invoicenumber"
                Me.AssignmentParams.Item("@param_Invoicenumber") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not checked against Grossamount or Netamount; each amount property records only its own
    ''' column.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not IsAffected Then
                Return m_Invoiceamount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New Fennoren.ExpressionFoundException("Invoiceamount")
                End If

                m_Invoiceamount = Value
                Me.DirtyFields("Invoiceamount") = "Invoiceamount"
                Me.AssignmentParams.Item("@param_Invoiceamount") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invoicedate and Duedate are separate columns; a Duedate earlier than Invoicedate is accepted
    ''' without complaint.
    ''' </summary>
    Public Property Invoicedate() As Date
        Get
            If Not IsAffected Then
                Return m_Invoicedate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New Fennoren.ExpressionFoundException("Invoicedate")
                End If

                m_Invoicedate = Value
                Me.DirtyFields("Invoicedate") = "Invoicedate"
                Me.AssignmentParams.Item("@param_Invoicedate") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date values keep their time part; a database datetime copied by CType carries hours and
    ''' minutes into the field unchanged.
    ''' </summary>
    Public Property Duedate() As Date
        Get
            If Not IsAffected Then
                Return m_Duedate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New Fennoren.ExpressionFoundException("Duedate")
                End If

                m_Duedate = Value
                Me.DirtyFields("Duedate") = "Duedate"
                Me.AssignmentParams.Item("@param_Duedate") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Grossamount, Netamount and Nettax are not derived from one another here. For example,
    ''' setting Grossamount to 1000 leaves Netamount at its previous value, and only "Grossamount"
    ''' is added to DirtyFields, until Netamount is set itself.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not IsAffected Then
                Return m_Grossamount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New Fennoren.ExpressionFoundException("Grossamount")
                End If

                m_Grossamount = Value
                Me.DirtyFields("Grossamount") = "Grossamount"
                Me.AssignmentParams.Item("@param_Grossamount") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only this column is marked dirty on set; any relation between Netamount and the discounts or
    ''' taxes is left to the code that assigns it.
    ''' </summary>
    Public Property Netamount() As Double
        Get
            If Not IsAffected Then
                Return m_Netamount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New Fennoren.ExpressionFoundException("Netamount")
                End If

                m_Netamount = Value
                Me.DirtyFields("Netamount") = "Netamount"
                Me.AssignmentParams.Item("@param_Netamount") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nettax is stored as given, with no rounding to a fixed number of decimals on set or load.
    ''' </summary>
    Public Property Nettax() As Double
        Get
            If Not IsAffected Then
                Return m_Nettax
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New Fennoren.ExpressionFoundException("Nettax")
                End If

                m_Nettax = Value
                Me.DirtyFields("Nettax") = "Nettax"
                Me.AssignmentParams.Item("@param_Nettax") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Otherdebits and Othercredits are two independent Doubles; their signs are not normalised, so
    ''' a negative debit is stored as negative.
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdebits
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New Fennoren.ExpressionFoundException("Otherdebits")
                End If

                m_Otherdebits = Value
                Me.DirtyFields("Otherdebits") = "Otherdebits"
                Me.AssignmentParams.Item("@param_Otherdebits") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Othercredits has no effect on Otherdebits or on any total; each is written to
    ''' AssignmentParams under its own key.
    ''' </summary>
    Public Property Othercredits() As Double
        Get
            If Not IsAffected Then
                Return m_Othercredits
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New Fennoren.ExpressionFoundException("Othercredits")
                End If

                m_Othercredits = Value
                Me.DirtyFields("Othercredits") = "Othercredits"
                Me.AssignmentParams.Item("@param_Othercredits") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is accepted; no list of permitted status values is checked in this class.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not IsAffected Then
                Return m_Invoicestatus
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New Fennoren.ExpressionFoundException("Invoicestatus")
                End If

                m_Invoicestatus = Value
                Me.DirtyFields("Invoicestatus") = "Invoicestatus"
                Me.AssignmentParams.Item("@param_Invoicestatus") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cancelleddate, Usercancelled, Cancelledtime and CancelRemark are separate columns set one at
    ''' a time. Assigning one does not fill the others, so each needs its own setter call to appear
    ''' in DirtyFields.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New Fennoren.ExpressionFoundException("Cancelleddate")
                End If

                m_Cancelleddate = Value
                Me.DirtyFields("Cancelleddate") = "Cancelleddate"
                Me.AssignmentParams.Item("@param_Cancelleddate") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' No length limit is applied; the string goes into AssignmentParams exactly as given, whatever
    ''' size the table column has.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New Fennoren.ExpressionFoundException("Remarks")
                End If

                m_Remarks = Value
                Me.DirtyFields("Remarks") = "Remarks"
                Me.AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not filled from the system clock here; it stays Date.MinValue on a new instance until a
    ''' setter or the reader supplies a value.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New Fennoren.ExpressionFoundException("Transactiontime")
                End If

                m_Transactiontime = Value
                Me.DirtyFields("Transactiontime") = "Transactiontime"
                Me.AssignmentParams.Item("@param_Transactiontime") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts Nothing or any string; no lookup or validation of the name is made here.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If

                m_UserName = Value
                Me.DirtyFields("UserName") = "UserName"
                Me.AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of UserName; setting one leaves the other's field and dirty entry unchanged.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New Fennoren.ExpressionFoundException("Usercancelled")
                End If

                m_Usercancelled = Value
                Me.DirtyFields("Usercancelled") = "Usercancelled"
                Me.AssignmentParams.Item("@param_Usercancelled") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cancelleddate and Cancelledtime are both full Date values in separate columns; nothing here
    ''' keeps their date parts equal.
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New Fennoren.ExpressionFoundException("Cancelledtime")
                End If

                m_Cancelledtime = Value
                Me.DirtyFields("Cancelledtime") = "Cancelledtime"
                Me.AssignmentParams.Item("@param_Cancelledtime") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String column. SeriesTransID further down is a separate Byte column, and neither is
    ''' derived from the other in this class.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
                End If

                m_InvoiceSeries = Value
                Me.DirtyFields("InvoiceSeries") = "InvoiceSeries"
                Me.AssignmentParams.Item("@param_InvoiceSeries") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totalitems is an Integer and Totalquantity a Double, and neither is computed here. For three
    ''' lines of 2.5 units each, a caller would set 3 and 7.5 separately.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New Fennoren.ExpressionFoundException("Totalitems")
                End If

                m_Totalitems = Value
                Me.DirtyFields("Totalitems") = "Totalitems"
                Me.AssignmentParams.Item("@param_Totalitems") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Being Double, fractional quantities such as 7.5 are kept; nothing rounds them to whole units
    ''' on set or load.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New Fennoren.ExpressionFoundException("Totalquantity")
                End If

                m_Totalquantity = Value
                Me.DirtyFields("Totalquantity") = "Totalquantity"
                Me.AssignmentParams.Item("@param_Totalquantity") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Int32 is accepted, including 0, which is also the value a new instance reports before
    ''' loading.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New Fennoren.ExpressionFoundException("Locationid")
                End If

                m_Locationid = Value
                Me.DirtyFields("Locationid") = "Locationid"
                Me.AssignmentParams.Item("@param_Locationid") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and recorded like the other Double columns, with no rounding or range check on set.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not IsAffected Then
                Return m_Rod
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New Fennoren.ExpressionFoundException("Rod")
                End If

                m_Rod = Value
                Me.DirtyFields("Rod") = "Rod"
                Me.AssignmentParams.Item("@param_Rod") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String, while PaymentMode below is a Boolean. They are separate columns, and setting one
    ''' leaves the other untouched.
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not IsAffected Then
                Return m_Mode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New Fennoren.ExpressionFoundException("Mode")
                End If

                m_Mode = Value
                Me.DirtyFields("Mode") = "Mode"
                Me.AssignmentParams.Item("@param_Mode") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not incremented automatically; it changes only when a setter call or
    ''' SetFieldValuesToFieldMembers writes it.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ModifyNumber")
                End If

                m_ModifyNumber = Value
                Me.DirtyFields("ModifyNumber") = "ModifyNumber"
                Me.AssignmentParams.Item("@param_ModifyNumber") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' As a Byte, only 0 through 255 can be assigned. Under Option Strict a caller holding an
    ''' Integer must convert explicitly, and CByte(300) throws OverflowException before this setter
    ''' is reached.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnType")
                End If

                m_ReturnType = Value
                Me.DirtyFields("ReturnType") = "ReturnType"
                Me.AssignmentParams.Item("@param_ReturnType") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Byte limits as ReturnType; a database value outside 0 to 255 makes
    ''' SetFieldValuesToFieldMembers throw rather than store a truncated number.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                End If

                m_SeriesTransID = Value
                Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                Me.AssignmentParams.Item("@param_SeriesTransID") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, so only two states exist; its default on a new instance is False, which is
    ''' indistinguishable from a loaded False.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New Fennoren.ExpressionFoundException("PaymentMode")
                End If

                m_PaymentMode = Value
                Me.DirtyFields("PaymentMode") = "PaymentMode"
                Me.AssignmentParams.Item("@param_PaymentMode") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Byte, unlike the Boolean DcSaveTag and TransItSaveTag, so it can hold any value from 0 to
    ''' 255, and code testing it cannot assume only two states.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not IsAffected Then
                Return m_TempSaveTag
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
                    Throw New Fennoren.ExpressionFoundException("TempSaveTag")
                End If

                m_TempSaveTag = Value
                Me.DirtyFields("TempSaveTag") = "TempSaveTag"
                Me.AssignmentParams.Item("@param_TempSaveTag") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DcSaveTag and TransItSaveTag are independent Booleans; setting one does not clear or set the
    ''' other, nor TempSaveTag.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_DcSaveTag
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
                    Throw New Fennoren.ExpressionFoundException("DcSaveTag")
                End If

                m_DcSaveTag = Value
                Me.DirtyFields("DcSaveTag") = "DcSaveTag"
                Me.AssignmentParams.Item("@param_DcSaveTag") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                End If

                m_DivisionCode = Value
                Me.DirtyFields("DivisionCode") = "DivisionCode"
                Me.AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    Public Property TransItSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransItSaveTag
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
                    Throw New Fennoren.ExpressionFoundException("TransItSaveTag")
                End If

                m_TransItSaveTag = Value
                Me.DirtyFields("TransItSaveTag") = "TransItSaveTag"
                Me.AssignmentParams.Item("@param_TransItSaveTag") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String, while Ponumber and Grnnumber are Integer. POTransNo below is a separate String
    ''' column with its own DirtyFields entry.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New Fennoren.ExpressionFoundException("TransNo")
                End If

                m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"
                Me.AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double, so fractional free quantities are kept; it is not added into Totalquantity here.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New Fennoren.ExpressionFoundException("TotalFreeQty")
                End If

                m_TotalFreeQty = Value
                Me.DirtyFields("TotalFreeQty") = "TotalFreeQty"
                Me.AssignmentParams.Item("@param_TotalFreeQty") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverAllMargin, TotMarginPercentage and TotMarginValue are three independent Doubles; none is
    ''' derived from the others here, and each is marked dirty only by its own setter.
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not IsAffected Then
                Return m_OverAllMargin
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
                    Throw New Fennoren.ExpressionFoundException("OverAllMargin")
                End If

                m_OverAllMargin = Value
                Me.DirtyFields("OverAllMargin") = "OverAllMargin"
                Me.AssignmentParams.Item("@param_OverAllMargin") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' PoBased, Ponumber and POTransNo are not checked against each other, so PoBased can be True
    ''' while Ponumber is still 0 and POTransNo is Nothing.
    ''' </summary>
    Public Property PoBased() As Boolean
        Get
            If Not IsAffected Then
                Return m_PoBased
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_PoBased") Then
                    Throw New Fennoren.ExpressionFoundException("PoBased")
                End If

                m_PoBased = Value
                Me.DirtyFields("PoBased") = "PoBased"
                Me.AssignmentParams.Item("@param_PoBased") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False on a new instance, and stays so when the loaded column is NULL.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                End If

                m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams.Item("@param_TransactionValidity") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no match against PoBased or Ponumber is attempted.
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not IsAffected Then
                Return m_POTransNo
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_POTransNo") Then
                    Throw New Fennoren.ExpressionFoundException("POTransNo")
                End If

                m_POTransNo = Value
                Me.DirtyFields("POTransNo") = "POTransNo"
                Me.AssignmentParams.Item("@param_POTransNo") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    Public Property CancelRemark() As String
        Get
            If Not IsAffected Then
                Return m_CancelRemark
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    Throw New Fennoren.ExpressionFoundException("CancelRemark")
                End If

                m_CancelRemark = Value
                Me.DirtyFields("CancelRemark") = "CancelRemark"
                Me.AssignmentParams.Item("@param_CancelRemark") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotMarginPercentage is not derived from TotMarginValue; for example, setting the value to 50
    ''' leaves the percentage at its previous number.
    ''' </summary>
    Public Property TotMarginPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginPercentage
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then
                    Throw New Fennoren.ExpressionFoundException("TotMarginPercentage")
                End If

                m_TotMarginPercentage = Value
                Me.DirtyFields("TotMarginPercentage") = "TotMarginPercentage"
                Me.AssignmentParams.Item("@param_TotMarginPercentage") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    Public Property TotMarginValue() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginValue
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotMarginValue") Then
                    Throw New Fennoren.ExpressionFoundException("TotMarginValue")
                End If

                m_TotMarginValue = Value
                Me.DirtyFields("TotMarginValue") = "TotMarginValue"
                Me.AssignmentParams.Item("@param_TotMarginValue") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer, whereas DivisionCode is a String; they are separate columns with no relation
    ''' enforced here.
    ''' </summary>
    Public Property ProductionCentreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductionCentreCode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductionCentreCode")
                End If

                m_ProductionCentreCode = Value
                Me.DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                Me.AssignmentParams.Item("@param_ProductionCentreCode") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last column handled by both the setters and SetFieldValuesToFieldMembers. A new column
    ''' needs a field, a property following this pattern and a matching IsDBNull block in the
    ''' reader, or it will be skipped on load.
    ''' </summary>
    Public Property OtherAdditionalCost() As Double
        Get
            If Not IsAffected Then
                Return m_OtherAdditionalCost
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                ' As with every other property, an expression already registered for
                ' OtherAdditionalCost blocks a literal assignment before any state changes.
                If ExpressionParams.ContainsKey("@param_OtherAdditionalCost") Then
                    Throw New Fennoren.ExpressionFoundException("OtherAdditionalCost")
                End If

                m_OtherAdditionalCost = Value
                Me.DirtyFields("OtherAdditionalCost") = "OtherAdditionalCost"
                Me.AssignmentParams.Item("@param_OtherAdditionalCost") = Value
            Else
                Throw (New Fennoren.DShopaid.NoCurrentTempSaveHeaderForPurchaseException)
            End If
        End Set
    End Property

#End Region

#Region " Constructors for TempSaveHeaderForPurchase "

    ''' <summary>
    ''' Builds an instance with all fields at their defaults; nothing is read until
    ''' SetFieldValuesToFieldMembers or the setters fill them. When Transaction is omitted it
    ''' reaches the base constructor as Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' MyBase.New must be the first statement, so the base constructor runs to completion
        ' before Table is assigned on the next line.
        MyBase.New(Connection, Transaction)

        ' The same table name is used for every derived class. It must match the table whose
        ' column names SetFieldValuesToFieldMembers reads.
        Me.Table = "TempSaveHeaderForPurchase"


    End Sub

    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired go to the base constructor unchanged;
    ''' IsLockRequired is False and Transaction is Nothing when the caller leaves them out.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Because this call precedes the Table assignment, any work the base constructor does with
        ' Condition happens before this class has set Table.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Uses the same table name as the other constructor, so both paths produce objects bound
        ' to the same table.
        Me.Table = "TempSaveHeaderForPurchase"


    End Sub

#End Region

#Region " Methods for TempSaveHeaderForPurchase "

    ''' <summary>
    ''' Copies the current reader row into the private fields, bypassing the properties. Nothing is
    ''' added to DirtyFields or AssignmentParams, and neither IsAffected nor ExpressionParams is
    ''' checked. The reader must already sit on a row. Columns are found by name, so their order in
    ''' the query does not matter, but all 49 names must be present.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are copied one after another with no rollback. If one fails, fields read earlier
        ' keep their new values and those after it keep whatever they held before.
        Try

            ' A NULL column leaves the field untouched rather than reset. On an instance loaded a
            ' second time, a NULL keeps the first row's value. GetOrdinal is called twice for each
            ' column, once here and once in the read below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then

                ' CType from Object to Integer follows VB conversion rules: a boxed Int64 or
                ' Decimal is narrowed, fractions round half to even (2.5 becomes 2, 3.5 becomes
                ' 4), and a value outside Int32 range throws OverflowException.
                m_Ponumber = CType(Reader.GetValue(Reader.GetOrdinal("Ponumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then

                ' A boxed DateTime is unboxed with its time part intact; a string column value
                ' would instead be parsed using the current culture.
                m_Podate = CType(Reader.GetValue(Reader.GetOrdinal("Podate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then

                m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then

                m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then

                ' CType to String turns a non-string column value, such as the number 15, into its
                ' text form "15".
                m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then

                ' A Decimal or Single column value is widened to Double; a Decimal such as 12.345
                ' becomes the nearest Double, which may show extra digits after arithmetic.
                m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then

                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then

                m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then

                m_Invoicenumber = CType(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then

                m_Invoiceamount = CType(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then

                m_Invoicedate = CType(Reader.GetValue(Reader.GetOrdinal("Invoicedate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then

                m_Duedate = CType(Reader.GetValue(Reader.GetOrdinal("Duedate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then

                m_Grossamount = CType(Reader.GetValue(Reader.GetOrdinal("Grossamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then

                m_Netamount = CType(Reader.GetValue(Reader.GetOrdinal("Netamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then

                m_Nettax = CType(Reader.GetValue(Reader.GetOrdinal("Nettax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then

                m_Otherdebits = CType(Reader.GetValue(Reader.GetOrdinal("Otherdebits")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then

                m_Othercredits = CType(Reader.GetValue(Reader.GetOrdinal("Othercredits")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then

                m_Invoicestatus = CType(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then

                m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then

                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then

                m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then

                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then

                m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then

                m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then

                m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then

                ' Same Integer conversion as Ponumber; a bigint count above Int32 range throws
                ' OverflowException here.
                m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then

                m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then

                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then

                m_Rod = CType(Reader.GetValue(Reader.GetOrdinal("Rod")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then

                m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then

                m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then

                ' CType to Byte throws OverflowException when the stored number is below 0 or
                ' above 255, for example a smallint holding 256.
                m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then

                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then

                ' CType to Boolean gives False for a numeric 0 and True for any other number, so a
                ' stored 2 reads back as True.
                m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then

                ' The Byte conversion rules apply here too, so a TempSaveTag above 255 in the
                ' database aborts the whole load at this column.
                m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then

                m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then

                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then

                m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then

                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then

                m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then

                m_OverAllMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PoBased")) Then

                m_PoBased = CType(Reader.GetValue(Reader.GetOrdinal("PoBased")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then

                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then

                m_POTransNo = CType(Reader.GetValue(Reader.GetOrdinal("POTransNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then

                m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then

                m_TotMarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then

                m_TotMarginValue = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then

                m_ProductionCentreCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherAdditionalCost")) Then

                ' The last copy; a derived override that reads more columns should call this
                ' method first so these fields are filled before its own.
                m_OtherAdditionalCost = CType(Reader.GetValue(Reader.GetOrdinal("OtherAdditionalCost")), Double)
            End If

        Catch SetFieldValueException As Exception
            ' The exception is passed on unwrapped, so callers see the original type:
            ' IndexOutOfRangeException from GetOrdinal for a missing column, or
            ' InvalidCastException or OverflowException from a CType.
            Throw (SetFieldValueException)
        End Try
    End Sub

#End Region

End Class
