' Maps one row of the H_IndentInformation table onto 51 typed private fields and exposes each
' column through a guarded read-write property. Data arrives through SetFieldValuesToFieldMembers,
' which copies every non-null reader column straight into its field without marking anything as
' changed. Data leaves through the property setters: each one stores the value, records the bare
' column name in DirtyFields and the value in AssignmentParams under an "@param_" key. Every
' getter and setter first checks IsAffected and throws NoCurrentH_IndentInformationException when
' it is True. Each setter also refuses a column whose "@param_" key is already present in
' ExpressionParams.
Imports System
Imports System.Data


<Serializable()> Public MustInherit Class GenericH_IndentInformation
    Inherits GenericWrapper

#Region " Private variables "
    ''' <summary>
    ''' These are the backing fields, one per column. They are written by the property setters and
    ''' by SetFieldValuesToFieldMembers. Until either of those runs, each field holds its type's
    ''' default: 0 for the numeric types, Nothing for strings, False for Booleans and
    ''' DateTime.MinValue for dates.
    ''' </summary>
    Private m_Ponumber As Integer
    Private m_Podate As DateTime
    Private m_Grnnumber As Integer
    Private m_Grndate As DateTime
    Private m_Suppliercode As String
    ''' <summary>
    ''' The discount, amount, tax, debit, credit and margin fields are Double rather than Decimal,
    ''' so they carry binary rounding. For example, 0.1 + 0.2 evaluates to 0.30000000000000004
    ''' rather than exactly 0.3.
    ''' </summary>
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    Private m_Invoicedate As DateTime
    Private m_Duedate As DateTime
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Invoicestatus As String
    Private m_Cancelleddate As DateTime
    Private m_Remarks As String
    Private m_Transactiontime As DateTime
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As DateTime
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_TotalFreeQty As Double
    Private m_Locationid As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' ReturnType, SeriesTransID and BatchLocked are Byte, so they can only hold 0 to 255. A loaded
    ''' column value outside that range makes CType in the loader throw an OverflowException.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' The four Boolean fields are PaymentMode, TransactionValidity, FAUpdatedStatus and
    ''' FACancelledStatus. They start as False, and they keep False (or an earlier loaded value)
    ''' when their column is DBNull.
    ''' </summary>
    Private m_PaymentMode As Boolean
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_DivisionCode As String
    Private m_OverAllMargin As Double
    Private m_CreditNoteValue As Double
    Private m_DebitNoteValue As Double
    Private m_StoreCode As Integer
    Private m_PrintCount As Integer
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As DateTime
    Private m_BatchReleasedUser As String
    Private m_POTransNo As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_CancelRemark As String
    Private m_TotMarginPercentage As Double
    Private m_TotMarginValue As Double
#End Region

#Region " Properties "
    Public Property Ponumber() As Integer
        Get
            ' While IsAffected is True, the stored value is not returned at all;
            ' NoCurrentH_IndentInformationException is thrown instead, even if the field was
            ' loaded earlier.
            If Not Me.IsAffected Then
                Return m_Ponumber
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. So when both conditions hold, the
            ' caller gets NoCurrentH_IndentInformationException, not ExpressionFoundException.
            If Not Me.IsAffected Then
                ' An existing ExpressionParams entry under the same "@param_" key blocks a plain
                ' value, so one column is never given both. This works only because the key string
                ' here matches the AssignmentParams key on the lines below exactly.
                If Not Me.ExpressionParams.ContainsKey("@param_Ponumber") Then
                    ' The field is written before the bookkeeping, and there is no comparison with
                    ' the old value. Assigning 5 when Ponumber already holds 5 still marks the
                    ' column dirty and re-records the parameter.
                    m_Ponumber = Value
                    ' DirtyFields uses the bare column name as both key and value, while
                    ' AssignmentParams uses the "@param_" form. Renaming a column means changing
                    ' both strings, the exception argument and the loader's GetOrdinal name.
                    Me.DirtyFields.Item("Ponumber") = "Ponumber"
                    ' The value recorded here is the same Integer just stored in m_Ponumber, so
                    ' the field and its parameter agree until the next assignment.
                    Me.AssignmentParams.Item("@param_Ponumber") = Value
                Else
                    ' The exception is given the bare column name, matching the DirtyFields key
                    ' rather than the "@param_" key.
                    Throw New ExpressionFoundException("Ponumber")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column. A date that was never loaded, or whose column was DBNull, reads back as
    ''' DateTime.MinValue, so a caller cannot tell "missing" from "not loaded" by the value alone.
    ''' </summary>
    Public Property Podate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Podate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Podate") Then
                    m_Podate = Value
                    Me.DirtyFields.Item("Podate") = "Podate"
                    Me.AssignmentParams.Item("@param_Podate") = Value
                Else
                    Throw New ExpressionFoundException("Podate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column. A DBNull column does not reset the field: it keeps 0, or whatever an earlier
    ''' load or assignment left there, because the loader skips nulls instead of clearing them.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    m_Grnnumber = Value
                    Me.DirtyFields.Item("Grnnumber") = "Grnnumber"
                    Me.AssignmentParams.Item("@param_Grnnumber") = Value
                Else
                    Throw New ExpressionFoundException("Grnnumber")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column. The setter keeps the time-of-day part unchanged; nothing here truncates a
    ''' value to midnight.
    ''' </summary>
    Public Property Grndate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Grndate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Grndate") Then
                    m_Grndate = Value
                    Me.DirtyFields.Item("Grndate") = "Grndate"
                    Me.AssignmentParams.Item("@param_Grndate") = Value
                Else
                    Throw New ExpressionFoundException("Grndate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    Public Property Suppliercode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    m_Suppliercode = Value
                    Me.DirtyFields.Item("Suppliercode") = "Suppliercode"
                    Me.AssignmentParams.Item("@param_Suppliercode") = Value
                Else
                    Throw New ExpressionFoundException("Suppliercode")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column with no range check, so values such as -5 or 150 are accepted as given.
    ''' Nothing here keeps this percentage consistent with Discountamount.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    m_Discountpercentage = Value
                    Me.DirtyFields.Item("Discountpercentage") = "Discountpercentage"
                    Me.AssignmentParams.Item("@param_Discountpercentage") = Value
                Else
                    Throw New ExpressionFoundException("Discountpercentage")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of Discountpercentage. Setting a percentage of 10 on a Grossamount of
    ''' 200 does not change this field; it stays at whatever was last loaded or assigned.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Discountamount") Then
                    m_Discountamount = Value
                    Me.DirtyFields.Item("Discountamount") = "Discountamount"
                    Me.AssignmentParams.Item("@param_Discountamount") = Value
                Else
                    Throw New ExpressionFoundException("Discountamount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column. A decimal column loaded through CType becomes the nearest binary Double, so
    ''' exact equality checks after a round trip can fail.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    m_ProductDiscount = Value
                    Me.DirtyFields.Item("ProductDiscount") = "ProductDiscount"
                    Me.AssignmentParams.Item("@param_ProductDiscount") = Value
                Else
                    Throw New ExpressionFoundException("ProductDiscount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column, so a value such as "00123" keeps its leading zeros. If the reader column is
    ''' numeric, CType turns 123 into "123" when loading.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    m_Invoicenumber = Value
                    Me.DirtyFields.Item("Invoicenumber") = "Invoicenumber"
                    Me.AssignmentParams.Item("@param_Invoicenumber") = Value
                Else
                    Throw New ExpressionFoundException("Invoicenumber")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column. Summing many invoice amounts in Double accumulates rounding error that a
    ''' Decimal sum would not.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    m_Invoiceamount = Value
                    Me.DirtyFields.Item("Invoiceamount") = "Invoiceamount"
                    Me.AssignmentParams.Item("@param_Invoiceamount") = Value
                Else
                    Throw New ExpressionFoundException("Invoiceamount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column. Any value, including DateTime.MinValue, is accepted and marked dirty.
    ''' </summary>
    Public Property Invoicedate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    m_Invoicedate = Value
                    Me.DirtyFields.Item("Invoicedate") = "Invoicedate"
                    Me.AssignmentParams.Item("@param_Invoicedate") = Value
                Else
                    Throw New ExpressionFoundException("Invoicedate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column with no ordering check against Invoicedate. A due date earlier than the
    ''' invoice date is stored and recorded like any other.
    ''' </summary>
    Public Property Duedate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Duedate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Duedate") Then
                    m_Duedate = Value
                    Me.DirtyFields.Item("Duedate") = "Duedate"
                    Me.AssignmentParams.Item("@param_Duedate") = Value
                Else
                    Throw New ExpressionFoundException("Duedate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Plain stored value. It is not derived from Totalquantity, the discounts or any other field,
    ''' so callers must compute and assign it themselves.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Grossamount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Grossamount") Then
                    m_Grossamount = Value
                    Me.DirtyFields.Item("Grossamount") = "Grossamount"
                    Me.AssignmentParams.Item("@param_Grossamount") = Value
                Else
                    Throw New ExpressionFoundException("Grossamount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not computed from Grossamount, Discountamount or Nettax. Each of these totals is assigned
    ''' separately, and each assignment marks only its own column dirty.
    ''' </summary>
    Public Property Netamount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Netamount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Netamount") Then
                    m_Netamount = Value
                    Me.DirtyFields.Item("Netamount") = "Netamount"
                    Me.AssignmentParams.Item("@param_Netamount") = Value
                Else
                    Throw New ExpressionFoundException("Netamount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    Public Property Nettax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Nettax
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Nettax") Then
                    m_Nettax = Value
                    Me.DirtyFields.Item("Nettax") = "Nettax"
                    Me.AssignmentParams.Item("@param_Nettax") = Value
                Else
                    Throw New ExpressionFoundException("Nettax")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column. Negative values are accepted, and nothing ties this field to Othercredits.
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    m_Otherdebits = Value
                    Me.DirtyFields.Item("Otherdebits") = "Otherdebits"
                    Me.AssignmentParams.Item("@param_Otherdebits") = Value
                Else
                    Throw New ExpressionFoundException("Otherdebits")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column stored independently of Otherdebits; the two are never netted against each
    ''' other here.
    ''' </summary>
    Public Property Othercredits() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Othercredits
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Othercredits") Then
                    m_Othercredits = Value
                    Me.DirtyFields.Item("Othercredits") = "Othercredits"
                    Me.AssignmentParams.Item("@param_Othercredits") = Value
                Else
                    Throw New ExpressionFoundException("Othercredits")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free-form String. No set of allowed status values is checked, so any text, empty string or
    ''' Nothing is stored and recorded.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not Me.IsAffected Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    m_Invoicestatus = Value
                    Me.DirtyFields.Item("Invoicestatus") = "Invoicestatus"
                    Me.AssignmentParams.Item("@param_Invoicestatus") = Value
                Else
                    Throw New ExpressionFoundException("Invoicestatus")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column kept separately from Cancelledtime. Setting one leaves the other untouched.
    ''' </summary>
    Public Property Cancelleddate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    m_Cancelleddate = Value
                    Me.DirtyFields.Item("Cancelleddate") = "Cancelleddate"
                    Me.AssignmentParams.Item("@param_Cancelleddate") = Value
                Else
                    Throw New ExpressionFoundException("Cancelleddate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column with no length check. An over-long value is accepted here and only fails, if
    ''' at all, wherever AssignmentParams is later used.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    m_Remarks = Value
                    Me.DirtyFields.Item("Remarks") = "Remarks"
                    Me.AssignmentParams.Item("@param_Remarks") = Value
                Else
                    Throw New ExpressionFoundException("Remarks")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not filled in automatically. It remains DateTime.MinValue until a load supplies it or a
    ''' caller assigns it.
    ''' </summary>
    Public Property Transactiontime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    m_Transactiontime = Value
                    Me.DirtyFields.Item("Transactiontime") = "Transactiontime"
                    Me.AssignmentParams.Item("@param_Transactiontime") = Value
                Else
                    Throw New ExpressionFoundException("Transactiontime")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column. Nothing here fills it from the current user; it must be assigned explicitly.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    m_UserName = Value
                    Me.DirtyFields.Item("UserName") = "UserName"
                    Me.AssignmentParams.Item("@param_UserName") = Value
                Else
                    Throw New ExpressionFoundException("UserName")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column stored separately from UserName and CancelRemark. Setting it does not change
    ''' Invoicestatus or any cancellation date.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not Me.IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    m_Usercancelled = Value
                    Me.DirtyFields.Item("Usercancelled") = "Usercancelled"
                    Me.AssignmentParams.Item("@param_Usercancelled") = Value
                Else
                    Throw New ExpressionFoundException("Usercancelled")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column independent of Cancelleddate. A caller that wants both recorded must assign
    ''' both.
    ''' </summary>
    Public Property Cancelledtime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    m_Cancelledtime = Value
                    Me.DirtyFields.Item("Cancelledtime") = "Cancelledtime"
                    Me.AssignmentParams.Item("@param_Cancelledtime") = Value
                Else
                    Throw New ExpressionFoundException("Cancelledtime")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column. It is not counted from any item list here, and no relation to Totalquantity
    ''' is enforced.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Totalitems") Then
                    m_Totalitems = Value
                    Me.DirtyFields.Item("Totalitems") = "Totalitems"
                    Me.AssignmentParams.Item("@param_Totalitems") = Value
                Else
                    Throw New ExpressionFoundException("Totalitems")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, so fractional quantities such as 2.5 are allowed. Totalitems, by contrast, is an
    ''' Integer.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    m_Totalquantity = Value
                    Me.DirtyFields.Item("Totalquantity") = "Totalquantity"
                    Me.AssignmentParams.Item("@param_Totalquantity") = Value
                Else
                    Throw New ExpressionFoundException("Totalquantity")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column kept apart from Totalquantity. Nothing adds or subtracts the two.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    m_TotalFreeQty = Value
                    Me.DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                    Me.AssignmentParams.Item("@param_TotalFreeQty") = Value
                Else
                    Throw New ExpressionFoundException("TotalFreeQty")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column with no lookup or validation. Zero, which is also the unloaded default, is
    ''' accepted.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Locationid") Then
                    m_Locationid = Value
                    Me.DirtyFields.Item("Locationid") = "Locationid"
                    Me.AssignmentParams.Item("@param_Locationid") = Value
                Else
                    Throw New ExpressionFoundException("Locationid")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column with the same guards as the amounts. No range or sign is checked.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rod
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Rod") Then
                    m_Rod = Value
                    Me.DirtyFields.Item("Rod") = "Rod"
                    Me.AssignmentParams.Item("@param_Rod") = Value
                Else
                    Throw New ExpressionFoundException("Rod")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    Public Property Mode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_Mode") Then
                    m_Mode = Value
                    Me.DirtyFields.Item("Mode") = "Mode"
                    Me.AssignmentParams.Item("@param_Mode") = Value
                Else
                    Throw New ExpressionFoundException("Mode")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column stored as given, with no trimming or case change.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not Me.IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    m_InvoiceSeries = Value
                    Me.DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    Me.AssignmentParams.Item("@param_InvoiceSeries") = Value
                Else
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte property, so a caller holding an Integer must narrow it first. A value such as 300
    ''' fails that conversion with an OverflowException before this setter runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_ReturnType") Then
                    m_ReturnType = Value
                    Me.DirtyFields.Item("ReturnType") = "ReturnType"
                    Me.AssignmentParams.Item("@param_ReturnType") = Value
                Else
                    Throw New ExpressionFoundException("ReturnType")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte column, range 0 to 255, with the same guards and recording as the others.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    m_SeriesTransID = Value
                    Me.DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams.Item("@param_SeriesTransID") = Value
                Else
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column. Its unloaded default is False, which looks the same as a stored False.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    m_PaymentMode = Value
                    Me.DirtyFields.Item("PaymentMode") = "PaymentMode"
                    Me.AssignmentParams.Item("@param_PaymentMode") = Value
                Else
                    Throw New ExpressionFoundException("PaymentMode")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column. A DBNull column leaves the previous value rather than clearing it to False.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    m_TransactionValidity = Value
                    Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams.Item("@param_TransactionValidity") = Value
                Else
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    m_TransNo = Value
                    Me.DirtyFields.Item("TransNo") = "TransNo"
                    Me.AssignmentParams.Item("@param_TransNo") = Value
                Else
                    Throw New ExpressionFoundException("TransNo")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column with no validation against any list of values.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    m_DivisionCode = Value
                    Me.DirtyFields.Item("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams.Item("@param_DivisionCode") = Value
                Else
                    Throw New ExpressionFoundException("DivisionCode")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column stored independently of TotMarginPercentage and TotMarginValue; none is
    ''' derived from another here.
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OverAllMargin
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_OverAllMargin") Then
                    m_OverAllMargin = Value
                    Me.DirtyFields.Item("OverAllMargin") = "OverAllMargin"
                    Me.AssignmentParams.Item("@param_OverAllMargin") = Value
                Else
                    Throw New ExpressionFoundException("OverAllMargin")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column independent of DebitNoteValue and of the invoice totals.
    ''' </summary>
    Public Property CreditNoteValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CreditNoteValue
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_CreditNoteValue") Then
                    m_CreditNoteValue = Value
                    Me.DirtyFields.Item("CreditNoteValue") = "CreditNoteValue"
                    Me.AssignmentParams.Item("@param_CreditNoteValue") = Value
                Else
                    Throw New ExpressionFoundException("CreditNoteValue")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column; a negative value is accepted.
    ''' </summary>
    Public Property DebitNoteValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DebitNoteValue
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_DebitNoteValue") Then
                    m_DebitNoteValue = Value
                    Me.DirtyFields.Item("DebitNoteValue") = "DebitNoteValue"
                    Me.AssignmentParams.Item("@param_DebitNoteValue") = Value
                Else
                    Throw New ExpressionFoundException("DebitNoteValue")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column stored independently of Locationid.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_StoreCode") Then
                    m_StoreCode = Value
                    Me.DirtyFields.Item("StoreCode") = "StoreCode"
                    Me.AssignmentParams.Item("@param_StoreCode") = Value
                Else
                    Throw New ExpressionFoundException("StoreCode")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing here increments the count. A caller reads it, adds one and assigns it back (2
    ''' becomes 3), which marks the column dirty like any other assignment.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
                    m_PrintCount = Value
                    Me.DirtyFields.Item("PrintCount") = "PrintCount"
                    Me.AssignmentParams.Item("@param_PrintCount") = Value
                Else
                    Throw New ExpressionFoundException("PrintCount")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte rather than Boolean, so any value from 0 to 255 is accepted. Code that reads it as a
    ''' flag has to decide itself which values count as locked.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    m_BatchLocked = Value
                    Me.DirtyFields.Item("BatchLocked") = "BatchLocked"
                    Me.AssignmentParams.Item("@param_BatchLocked") = Value
                Else
                    Throw New ExpressionFoundException("BatchLocked")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime column, independent of BatchLocked. Clearing the lock does not set this date.
    ''' </summary>
    Public Property BatchReleasedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    m_BatchReleasedDate = Value
                    Me.DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                    Me.AssignmentParams.Item("@param_BatchReleasedDate") = Value
                Else
                    Throw New ExpressionFoundException("BatchReleasedDate")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column with no link to UserName; it must be assigned separately.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    m_BatchReleasedUser = Value
                    Me.DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                    Me.AssignmentParams.Item("@param_BatchReleasedUser") = Value
                Else
                    Throw New ExpressionFoundException("BatchReleasedUser")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column kept separately from TransNo; nothing here checks that the two relate.
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_POTransNo
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_POTransNo") Then
                    m_POTransNo = Value
                    Me.DirtyFields.Item("POTransNo") = "POTransNo"
                    Me.AssignmentParams.Item("@param_POTransNo") = Value
                Else
                    Throw New ExpressionFoundException("POTransNo")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column with the same guards. Its default is False until loaded or set.
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
                    m_FAUpdatedStatus = Value
                    Me.DirtyFields.Item("FAUpdatedStatus") = "FAUpdatedStatus"
                    Me.AssignmentParams.Item("@param_FAUpdatedStatus") = Value
                Else
                    Throw New ExpressionFoundException("FAUpdatedStatus")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column independent of FAUpdatedStatus; both may be True at once.
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
                    m_FACancelledStatus = Value
                    Me.DirtyFields.Item("FACancelledStatus") = "FACancelledStatus"
                    Me.AssignmentParams.Item("@param_FACancelledStatus") = Value
                Else
                    Throw New ExpressionFoundException("FACancelledStatus")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column separate from Remarks, so cancellation text does not overwrite general
    ''' remarks.
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If Not Me.IsAffected Then
                Return m_CancelRemark
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    m_CancelRemark = Value
                    Me.DirtyFields.Item("CancelRemark") = "CancelRemark"
                    Me.AssignmentParams.Item("@param_CancelRemark") = Value
                Else
                    Throw New ExpressionFoundException("CancelRemark")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column. With no range check, a value such as 250 is stored as given.
    ''' </summary>
    Public Property TotMarginPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotMarginPercentage
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then
                    m_TotMarginPercentage = Value
                    Me.DirtyFields.Item("TotMarginPercentage") = "TotMarginPercentage"
                    Me.AssignmentParams.Item("@param_TotMarginPercentage") = Value
                Else
                    Throw New ExpressionFoundException("TotMarginPercentage")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double column not derived from TotMarginPercentage or any amount. Callers keep the two
    ''' consistent themselves.
    ''' </summary>
    Public Property TotMarginValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotMarginValue
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Not Me.ExpressionParams.ContainsKey("@param_TotMarginValue") Then
                    m_TotMarginValue = Value
                    Me.DirtyFields.Item("TotMarginValue") = "TotMarginValue"
                    Me.AssignmentParams.Item("@param_TotMarginValue") = Value
                Else
                    Throw New ExpressionFoundException("TotMarginValue")
                End If
            Else
                Throw New NoCurrentH_IndentInformationException
            End If
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Creates an instance with no row loaded, bound to the given connection and an optional
    ''' transaction. Table is set only after MyBase.New has returned, so the base constructor's own
    ''' body runs before Table holds "H_IndentInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "H_IndentInformation"
    End Sub
    ''' <summary>
    ''' Passes Condition, the connection, the transaction and IsLockRequired (False when omitted)
    ''' unchanged to the base constructor. That constructor, not this one, handles how they are
    ''' used. Table is assigned afterwards, exactly as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "H_IndentInformation"
    End Sub
    ''' <summary>
    ''' Columns are looked up by name, so the reader's column order does not matter, but all 51
    ''' names must be present. If one is missing, GetOrdinal throws at that line: fields read before
    ''' it keep their new values and the later ones keep their old values. Fields are written
    ''' directly rather than through the properties, so the IsAffected and ExpressionParams checks
    ''' are bypassed and DirtyFields and AssignmentParams are not touched.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Every line follows the same pattern: GetOrdinal resolves the name twice, and a
            ' DBNull value is skipped so the field keeps its previous content. Otherwise CType
            ' converts the boxed value; for example, a Decimal 42 becomes 42, and a Double 2.5
            ' becomes 2 because VB rounds halves to even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then m_Ponumber = CType(Reader.GetValue(Reader.GetOrdinal("Ponumber")), Integer)
            ' A boxed DateTime converts directly. A string column would be parsed by CType using
            ' the current culture, so the same text can convert differently on different machines.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then m_Podate = CType(Reader.GetValue(Reader.GetOrdinal("Podate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), DateTime)
            ' If the column is not textual, CType still produces a string; an integer 15 becomes
            ' "15".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            ' A decimal column converts to the nearest Double. A non-numeric string in the column
            ' makes CType throw an InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then m_Invoicenumber = CType(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then m_Invoiceamount = CType(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then m_Invoicedate = CType(Reader.GetValue(Reader.GetOrdinal("Invoicedate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then m_Duedate = CType(Reader.GetValue(Reader.GetOrdinal("Duedate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then m_Grossamount = CType(Reader.GetValue(Reader.GetOrdinal("Grossamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then m_Netamount = CType(Reader.GetValue(Reader.GetOrdinal("Netamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then m_Nettax = CType(Reader.GetValue(Reader.GetOrdinal("Nettax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then m_Otherdebits = CType(Reader.GetValue(Reader.GetOrdinal("Otherdebits")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then m_Othercredits = CType(Reader.GetValue(Reader.GetOrdinal("Othercredits")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then m_Invoicestatus = CType(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then m_Rod = CType(Reader.GetValue(Reader.GetOrdinal("Rod")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            ' Byte conversion: a column value of 256 or -1 throws an OverflowException, which
            ' leaves the remaining columns unread.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            ' Boolean conversion: a numeric 0 gives False and any other number gives True. The
            ' strings "True" and "False" also convert.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then m_OverAllMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteValue")) Then m_CreditNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteValue")) Then m_DebitNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            ' Converting a boxed Boolean True to Byte yields 255, not 1, so a bit-typed column
            ' would load as 0 or 255.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then m_POTransNo = CType(Reader.GetValue(Reader.GetOrdinal("POTransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then m_TotMarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")), Double)
            ' This is the last column. Because no dirty marks were made, a freshly loaded instance
            ' reports no changed fields until a property setter runs.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then m_TotMarginValue = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")), Double)
        Catch e As Exception
            ' Rethrows the same exception object, so callers see the reader's or the conversion's
            ' exception type. Any fields assigned before the failure stay assigned.
            Throw e
        End Try
    End Sub
#End Region

End Class
