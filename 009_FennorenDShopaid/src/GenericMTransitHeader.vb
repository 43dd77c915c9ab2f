' Holds one MTransitHeader record as typed private fields behind public properties, and tracks
' which of those values the caller changes. The two protected constructors pass the connection, an
' optional transaction and, in one case, a condition and a lock flag to GenericWrapper, then set
' Table to "MTransitHeader". SetFieldValuesToFieldMembers fills the fields from the current row of
' an IDataReader and skips null columns. Every getter and setter throws while the inherited
' IsAffected flag is True. Every setter stores the value, records the column in DirtyFields and
' queues the value in AssignmentParams under "@param_" plus the column name.
Option Explicit On

Imports System.Data

''' <summary>
''' This class is designed to wrap around a table or view. If you are very sure that you will be involving in more
''' advanced processing of records in the table and views, please consider using a class wrapper instead!
''' </summary>
''' <remarks>This class file is provided as a resource based approach in dealing with the table and views, 
''' but also, more importantly for creating class wrappers. It is recommended that you do not use this approach if there is
''' substantial record processing by this class.</remarks>
<Serializable()> _
Public MustInherit Class GenericMTransitHeader
    Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' Integer fields start at 0, and a null column on load leaves them at 0. So reading 0 from
    ''' Ponumber or Grnnumber does not tell a stored zero from a missing value.
    ''' </summary>
    Private m_Ponumber, m_Grnnumber As Integer
    ''' <summary>
    ''' Date fields start at Date.MinValue. A null column on load leaves that value, or one assigned
    ''' earlier, in place, so a missing cancellation or due date looks the same as a default date.
    ''' </summary>
    Private m_Podate, m_Grndate, m_Invoicedate, m_Duedate, m_Cancelleddate, m_Transactiontime, m_Cancelledtime As Date
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, until a setter or a non-null column
    ''' assigns them. Code that calls string methods on these properties must allow for Nothing.
    ''' </summary>
    Private m_Suppliercode, m_Invoicenumber, m_Invoicestatus, m_Remarks, m_UserName, m_Usercancelled, m_InvoiceSeries, m_Mode, m_DivisionCode, m_TransNo, m_POTransNo As String
    ''' <summary>
    ''' Money values are held as Double, so sums and differences of them carry binary floating-point
    ''' rounding. Like the other numeric fields, they start at 0.
    ''' </summary>
    Private m_Discountpercentage, m_Discountamount, m_ProductDiscount, m_Invoiceamount As Double
    ''' <summary>
    ''' No field here is derived from another. Gross, net, tax, other debits, other credits and Rod
    ''' are each held and set on their own.
    ''' </summary>
    Private m_Grossamount, m_Netamount, m_Nettax, m_Otherdebits, m_Othercredits, m_Rod As Double
    ''' <summary>
    ''' These three Integers are read and written exactly like the others. Nothing in this class
    ''' increments ModifyNumber or counts items on its own.
    ''' </summary>
    Private m_Totalitems, m_Locationid, m_ModifyNumber As Integer
    ''' <summary>
    ''' Quantities and the margin are Double, so fractional values such as 2.5 are kept within the
    ''' precision of Double.
    ''' </summary>
    Private m_Totalquantity, m_TotalFreeQty, m_OverAllMargin As Double
    ''' <summary>
    ''' Byte fields hold only 0 to 255. A database value outside that range makes the runtime
    ''' conversion in SetFieldValuesToFieldMembers throw OverflowException.
    ''' </summary>
    Private m_ReturnType, m_SeriesTransID, m_TempSaveTag As Byte
    ''' <summary>
    ''' Boolean fields start False. On load, a numeric column converts 0 to False and any other
    ''' number to True.
    ''' </summary>
    Private m_PaymentMode, m_DcSaveTag, m_TransItSaveTag, m_PoBased, m_TransactionValidity As Boolean
#End Region

    Public Property Ponumber() As Integer
        Get
            ' The getter reads only the cached field and never the database, so it shows whichever
            ' value was loaded or set last. While IsAffected is True it throws
            ' NoCurrentMTransitHeaderException instead of returning the field.
            If Not IsAffected Then
                Return m_Ponumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The same IsAffected test guards the setter, so when it is True no field, dirty mark
            ' or parameter is touched.
            If Not IsAffected Then
                ' The ExpressionParams check runs before any state changes. A refused set
                ' therefore leaves m_Ponumber, DirtyFields and AssignmentParams exactly as they
                ' were, and the setter never adds an assignment entry beside an existing
                ' expression entry for the same column.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    ' The exception is given the property name "Ponumber", not the parameter key
                    ' "@param_Ponumber".
                    Throw New ExpressionFoundException("Ponumber")
                Else
                    ' The field is written first, so the getter returns the new value at once,
                    ' before anything is sent to the database.
                    m_Ponumber = Value
                    ' The entry is keyed by column name, so setting Ponumber twice writes the same
                    ' key again instead of adding a new name.
                    DirtyFields("Ponumber") = "Ponumber"
                    ' The parameter holds the latest value only. Setting 5 and then 7 leaves 7
                    ' under "@param_Ponumber".
                    AssignmentParams("@param_Ponumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Podate follows the Ponumber pattern for a Date. Until it is set, or loaded from a non-null
    ''' column, it reads as Date.MinValue.
    ''' </summary>
    Public Property Podate() As Date
        Get
            If Not IsAffected Then
                Return m_Podate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New ExpressionFoundException("Podate")
                Else
                    m_Podate = Value
                    DirtyFields("Podate") = "Podate"
                    ' The Date goes into the parameter exactly as passed, time of day included. A
                    ' value carrying a time keeps that time in the queued assignment.
                    AssignmentParams("@param_Podate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Grnnumber is an Integer, so reading it before any load or set returns 0.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields("Grnnumber") = "Grnnumber"
                    ' The setter does not compare against the old value. Setting Grnnumber to the
                    ' value it already holds, such as 0 on a fresh object, still marks it dirty
                    ' and queues a parameter.
                    AssignmentParams("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Grndate is a Date handled like Podate. No check ties it to Podate, so a goods receipt date
    ''' earlier than the order date is accepted.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    AssignmentParams("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Suppliercode is a String. The setter accepts Nothing and stores it unchanged in both the
    ''' field and the parameter, with no trimming or case change.
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    m_Suppliercode = Value
                    DirtyFields("Suppliercode") = "Suppliercode"
                    AssignmentParams("@param_Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Discountpercentage is a Double with no range check, so values such as 150 or -5 are stored
    ''' and queued unchanged.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    m_Discountpercentage = Value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams("@param_Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Discountamount is not linked to Discountpercentage in this class. Setting either one leaves
    ''' the other, and any amount field, untouched.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductDiscount is a third, separate discount value. No total in this class is recomputed
    ''' when it changes.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    Throw New ExpressionFoundException("ProductDiscount")
                Else
                    m_ProductDiscount = Value
                    DirtyFields("ProductDiscount") = "ProductDiscount"
                    AssignmentParams("@param_ProductDiscount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicenumber is a String. A numeric column loaded into it converts to text, so a stored
    ''' 1042 reads back as "1042".
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not IsAffected Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                Else
                    m_Invoicenumber = Value
                    DirtyFields("Invoicenumber") = "Invoicenumber"
                    AssignmentParams("@param_Invoicenumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoiceamount is a Double kept apart from Grossamount and Netamount. None of these is
    ''' checked against the others.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not IsAffected Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                Else
                    m_Invoiceamount = Value
                    DirtyFields("Invoiceamount") = "Invoiceamount"
                    AssignmentParams("@param_Invoiceamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicedate is a Date with the same Date.MinValue default as the other dates.
    ''' </summary>
    Public Property Invoicedate() As Date
        Get
            If Not IsAffected Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                Else
                    m_Invoicedate = Value
                    DirtyFields("Invoicedate") = "Invoicedate"
                    AssignmentParams("@param_Invoicedate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Duedate is not checked against Invoicedate, so a due date before the invoice date is
    ''' accepted.
    ''' </summary>
    Public Property Duedate() As Date
        Get
            If Not IsAffected Then
                Return m_Duedate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                Else
                    m_Duedate = Value
                    DirtyFields("Duedate") = "Duedate"
                    AssignmentParams("@param_Duedate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Grossamount is stored as given. This class does not derive Netamount from it, the discounts,
    ''' Nettax, Otherdebits or Othercredits, so each total has to be set explicitly when it should
    ''' change.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not IsAffected Then
                Return m_Grossamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                Else
                    m_Grossamount = Value
                    DirtyFields("Grossamount") = "Grossamount"
                    AssignmentParams("@param_Grossamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Netamount is an independent Double. Changing Grossamount or any discount does not change it.
    ''' </summary>
    Public Property Netamount() As Double
        Get
            If Not IsAffected Then
                Return m_Netamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                Else
                    m_Netamount = Value
                    DirtyFields("Netamount") = "Netamount"
                    AssignmentParams("@param_Netamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nettax is a Double with no sign check, so a negative tax is stored as given.
    ''' </summary>
    Public Property Nettax() As Double
        Get
            If Not IsAffected Then
                Return m_Nettax
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                Else
                    m_Nettax = Value
                    DirtyFields("Nettax") = "Nettax"
                    AssignmentParams("@param_Nettax") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Otherdebits is a Double that is queued on its own and never folded into any total here.
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                Else
                    m_Otherdebits = Value
                    DirtyFields("Otherdebits") = "Otherdebits"
                    AssignmentParams("@param_Otherdebits") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Othercredits mirrors Otherdebits, with no sign check and no effect on Netamount.
    ''' </summary>
    Public Property Othercredits() As Double
        Get
            If Not IsAffected Then
                Return m_Othercredits
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                Else
                    m_Othercredits = Value
                    DirtyFields("Othercredits") = "Othercredits"
                    AssignmentParams("@param_Othercredits") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicestatus is stored verbatim. The setter checks no list of allowed values, so any
    ''' string, including Nothing, is queued.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not IsAffected Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                Else
                    m_Invoicestatus = Value
                    DirtyFields("Invoicestatus") = "Invoicestatus"
                    AssignmentParams("@param_Invoicestatus") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Cancelleddate does not touch Invoicestatus, Usercancelled or Cancelledtime. Each of
    ''' those is marked dirty only when its own setter runs.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    m_Cancelleddate = Value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams("@param_Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Remarks has no length check here, and the string is queued in full.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Transactiontime is a Date whose time of day is kept both in the field and in the parameter.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName is a String that is stored and queued without validation.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Usercancelled is a String, not a flag. It is independent of Cancelleddate and Cancelledtime.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    m_Usercancelled = Value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams("@param_Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cancelledtime is a separate Date from Cancelleddate, so each must be set on its own.
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    m_Cancelledtime = Value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams("@param_Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceSeries is a String and is not linked to the Byte SeriesTransID. Setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totalitems is an Integer that is set directly. Nothing here counts records to produce it.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    m_Totalitems = Value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams("@param_Totalitems") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totalquantity is a Double, so fractional quantities are accepted. TotalFreeQty is neither
    ''' added to it nor taken from it.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    m_Totalquantity = Value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams("@param_Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Locationid is an Integer with no range check, so 0 and negative values are stored as given.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rod is a Double with no range or sign check, handled exactly like the other amounts.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not IsAffected Then
                Return m_Rod
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New ExpressionFoundException("Rod")
                Else
                    m_Rod = Value
                    DirtyFields("Rod") = "Rod"
                    AssignmentParams("@param_Rod") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mode is a String stored as given, with no fixed set of values checked here.
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    DirtyFields("Mode") = "Mode"
                    AssignmentParams("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifyNumber changes only through this setter or a load. Saving or setting other properties
    ''' does not increment it in this class.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw New ExpressionFoundException("ModifyNumber")
                Else
                    m_ModifyNumber = Value
                    DirtyFields("ModifyNumber") = "ModifyNumber"
                    AssignmentParams("@param_ModifyNumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReturnType is a Byte, so only 0 to 255 can reach the setter. Passing a larger Integer fails
    ''' in the implicit conversion at the call, before the IsAffected check runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    m_ReturnType = Value
                    DirtyFields("ReturnType") = "ReturnType"
                    AssignmentParams("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SeriesTransID is a Byte with the same 0 to 255 limit as ReturnType.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaymentMode is a Boolean. Its getter returns False until it is set or loaded from a non-null
    ''' column.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempSaveTag is a Byte, unlike DcSaveTag and TransItSaveTag which are Boolean. Any value from
    ''' 0 to 255 is accepted.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not IsAffected Then
                Return m_TempSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    m_TempSaveTag = Value
                    DirtyFields("TempSaveTag") = "TempSaveTag"
                    AssignmentParams("@param_TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DcSaveTag is a Boolean that defaults to False and is set independently of the other save
    ''' tags.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_DcSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields("DcSaveTag") = "DcSaveTag"
                    AssignmentParams("@param_DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is a String stored and queued without trimming or validation.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransItSaveTag is a Boolean that is not tied to TempSaveTag or DcSaveTag in this class.
    ''' </summary>
    Public Property TransItSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransItSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
                    Throw New ExpressionFoundException("TransItSaveTag")
                Else
                    m_TransItSaveTag = Value
                    DirtyFields("TransItSaveTag") = "TransItSaveTag"
                    AssignmentParams("@param_TransItSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is a String, so numeric transaction numbers from the database arrive as text.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentMTransitHeaderException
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
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalFreeQty is a Double kept apart from Totalquantity. Neither value includes the other
    ''' here.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    m_TotalFreeQty = Value
                    DirtyFields("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams("@param_TotalFreeQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OverAllMargin is a Double set directly and not computed from any amount in this class.
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not IsAffected Then
                Return m_OverAllMargin
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
                    Throw New ExpressionFoundException("OverAllMargin")
                Else
                    m_OverAllMargin = Value
                    DirtyFields("OverAllMargin") = "OverAllMargin"
                    AssignmentParams("@param_OverAllMargin") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting PoBased to True does not require Ponumber, Podate or POTransNo to be set, and does
    ''' not set them.
    ''' </summary>
    Public Property PoBased() As Boolean
        Get
            If Not IsAffected Then
                Return m_PoBased
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoBased") Then
                    Throw New ExpressionFoundException("PoBased")
                Else
                    m_PoBased = Value
                    DirtyFields("PoBased") = "PoBased"
                    AssignmentParams("@param_PoBased") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionValidity is a Boolean that defaults to False. Nothing here sets it from the other
    ''' values.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' POTransNo is a String kept apart from the Integer Ponumber. Neither is derived from the
    ''' other.
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not IsAffected Then
                Return m_POTransNo
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTransNo") Then
                    Throw New ExpressionFoundException("POTransNo")
                Else
                    m_POTransNo = Value
                    DirtyFields("POTransNo") = "POTransNo"
                    AssignmentParams("@param_POTransNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used by derived classes to work with the table without a condition. Transaction defaults to
    ''' Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The base constructor runs first, so Table is assigned only after it has returned.
        Table = "MTransitHeader"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired, which defaults to False, to the base constructor
    ''' unchanged. This class does not read either value itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only after the base constructor has returned.
        Table = "MTransitHeader"
    End Sub


    ''' <summary>
    ''' Copies the non-null column values of the reader's current record
    ''' into the field members.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is read by name, so the reader's column order does not matter. Every listed
        ' column must still exist in the result set. The fields are assigned in the order listed,
        ' and a field whose column is null keeps its earlier value, which is the type default on a
        ' fresh object or the last loaded or set value if the method runs again.
        Try
            ' GetOrdinal is called before IsDBNull, so a missing column throws before any null
            ' test. Ponumber's value is then converted from Object to Integer at run time.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then
                ' The Object from GetValue is converted to Integer by the runtime. A fractional
                ' value is rounded to the nearest even integer on a tie: 12.5 becomes 12 and 13.5
                ' becomes 14.
                m_Ponumber = Reader.GetValue(Reader.GetOrdinal("Ponumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then
                ' A Date column converts directly. A text column would be parsed as a date under
                ' the current culture.
                m_Podate = Reader.GetValue(Reader.GetOrdinal("Podate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                m_Grnnumber = Reader.GetValue(Reader.GetOrdinal("Grnnumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                m_Grndate = Reader.GetValue(Reader.GetOrdinal("Grndate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' Any non-null value converts to its string form here, so a numeric supplier code
                ' of 17 becomes "17".
                m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                ' A decimal column value such as 12.75 converts to the Double 12.75, within Double
                ' precision.
                m_Discountpercentage = Reader.GetValue(Reader.GetOrdinal("Discountpercentage"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                m_ProductDiscount = Reader.GetValue(Reader.GetOrdinal("ProductDiscount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then
                m_Invoicenumber = Reader.GetValue(Reader.GetOrdinal("Invoicenumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then
                m_Invoiceamount = Reader.GetValue(Reader.GetOrdinal("Invoiceamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then
                m_Invoicedate = Reader.GetValue(Reader.GetOrdinal("Invoicedate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then
                m_Duedate = Reader.GetValue(Reader.GetOrdinal("Duedate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then
                m_Grossamount = Reader.GetValue(Reader.GetOrdinal("Grossamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then
                m_Netamount = Reader.GetValue(Reader.GetOrdinal("Netamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then
                m_Nettax = Reader.GetValue(Reader.GetOrdinal("Nettax"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then
                m_Otherdebits = Reader.GetValue(Reader.GetOrdinal("Otherdebits"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then
                m_Othercredits = Reader.GetValue(Reader.GetOrdinal("Othercredits"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then
                m_Invoicestatus = Reader.GetValue(Reader.GetOrdinal("Invoicestatus"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                m_Cancelleddate = Reader.GetValue(Reader.GetOrdinal("Cancelleddate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = Reader.GetValue(Reader.GetOrdinal("Usercancelled"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                m_Cancelledtime = Reader.GetValue(Reader.GetOrdinal("Cancelledtime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                ' Totalitems is an Integer. A value beyond Integer range throws OverflowException
                ' and stops the load at this column.
                m_Totalitems = Reader.GetValue(Reader.GetOrdinal("Totalitems"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = Reader.GetValue(Reader.GetOrdinal("Totalquantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then
                m_Rod = Reader.GetValue(Reader.GetOrdinal("Rod"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = Reader.GetValue(Reader.GetOrdinal("Mode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
                m_ModifyNumber = Reader.GetValue(Reader.GetOrdinal("ModifyNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' ReturnType is a Byte, so a stored 300 or -1 throws OverflowException here.
                m_ReturnType = Reader.GetValue(Reader.GetOrdinal("ReturnType"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                ' PaymentMode converts to Boolean: a bit or numeric 1 gives True and 0 gives
                ' False.
                m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then
                ' TempSaveTag is a Byte, so it follows the same 0 to 255 limit as ReturnType and
                ' SeriesTransID.
                m_TempSaveTag = Reader.GetValue(Reader.GetOrdinal("TempSaveTag"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then
                m_DcSaveTag = Reader.GetValue(Reader.GetOrdinal("DcSaveTag"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then
                m_TransItSaveTag = Reader.GetValue(Reader.GetOrdinal("TransItSaveTag"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = Reader.GetValue(Reader.GetOrdinal("TotalFreeQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then
                m_OverAllMargin = Reader.GetValue(Reader.GetOrdinal("OverAllMargin"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PoBased")) Then
                m_PoBased = Reader.GetValue(Reader.GetOrdinal("PoBased"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then
                ' POTransNo is the last column read. When it is null, m_POTransNo keeps its
                ' current value, which is Nothing on a fresh object.
                m_POTransNo = Reader.GetValue(Reader.GetOrdinal("POTransNo"))
            End If

        Catch ex As Exception
            ' Any exception from GetOrdinal, GetValue or a conversion goes back to the caller.
            ' Fields assigned before the failing column keep their new values, so the object may
            ' hold a partly loaded record.
            Throw ex
        End Try 'end of field value retrieval block
    End Sub
End Class
