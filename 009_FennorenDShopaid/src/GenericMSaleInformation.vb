Option Strict On
Option Explicit On

Imports System.Data

''' <summary>
''' Abstract base for one MSaleInformation row. Each column has a private field and a property
''' that records assignments for saving, and SetFieldValuesToFieldMembers fills the fields from
''' an IDataReader. The Serializable attribute puts every field, including the card number and
''' card information strings, into any serialized copy.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericMSaleInformation
    Inherits GenericWrapper

    ''' <summary>
    ''' One backing field per column, named m_ plus the column name. A field changes only
    ''' through its property setter or through SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Values reach these fields only through SetFieldValuesToFieldMembers and the property
    ''' setters. Nothing in this class keeps a second copy of the loaded row, so once a setter
    ''' overwrites a field, the loaded value can no longer be read from this object.
    ''' </summary>
    Private m_Terminalnumber As Integer
    ''' <summary>
    ''' Billdate and Billtime are both full Date values that hold a date and a time of day. Nothing
    ''' here strips the time from one or the date from the other, so whatever the reader or a caller
    ''' supplies is kept whole.
    ''' </summary>
    Private m_Billdate As Date
    ''' <summary>
    ''' m_Billnumber is Integer while m_BNumber just below is String. Under Option Strict, code that
    ''' matches one against the other needs an explicit conversion on one side.
    ''' </summary>
    Private m_Billnumber As Integer
    Private m_BNumber As String
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A caller reading SeriesName from an
    ''' object that was never loaded or set must handle Nothing before calling string methods such
    ''' as Trim on it.
    ''' </summary>
    Private m_SeriesName As String
    Private m_Billtime As Date
    ''' <summary>
    ''' The amount fields are Double, which is binary floating point: 0.1 plus 0.2 gives
    ''' 0.30000000000000004. Comparing these amounts with exact decimal totals therefore needs
    ''' rounding or a tolerance.
    ''' </summary>
    Private m_Discountamount As Double
    Private m_Discountpercentage As Double
    Private m_Billamount As Double
    Private m_Salesmancode As Integer
    Private m_Username As String
    Private m_Customercode As String
    Private m_Customername As String
    Private m_Doctorcode As Integer
    Private m_Doctorname As String
    Private m_Additionalinformation As String
    ''' <summary>
    ''' m_Creditcardnumber holds text exactly as it was read or assigned. The class does no
    ''' formatting or length check, so spaces or dashes inside the value stay where they are.
    ''' </summary>
    Private m_Creditcardnumber As String
    Private m_Creditcardinformation As String
    Private m_Transactionvalidity As Integer
    ''' <summary>
    ''' Cancelleddate and Cancelledtime are separate fields, like Billdate and Billtime. Giving both
    ''' a value takes two assignments, and each assignment adds its own DirtyFields entry.
    ''' </summary>
    Private m_Cancelleddate As Date
    Private m_Address As String
    Private m_Amounttendered As Double
    ''' <summary>
    ''' m_OrderID is Integer and m_OrderNumber further down is String. The two are loaded with
    ''' different conversions and are never cross-checked here.
    ''' </summary>
    Private m_OrderID As Integer
    Private m_Cardtype As Integer
    Private m_Couponvalue As Double
    Private m_Margin As Double
    Private m_Usercancelled As String
    Private m_Cancelledtime As Date
    ''' <summary>
    ''' m_Namemodified is Integer rather than Boolean, so any whole number from the column is kept
    ''' as it is. A value of 2 stays 2 and is not reduced to True.
    ''' </summary>
    Private m_Namemodified As Integer
    Private m_Rstpercentage As Double
    Private m_Rstamount As Double
    Private m_Deliverytype As Integer
    Private m_Patientname As String
    Private m_Deliveryperson As String
    ''' <summary>
    ''' m_Returnbillnumber is String although m_Billnumber is Integer. A return bill number of 105
    ''' therefore reads back as the text "105", and comparing it with Billnumber needs an explicit
    ''' conversion under Option Strict.
    ''' </summary>
    Private m_Returnbillnumber As String
    Private m_Returnbilldate As Date
    Private m_Chargecode1 As String
    Private m_Chargeamount1 As Double
    Private m_Chargepercentage1 As Double
    Private m_Chargecode2 As String
    Private m_Chargeamount2 As Double
    Private m_Chargepercentage2 As Double
    Private m_Servicechargepercentage As Double
    Private m_Servicechargeamount As Double
    Private m_Lastsaledate As Date
    ''' <summary>
    ''' m_Totalitems is Integer while m_Totalquantity is Double. A quantity of 2.5 fits
    ''' Totalquantity, but a fractional item count cannot be stored.
    ''' </summary>
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    Private m_ROD As Single
    Private m_Splitcashamt As Double
    Private m_Splitcardamt As Double
    Private m_Splitcouponamt As Double
    Private m_Splitcreditamt As Double
    Private m_Totalsavings As Double
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_AdjustedReturnValue As Double
    Private m_DueDate As Date
    Private m_OrderNumber As String
    Private m_OrderDate As Date
    Private m_BankCode As Integer
    Private m_OtherCredit As Double
    Private m_OtherDebit As Double
    Private m_TotalFreeQty As Double
    Private m_FirstSalesAmount As Double
    Private m_FirstSalesTax As Double
    Private m_SecondSalesAmount As Double
    Private m_SecondSalesTax As Double
    Private m_DivisionCode As String
    ''' <summary>
    ''' m_SaveTag and m_ModificationCount are plain Integer values. Nothing in this class branches
    ''' on them, so what they mean rests with the code that sets and reads them.
    ''' </summary>
    Private m_SaveTag As Integer
    Private m_ModificationCount As Integer
    Private m_ProductDiscountAmount As Double
    Private m_CreditNoteAmount As Double
    Private m_DebitNoteAmount As Double
    Private m_CSTType As Integer
    ''' <summary>
    ''' m_IsBatchLocked, m_CheckFreeStockInBill and m_CheckBatchFreeStock are independent flags, and
    ''' setting one never changes the others.
    ''' </summary>
    Private m_IsBatchLocked As Boolean
    Private m_Remarks As String
    Private m_CheckFreeStockInBill As Boolean
    Private m_CheckBatchFreeStock As Boolean
    Private m_AreaCode As Integer
    Private m_ExciseDutyPercentage As Integer
    Private m_AckConfirmationdate As Date
    Private m_AckConfirmationUser As String
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_IssuedDate As Date
    Private m_IssuedUser As String
    ''' <summary>
    ''' m_ShiftNumber accepts 0 and negative numbers, because neither the setter nor the loader
    ''' checks a range.
    ''' </summary>
    Private m_ShiftNumber As Integer
    Private m_SplitChequeAmt As Double
    Private m_BillMode As Byte
    Private m_CancelRemark As String
    Private m_IsSplitPayment As Boolean
    Private m_IsPickListGen As Boolean
    ''' <summary>
    ''' This is the last field, and its column is the last one the loader reads. An exception at any
    ''' earlier column leaves this field with the value it had before the load.
    ''' </summary>
    Private m_SalesRepCustomerCode As Integer

    ''' <summary>
    ''' SeriesTransID has the same guards as every other property. The setter does not treat it
    ''' as read-only, and assigning it marks it dirty like any other field.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' Once IsAffected is true, every getter and setter here throws
            ' NoCurrentMSaleInformationException instead of returning or storing the last
            ' value.
            If Not IsAffected Then
                ' The getter only returns the field and never touches DirtyFields or
                ' AssignmentParams. Reading a property any number of times marks nothing for
                ' saving.
                Return m_SeriesTransID
            Else
                ' NoCurrentMSaleInformationException is created here with no arguments. Unlike
                ' ExpressionFoundException, nothing passed from this call site names the property
                ' that was accessed.
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
            ' sees NoCurrentMSaleInformationException, not ExpressionFoundException.
            If Not IsAffected Then
                ' A property cannot carry both a plain value and an expression. If
                ' ExpressionParams already holds "@param_SeriesTransID", the setter throws
                ' ExpressionFoundException and changes nothing: not the field, not
                ' DirtyFields, not AssignmentParams. Every setter in this class checks
                ' IsAffected, then this, then stores.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    ' ExpressionFoundException receives the bare property name, without the
                    ' "@param_" prefix that the dictionary keys carry.
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    ' DirtyFields is keyed by the property name, so assigning the same
                    ' property twice leaves one entry, and AssignmentParams keeps only the
                    ' last value. The old value is never compared, so assigning the value the
                    ' field already holds still marks it dirty.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' The key is "@param_" plus the property name. It is the same key tested
                    ' in ExpressionParams above, so the two spellings must stay identical or
                    ' the expression guard stops matching.
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                ' This branch throws before Value is used, so an assignment on an affected object
                ' leaves the field, DirtyFields and AssignmentParams as they were.
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Terminalnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Terminalnumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    Throw New ExpressionFoundException("Terminalnumber")
                Else
                    ' Under Option Strict, a Long argument needs an explicit CInt before this
                    ' setter accepts it. CInt(5000000000L) throws OverflowException at the call
                    ' site, so the field never sees an out-of-range number.
                    m_Terminalnumber = Value
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    AssignmentParams("@param_Terminalnumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Billdate() As Date
        Get
            If Not IsAffected Then
                ' Date is a value type, so the caller receives its own copy. Calling AddDays(1) on
                ' the returned value gives a new Date and never alters m_Billdate; only the setter
                ' or the loader can change the field.
                Return m_Billdate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billdate") Then
                    Throw New ExpressionFoundException("Billdate")
                Else
                    ' The full Date is stored, including its time of day. Assigning a value at
                    ' 14:30 keeps 14:30 here even though Billtime is a separate property.
                    m_Billdate = Value
                    DirtyFields("Billdate") = "Billdate"
                    AssignmentParams("@param_Billdate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Billnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Billnumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billnumber") Then
                    Throw New ExpressionFoundException("Billnumber")
                Else
                    m_Billnumber = Value
                    DirtyFields("Billnumber") = "Billnumber"
                    AssignmentParams("@param_Billnumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    ' Nothing and "" are both accepted without a check. Nothing is stored and
                    ' passed to AssignmentParams as Nothing, while "" stays an empty string, so
                    ' the two remain distinct until they leave this class.
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                ' The getter returns the stored String reference itself. .NET strings are
                ' immutable, so a caller cannot change m_SeriesName through the returned value.
                Return m_SeriesName
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    ' No length or content check happens before the value reaches
                    ' AssignmentParams. A 500-character name is stored and queued exactly as
                    ' given.
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Billtime is kept apart from Billdate. Each is set, loaded and marked dirty on its own,
    ''' so changing one leaves the other untouched.
    ''' </summary>
    Public Property Billtime() As Date
        Get
            If Not IsAffected Then
                Return m_Billtime
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billtime") Then
                    Throw New ExpressionFoundException("Billtime")
                Else
                    ' The stored value keeps its date part as well. A Billtime assigned from Now
                    ' carries the current date, and nothing here replaces that date with
                    ' Billdate's.
                    m_Billtime = Value
                    DirtyFields("Billtime") = "Billtime"
                    AssignmentParams("@param_Billtime") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    ' A negative amount such as -5, or NaN, is stored as given, because the setter
                    ' checks neither sign nor range.
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discountpercentage and Discountamount are stored independently. Setting one does not
    ''' recompute the other or Billamount.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    ' The percentage is stored as a plain number. Nothing here divides 12.5 by 100
                    ' or caps the value at 100.
                    m_Discountpercentage = Value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams("@param_Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Billamount() As Double
        Get
            If Not IsAffected Then
                ' The getter returns the stored amount. It does not recompute a total from
                ' GrossAmount, TaxAmount or the discounts.
                Return m_Billamount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billamount") Then
                    Throw New ExpressionFoundException("Billamount")
                Else
                    ' An Integer argument widens to Double implicitly, even under Option Strict,
                    ' so Billamount = 250 stores 250.0.
                    m_Billamount = Value
                    DirtyFields("Billamount") = "Billamount"
                    AssignmentParams("@param_Billamount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Salesmancode() As Integer
        Get
            If Not IsAffected Then
                ' 0 is both the field's default and a value a caller can store, so the getter
                ' cannot show whether a value was ever loaded or set.
                Return m_Salesmancode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    ' Negative numbers are not rejected; -1 is stored and queued like any other
                    ' Integer.
                    m_Salesmancode = Value
                    DirtyFields("Salesmancode") = "Salesmancode"
                    AssignmentParams("@param_Salesmancode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Username() As String
        Get
            If Not IsAffected Then
                ' The getter returns Nothing when neither the loader nor a setter has supplied a
                ' value.
                Return m_Username
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    m_Username = Value
                    DirtyFields("Username") = "Username"
                    ' The value goes to AssignmentParams as given, without trimming, so leading or
                    ' trailing spaces are kept.
                    AssignmentParams("@param_Username") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Customercode is a String while Doctorcode and Salesmancode are Integer. A NULL
    ''' Customercode column leaves Nothing here, not an empty string.
    ''' </summary>
    Public Property Customercode() As String
        Get
            If Not IsAffected Then
                Return m_Customercode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then
                    Throw New ExpressionFoundException("Customercode")
                Else
                    m_Customercode = Value
                    DirtyFields("Customercode") = "Customercode"
                    ' Because this is a String, a code such as "007" keeps its leading zeros,
                    ' where an Integer field would turn it into 7.
                    AssignmentParams("@param_Customercode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Customername() As String
        Get
            If Not IsAffected Then
                Return m_Customername
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customername") Then
                    Throw New ExpressionFoundException("Customername")
                Else
                    ' Customername is independent of Customercode. Changing one never updates the
                    ' other, and each gets its own DirtyFields entry.
                    m_Customername = Value
                    DirtyFields("Customername") = "Customername"
                    AssignmentParams("@param_Customername") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Doctorcode() As Integer
        Get
            If Not IsAffected Then
                ' Doctorcode is Integer while Doctorname is String. The getter returns the number
                ' alone and looks up no matching name.
                Return m_Doctorcode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then
                    Throw New ExpressionFoundException("Doctorcode")
                Else
                    ' Under Option Strict, a String such as "12" cannot be assigned here directly.
                    ' The caller converts it with CInt, which throws InvalidCastException for text
                    ' such as "ab".
                    m_Doctorcode = Value
                    DirtyFields("Doctorcode") = "Doctorcode"
                    AssignmentParams("@param_Doctorcode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Doctorname() As String
        Get
            If Not IsAffected Then
                Return m_Doctorname
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doctorname") Then
                    Throw New ExpressionFoundException("Doctorname")
                Else
                    ' Setting Doctorname neither clears nor changes Doctorcode.
                    m_Doctorname = Value
                    DirtyFields("Doctorname") = "Doctorname"
                    AssignmentParams("@param_Doctorname") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Additionalinformation() As String
        Get
            If Not IsAffected Then
                Return m_Additionalinformation
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Additionalinformation") Then
                    Throw New ExpressionFoundException("Additionalinformation")
                Else
                    ' No length limit is applied in this class, so text of any length is stored
                    ' and queued.
                    m_Additionalinformation = Value
                    DirtyFields("Additionalinformation") = "Additionalinformation"
                    AssignmentParams("@param_Additionalinformation") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Creditcardnumber() As String
        Get
            If Not IsAffected Then
                ' The getter returns the stored text unchanged, character for character.
                Return m_Creditcardnumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then
                    Throw New ExpressionFoundException("Creditcardnumber")
                Else
                    ' Because the value is stored as a String, leading zeros and separators
                    ' survive, so "0012 34" stays exactly that.
                    m_Creditcardnumber = Value
                    DirtyFields("Creditcardnumber") = "Creditcardnumber"
                    AssignmentParams("@param_Creditcardnumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Creditcardinformation() As String
        Get
            If Not IsAffected Then
                Return m_Creditcardinformation
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardinformation") Then
                    Throw New ExpressionFoundException("Creditcardinformation")
                Else
                    ' Creditcardinformation is independent of Creditcardnumber and Cardtype.
                    ' Assigning one leaves the others and their DirtyFields entries untouched.
                    m_Creditcardinformation = Value
                    DirtyFields("Creditcardinformation") = "Creditcardinformation"
                    AssignmentParams("@param_Creditcardinformation") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Transactionvalidity() As Integer
        Get
            If Not IsAffected Then
                ' The getter returns the Integer without mapping it, so any value the column held
                ' comes back, not just 0 and 1.
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                Else
                    ' There is no range check, so 5 or -1 is stored as readily as 0 or 1.
                    m_Transactionvalidity = Value
                    DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams("@param_Transactionvalidity") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so a bill whose Cancelleddate column is NULL reads back as
    ''' Date.MinValue (1/1/0001), not Nothing. The same applies to every Date property in this
    ''' class.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    ' Assigning Date.MinValue stores it like any other date and marks the field
                    ' dirty. Read back through the getter, that value looks the same as a NULL
                    ' column that was skipped.
                    m_Cancelleddate = Value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams("@param_Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Address() As String
        Get
            If Not IsAffected Then
                Return m_Address
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address") Then
                    Throw New ExpressionFoundException("Address")
                Else
                    ' Multi-line text is stored with its line breaks unchanged, because no
                    ' normalisation happens here.
                    m_Address = Value
                    DirtyFields("Address") = "Address"
                    AssignmentParams("@param_Address") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Amounttendered() As Double
        Get
            If Not IsAffected Then
                Return m_Amounttendered
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amounttendered") Then
                    Throw New ExpressionFoundException("Amounttendered")
                Else
                    ' The amount is stored independently of Billamount, and no change is computed.
                    ' Tendering 500 against a Billamount of 420 leaves both numbers as set and
                    ' derives no 80 here.
                    m_Amounttendered = Value
                    DirtyFields("Amounttendered") = "Amounttendered"
                    AssignmentParams("@param_Amounttendered") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property OrderID() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderID
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderID") Then
                    Throw New ExpressionFoundException("OrderID")
                Else
                    ' An OrderID of 0 is stored and queued like any other value; nothing here
                    ' treats 0 as a special case.
                    m_OrderID = Value
                    DirtyFields("OrderID") = "OrderID"
                    AssignmentParams("@param_OrderID") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Cardtype() As Integer
        Get
            If Not IsAffected Then
                ' The number is returned without any mapping to a name or an enumeration.
                Return m_Cardtype
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cardtype") Then
                    Throw New ExpressionFoundException("Cardtype")
                Else
                    m_Cardtype = Value
                    DirtyFields("Cardtype") = "Cardtype"
                    AssignmentParams("@param_Cardtype") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Couponvalue() As Double
        Get
            If Not IsAffected Then
                Return m_Couponvalue
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Couponvalue") Then
                    Throw New ExpressionFoundException("Couponvalue")
                Else
                    ' Couponvalue and Splitcouponamt are separate fields, and setting one leaves
                    ' the other unchanged.
                    m_Couponvalue = Value
                    DirtyFields("Couponvalue") = "Couponvalue"
                    AssignmentParams("@param_Couponvalue") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    ' The value is stored as given, so a negative figure such as -3.5 is accepted.
                    m_Margin = Value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    ' Setting Usercancelled does not set Cancelleddate, Cancelledtime or
                    ' CancelRemark. Each needs its own assignment and gets its own DirtyFields
                    ' entry.
                    m_Usercancelled = Value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams("@param_Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    ' The whole Date is stored, so its date part need not match Cancelleddate;
                    ' nothing compares the two.
                    m_Cancelledtime = Value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams("@param_Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Namemodified() As Integer
        Get
            If Not IsAffected Then
                Return m_Namemodified
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Namemodified") Then
                    Throw New ExpressionFoundException("Namemodified")
                Else
                    ' Under Option Strict, a Boolean cannot be assigned here without a conversion.
                    ' CInt(True) in Visual Basic gives -1, not 1, so a caller converting a flag
                    ' stores -1.
                    m_Namemodified = Value
                    DirtyFields("Namemodified") = "Namemodified"
                    AssignmentParams("@param_Namemodified") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rstpercentage and Rstamount are independent. Neither is derived from the other here.
    ''' </summary>
    Public Property Rstpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Rstpercentage
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstpercentage") Then
                    Throw New ExpressionFoundException("Rstpercentage")
                Else
                    m_Rstpercentage = Value
                    DirtyFields("Rstpercentage") = "Rstpercentage"
                    ' Each of the two Rst setters writes only its own field and keys, so the order
                    ' in which Rstpercentage and Rstamount are assigned does not matter.
                    AssignmentParams("@param_Rstpercentage") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Rstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Rstamount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstamount") Then
                    Throw New ExpressionFoundException("Rstamount")
                Else
                    ' Assigning 0 still stores it and marks it dirty. That differs from never
                    ' assigning the property, because only assigned properties get a DirtyFields
                    ' entry and an AssignmentParams value.
                    m_Rstamount = Value
                    DirtyFields("Rstamount") = "Rstamount"
                    AssignmentParams("@param_Rstamount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Deliverytype() As Integer
        Get
            If Not IsAffected Then
                Return m_Deliverytype
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliverytype") Then
                    Throw New ExpressionFoundException("Deliverytype")
                Else
                    ' The number is stored with no check against a set of allowed values, so 99 is
                    ' accepted like 1.
                    m_Deliverytype = Value
                    DirtyFields("Deliverytype") = "Deliverytype"
                    AssignmentParams("@param_Deliverytype") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Patientname() As String
        Get
            If Not IsAffected Then
                Return m_Patientname
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Patientname") Then
                    Throw New ExpressionFoundException("Patientname")
                Else
                    ' Patientname is stored independently of Customername, and setting one leaves
                    ' the other as it was.
                    m_Patientname = Value
                    DirtyFields("Patientname") = "Patientname"
                    AssignmentParams("@param_Patientname") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Deliveryperson() As String
        Get
            If Not IsAffected Then
                ' The getter returns Nothing if the column was NULL on every load and no setter
                ' has run.
                Return m_Deliveryperson
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliveryperson") Then
                    Throw New ExpressionFoundException("Deliveryperson")
                Else
                    m_Deliveryperson = Value
                    DirtyFields("Deliveryperson") = "Deliveryperson"
                    AssignmentParams("@param_Deliveryperson") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Returnbillnumber() As String
        Get
            If Not IsAffected Then
                Return m_Returnbillnumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Returnbillnumber") Then
                    Throw New ExpressionFoundException("Returnbillnumber")
                Else
                    ' Nothing links this field to Returnbilldate. Either can be set without the
                    ' other, and each enters DirtyFields only when it is assigned itself.
                    m_Returnbillnumber = Value
                    DirtyFields("Returnbillnumber") = "Returnbillnumber"
                    AssignmentParams("@param_Returnbillnumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Returnbilldate() As Date
        Get
            If Not IsAffected Then
                Return m_Returnbilldate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Returnbilldate") Then
                    Throw New ExpressionFoundException("Returnbilldate")
                Else
                    ' The setter compares this date with nothing, so a return date earlier than
                    ' Billdate is accepted.
                    m_Returnbilldate = Value
                    DirtyFields("Returnbilldate") = "Returnbilldate"
                    AssignmentParams("@param_Returnbilldate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Chargecode1() As String
        Get
            If Not IsAffected Then
                Return m_Chargecode1
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargecode1") Then
                    Throw New ExpressionFoundException("Chargecode1")
                Else
                    ' Because this is a String code, "01" and "1" are different values here.
                    m_Chargecode1 = Value
                    DirtyFields("Chargecode1") = "Chargecode1"
                    AssignmentParams("@param_Chargecode1") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Chargeamount1() As Double
        Get
            If Not IsAffected Then
                Return m_Chargeamount1
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargeamount1") Then
                    Throw New ExpressionFoundException("Chargeamount1")
                Else
                    ' The value is stored alone. Neither Billamount nor GrossAmount is updated
                    ' when a charge amount changes.
                    m_Chargeamount1 = Value
                    DirtyFields("Chargeamount1") = "Chargeamount1"
                    AssignmentParams("@param_Chargeamount1") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Chargepercentage1 and Chargeamount1 are stored as given. No relation between them is
    ''' enforced here, and the same holds for the second charge pair and the service charge
    ''' pair.
    ''' </summary>
    Public Property Chargepercentage1() As Double
        Get
            If Not IsAffected Then
                Return m_Chargepercentage1
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage1") Then
                    Throw New ExpressionFoundException("Chargepercentage1")
                Else
                    m_Chargepercentage1 = Value
                    DirtyFields("Chargepercentage1") = "Chargepercentage1"
                    ' A percentage of 7.5 goes to AssignmentParams as 7.5, not 0.075, because no
                    ' scaling happens here.
                    AssignmentParams("@param_Chargepercentage1") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Chargecode2() As String
        Get
            If Not IsAffected Then
                Return m_Chargecode2
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargecode2") Then
                    Throw New ExpressionFoundException("Chargecode2")
                Else
                    ' The second charge pair has its own "@param_" keys. If one of these keys were
                    ' typed with a "1", the two pairs would overwrite each other's queued values
                    ' and share ExpressionParams guards.
                    m_Chargecode2 = Value
                    DirtyFields("Chargecode2") = "Chargecode2"
                    AssignmentParams("@param_Chargecode2") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Chargeamount2() As Double
        Get
            If Not IsAffected Then
                Return m_Chargeamount2
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargeamount2") Then
                    Throw New ExpressionFoundException("Chargeamount2")
                Else
                    ' The value is stored as given, and Chargeamount1 and Chargeamount2 are summed
                    ' nowhere in this class.
                    m_Chargeamount2 = Value
                    DirtyFields("Chargeamount2") = "Chargeamount2"
                    AssignmentParams("@param_Chargeamount2") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Chargepercentage2() As Double
        Get
            If Not IsAffected Then
                Return m_Chargepercentage2
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage2") Then
                    Throw New ExpressionFoundException("Chargepercentage2")
                Else
                    m_Chargepercentage2 = Value
                    DirtyFields("Chargepercentage2") = "Chargepercentage2"
                    AssignmentParams("@param_Chargepercentage2") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Servicechargepercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Servicechargepercentage
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then
                    Throw New ExpressionFoundException("Servicechargepercentage")
                Else
                    m_Servicechargepercentage = Value
                    DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
                    AssignmentParams("@param_Servicechargepercentage") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Servicechargeamount() As Double
        Get
            If Not IsAffected Then
                Return m_Servicechargeamount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Servicechargeamount") Then
                    Throw New ExpressionFoundException("Servicechargeamount")
                Else
                    ' A Decimal argument widens to Double implicitly, so 12.35D is stored as the
                    ' nearest Double, which is not exactly 12.35 in binary.
                    m_Servicechargeamount = Value
                    DirtyFields("Servicechargeamount") = "Servicechargeamount"
                    AssignmentParams("@param_Servicechargeamount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Lastsaledate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastsaledate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastsaledate") Then
                    Throw New ExpressionFoundException("Lastsaledate")
                Else
                    ' The date is stored as given. Nothing here compares it with Billdate or
                    ' updates it when Billdate changes.
                    m_Lastsaledate = Value
                    DirtyFields("Lastsaledate") = "Lastsaledate"
                    AssignmentParams("@param_Lastsaledate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    ' The count is whatever the caller assigns and is not derived from any list of
                    ' items, so it can disagree with Totalquantity.
                    m_Totalitems = Value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams("@param_Totalitems") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    ' A fractional quantity such as 1.5 is kept, because the setter does no
                    ' rounding.
                    m_Totalquantity = Value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams("@param_Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    ' The value is stored as given, and nothing here checks it against any list of
                    ' valid numbers.
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is Single, unlike the other amounts, which are Double. A value such as 0.1 reads as
    ''' 0.100000001490116 once widened to Double.
    ''' </summary>
    Public Property ROD() As Single
        Get
            If Not IsAffected Then
                Return m_ROD
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ROD") Then
                    Throw New ExpressionFoundException("ROD")
                Else
                    ' Under Option Strict, a Double argument needs CSng before the call.
                    ' CSng(0.125) is exact, while CSng(1.23456789) keeps only about 1.234568.
                    m_ROD = Value
                    DirtyFields("ROD") = "ROD"
                    AssignmentParams("@param_ROD") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Split amounts are stored as given. Nothing here relates Splitcashamt, Splitcardamt,
    ''' Splitcouponamt, Splitcreditamt or SplitChequeAmt to Billamount or to IsSplitPayment.
    ''' </summary>
    Public Property Splitcashamt() As Double
        Get
            If Not IsAffected Then
                ' The getter returns the stored field, not a share of Billamount computed from the
                ' other split amounts.
                Return m_Splitcashamt
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcashamt") Then
                    Throw New ExpressionFoundException("Splitcashamt")
                Else
                    m_Splitcashamt = Value
                    DirtyFields("Splitcashamt") = "Splitcashamt"
                    AssignmentParams("@param_Splitcashamt") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Splitcardamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcardamt
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcardamt") Then
                    Throw New ExpressionFoundException("Splitcardamt")
                Else
                    m_Splitcardamt = Value
                    DirtyFields("Splitcardamt") = "Splitcardamt"
                    AssignmentParams("@param_Splitcardamt") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Splitcouponamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcouponamt
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcouponamt") Then
                    Throw New ExpressionFoundException("Splitcouponamt")
                Else
                    m_Splitcouponamt = Value
                    DirtyFields("Splitcouponamt") = "Splitcouponamt"
                    AssignmentParams("@param_Splitcouponamt") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Splitcreditamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcreditamt
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcreditamt") Then
                    Throw New ExpressionFoundException("Splitcreditamt")
                Else
                    m_Splitcreditamt = Value
                    DirtyFields("Splitcreditamt") = "Splitcreditamt"
                    AssignmentParams("@param_Splitcreditamt") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Totalsavings() As Double
        Get
            If Not IsAffected Then
                Return m_Totalsavings
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalsavings") Then
                    Throw New ExpressionFoundException("Totalsavings")
                Else
                    ' Totalsavings is stored as given. It is not computed from Discountamount,
                    ' ProductDiscountAmount or any other field.
                    m_Totalsavings = Value
                    DirtyFields("Totalsavings") = "Totalsavings"
                    AssignmentParams("@param_Totalsavings") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    ' GrossAmount, TaxAmount and Billamount are separate fields. Setting
                    ' GrossAmount to 100 and TaxAmount to 5 does not make Billamount 105.
                    m_GrossAmount = Value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    ' TaxAmount is not tied to FirstSalesTax or SecondSalesTax; the three are set
                    ' independently.
                    m_TaxAmount = Value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property AdjustedReturnValue() As Double
        Get
            If Not IsAffected Then
                Return m_AdjustedReturnValue
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then
                    Throw New ExpressionFoundException("AdjustedReturnValue")
                Else
                    ' The value is stored as given. It may be negative, and nothing here compares
                    ' it with Billamount.
                    m_AdjustedReturnValue = Value
                    DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
                    AssignmentParams("@param_AdjustedReturnValue") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property DueDate() As Date
        Get
            If Not IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw New ExpressionFoundException("DueDate")
                Else
                    ' The setter compares this date with nothing, so a DueDate earlier than
                    ' Billdate is accepted.
                    m_DueDate = Value
                    DirtyFields("DueDate") = "DueDate"
                    AssignmentParams("@param_DueDate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property OrderNumber() As String
        Get
            If Not IsAffected Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then
                    Throw New ExpressionFoundException("OrderNumber")
                Else
                    ' Because OrderNumber is a String, "A-12" and an OrderID of 12 are unrelated
                    ' as far as this class is concerned.
                    m_OrderNumber = Value
                    DirtyFields("OrderNumber") = "OrderNumber"
                    AssignmentParams("@param_OrderNumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property OrderDate() As Date
        Get
            If Not IsAffected Then
                Return m_OrderDate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                Else
                    ' OrderDate is independent of DueDate and Billdate, and no order among these
                    ' dates is enforced.
                    m_OrderDate = Value
                    DirtyFields("OrderDate") = "OrderDate"
                    AssignmentParams("@param_OrderDate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property BankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    ' The Integer code is stored as given, with no link to Cardtype or
                    ' SplitChequeAmt.
                    m_BankCode = Value
                    DirtyFields("BankCode") = "BankCode"
                    AssignmentParams("@param_BankCode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property OtherCredit() As Double
        Get
            If Not IsAffected Then
                Return m_OtherCredit
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherCredit") Then
                    Throw New ExpressionFoundException("OtherCredit")
                Else
                    ' OtherCredit and OtherDebit are separate fields, and neither is netted
                    ' against the other. A credit of 30 and a debit of 10 stay 30 and 10 rather
                    ' than becoming 20.
                    m_OtherCredit = Value
                    DirtyFields("OtherCredit") = "OtherCredit"
                    AssignmentParams("@param_OtherCredit") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property OtherDebit() As Double
        Get
            If Not IsAffected Then
                Return m_OtherDebit
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherDebit") Then
                    Throw New ExpressionFoundException("OtherDebit")
                Else
                    m_OtherDebit = Value
                    DirtyFields("OtherDebit") = "OtherDebit"
                    AssignmentParams("@param_OtherDebit") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    ' The field is Double, so a fractional free quantity is allowed. It is not
                    ' added to Totalquantity here.
                    m_TotalFreeQty = Value
                    DirtyFields("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams("@param_TotalFreeQty") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property FirstSalesAmount() As Double
        Get
            If Not IsAffected Then
                Return m_FirstSalesAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then
                    Throw New ExpressionFoundException("FirstSalesAmount")
                Else
                    ' FirstSalesAmount, FirstSalesTax, SecondSalesAmount and SecondSalesTax are
                    ' four independent values, and no tax is computed from an amount.
                    m_FirstSalesAmount = Value
                    DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
                    AssignmentParams("@param_FirstSalesAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property FirstSalesTax() As Double
        Get
            If Not IsAffected Then
                Return m_FirstSalesTax
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSalesTax") Then
                    Throw New ExpressionFoundException("FirstSalesTax")
                Else
                    m_FirstSalesTax = Value
                    DirtyFields("FirstSalesTax") = "FirstSalesTax"
                    AssignmentParams("@param_FirstSalesTax") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property SecondSalesAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SecondSalesAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then
                    Throw New ExpressionFoundException("SecondSalesAmount")
                Else
                    m_SecondSalesAmount = Value
                    DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
                    AssignmentParams("@param_SecondSalesAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property SecondSalesTax() As Double
        Get
            If Not IsAffected Then
                Return m_SecondSalesTax
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SecondSalesTax") Then
                    Throw New ExpressionFoundException("SecondSalesTax")
                Else
                    m_SecondSalesTax = Value
                    DirtyFields("SecondSalesTax") = "SecondSalesTax"
                    AssignmentParams("@param_SecondSalesTax") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    ' Nothing here changes case, so "D1" and "d1" are different values.
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property SaveTag() As Integer
        Get
            If Not IsAffected Then
                Return m_SaveTag
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaveTag") Then
                    Throw New ExpressionFoundException("SaveTag")
                Else
                    ' The value is stored as given; within this class, m_SaveTag is read only by
                    ' the getter.
                    m_SaveTag = Value
                    DirtyFields("SaveTag") = "SaveTag"
                    AssignmentParams("@param_SaveTag") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever it is given. Nothing here increments ModificationCount when
    ''' other fields change.
    ''' </summary>
    Public Property ModificationCount() As Integer
        Get
            If Not IsAffected Then
                Return m_ModificationCount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModificationCount") Then
                    Throw New ExpressionFoundException("ModificationCount")
                Else
                    ' A caller that wants to raise the count must read it, add 1 and assign the
                    ' result back. That assignment marks ModificationCount dirty like any other.
                    m_ModificationCount = Value
                    DirtyFields("ModificationCount") = "ModificationCount"
                    AssignmentParams("@param_ModificationCount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property ProductDiscountAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscountAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then
                    Throw New ExpressionFoundException("ProductDiscountAmount")
                Else
                    ' ProductDiscountAmount is separate from Discountamount, and setting one
                    ' leaves the other as it was.
                    m_ProductDiscountAmount = Value
                    DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
                    AssignmentParams("@param_ProductDiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property CreditNoteAmount() As Double
        Get
            If Not IsAffected Then
                Return m_CreditNoteAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then
                    Throw New ExpressionFoundException("CreditNoteAmount")
                Else
                    ' CreditNoteAmount and DebitNoteAmount are independent, and neither changes
                    ' Billamount.
                    m_CreditNoteAmount = Value
                    DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
                    AssignmentParams("@param_CreditNoteAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property DebitNoteAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DebitNoteAmount
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then
                    Throw New ExpressionFoundException("DebitNoteAmount")
                Else
                    m_DebitNoteAmount = Value
                    DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
                    AssignmentParams("@param_DebitNoteAmount") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property CSTType() As Integer
        Get
            If Not IsAffected Then
                Return m_CSTType
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTType") Then
                    Throw New ExpressionFoundException("CSTType")
                Else
                    ' The Integer value is stored with no mapping and no range check.
                    m_CSTType = Value
                    DirtyFields("CSTType") = "CSTType"
                    AssignmentParams("@param_CSTType") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A NULL column leaves Boolean properties such as this one at False, which cannot be told
    ''' apart from a stored False.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    Throw New ExpressionFoundException("IsBatchLocked")
                Else
                    ' Under Option Strict, an Integer cannot be assigned here directly. CBool(2)
                    ' and CBool(-1) both give True before the setter runs.
                    m_IsBatchLocked = Value
                    DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams("@param_IsBatchLocked") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    ' Remarks is independent of CancelRemark; the two are stored and queued
                    ' separately.
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property CheckFreeStockInBill() As Boolean
        Get
            If Not IsAffected Then
                Return m_CheckFreeStockInBill
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then
                    Throw New ExpressionFoundException("CheckFreeStockInBill")
                Else
                    ' Setting False is recorded the same way as True. The field changes and
                    ' DirtyFields and AssignmentParams get entries, so an explicit False is queued
                    ' for saving.
                    m_CheckFreeStockInBill = Value
                    DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
                    AssignmentParams("@param_CheckFreeStockInBill") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property CheckBatchFreeStock() As Boolean
        Get
            If Not IsAffected Then
                Return m_CheckBatchFreeStock
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then
                    Throw New ExpressionFoundException("CheckBatchFreeStock")
                Else
                    m_CheckBatchFreeStock = Value
                    DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
                    AssignmentParams("@param_CheckBatchFreeStock") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property AreaCode() As Integer
        Get
            If Not IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    ' The value is stored as given, and no link to Address is kept.
                    m_AreaCode = Value
                    DirtyFields("AreaCode") = "AreaCode"
                    AssignmentParams("@param_AreaCode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is Integer, while the other percentage properties are Double, so only whole numbers
    ''' can be stored here.
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer
        Get
            If Not IsAffected Then
                Return m_ExciseDutyPercentage
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then
                    Throw New ExpressionFoundException("ExciseDutyPercentage")
                Else
                    ' Under Option Strict, a Double such as 7.6 needs CInt before the call, and
                    ' CInt(7.6) gives 8.
                    m_ExciseDutyPercentage = Value
                    DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
                    AssignmentParams("@param_ExciseDutyPercentage") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property AckConfirmationdate() As Date
        Get
            If Not IsAffected Then
                Return m_AckConfirmationdate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then
                    Throw New ExpressionFoundException("AckConfirmationdate")
                Else
                    ' Setting this date does not set AckConfirmationUser. Each half of the pair is
                    ' assigned and marked dirty on its own, and the same holds for the
                    ' BatchReleased and Issued pairs.
                    m_AckConfirmationdate = Value
                    DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
                    AssignmentParams("@param_AckConfirmationdate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property AckConfirmationUser() As String
        Get
            If Not IsAffected Then
                Return m_AckConfirmationUser
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then
                    Throw New ExpressionFoundException("AckConfirmationUser")
                Else
                    m_AckConfirmationUser = Value
                    DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
                    AssignmentParams("@param_AckConfirmationUser") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property BatchReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                Else
                    m_BatchReleasedDate = Value
                    DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                Else
                    m_BatchReleasedUser = Value
                    DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property FAUpdatedStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
                    Throw New ExpressionFoundException("FAUpdatedStatus")
                Else
                    ' FAUpdatedStatus and FACancelledStatus are independent. Both may be True at
                    ' once, since neither setter checks the other.
                    m_FAUpdatedStatus = Value
                    DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                    AssignmentParams("@param_FAUpdatedStatus") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property FACancelledStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
                    Throw New ExpressionFoundException("FACancelledStatus")
                Else
                    m_FACancelledStatus = Value
                    DirtyFields("FACancelledStatus") = "FACancelledStatus"
                    AssignmentParams("@param_FACancelledStatus") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property IssuedDate() As Date
        Get
            If Not IsAffected Then
                Return m_IssuedDate
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    Throw New ExpressionFoundException("IssuedDate")
                Else
                    m_IssuedDate = Value
                    DirtyFields("IssuedDate") = "IssuedDate"
                    AssignmentParams("@param_IssuedDate") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property IssuedUser() As String
        Get
            If Not IsAffected Then
                Return m_IssuedUser
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedUser") Then
                    Throw New ExpressionFoundException("IssuedUser")
                Else
                    m_IssuedUser = Value
                    DirtyFields("IssuedUser") = "IssuedUser"
                    AssignmentParams("@param_IssuedUser") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property ShiftNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    Throw New ExpressionFoundException("ShiftNumber")
                Else
                    ' The number is stored with no range check, so 0 and negative numbers are
                    ' accepted.
                    m_ShiftNumber = Value
                    DirtyFields("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property SplitChequeAmt() As Double
        Get
            If Not IsAffected Then
                Return m_SplitChequeAmt
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then
                    Throw New ExpressionFoundException("SplitChequeAmt")
                Else
                    ' SplitChequeAmt is declared apart from the other split amounts but behaves
                    ' the same way: it is stored as given and totalled nowhere in this class.
                    m_SplitChequeAmt = Value
                    DirtyFields("SplitChequeAmt") = "SplitChequeAmt"
                    AssignmentParams("@param_SplitChequeAmt") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte limits BillMode to 0 to 255. A wider number cannot be assigned without an explicit
    ''' conversion, because Option Strict is on.
    ''' </summary>
    Public Property BillMode() As Byte
        Get
            If Not IsAffected Then
                Return m_BillMode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillMode") Then
                    Throw New ExpressionFoundException("BillMode")
                Else
                    ' Value is already a Byte, so no range check is needed here. CByte(256) at the
                    ' call site throws OverflowException before the setter runs.
                    m_BillMode = Value
                    DirtyFields("BillMode") = "BillMode"
                    AssignmentParams("@param_BillMode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property CancelRemark() As String
        Get
            If Not IsAffected Then
                Return m_CancelRemark
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    Throw New ExpressionFoundException("CancelRemark")
                Else
                    ' CancelRemark is stored independently of Usercancelled and of the cancel date
                    ' and time.
                    m_CancelRemark = Value
                    DirtyFields("CancelRemark") = "CancelRemark"
                    AssignmentParams("@param_CancelRemark") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property IsSplitPayment() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsSplitPayment
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsSplitPayment") Then
                    Throw New ExpressionFoundException("IsSplitPayment")
                Else
                    m_IsSplitPayment = Value
                    DirtyFields("IsSplitPayment") = "IsSplitPayment"
                    AssignmentParams("@param_IsSplitPayment") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    Public Property IsPickListGen() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsPickListGen
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPickListGen") Then
                    Throw New ExpressionFoundException("IsPickListGen")
                Else
                    ' IsPickListGen is a plain flag stored as given, and setting it changes no
                    ' other field.
                    m_IsPickListGen = Value
                    DirtyFields("IsPickListGen") = "IsPickListGen"
                    AssignmentParams("@param_IsPickListGen") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesRepCustomerCode is an Integer even though Customercode is a String. The two are
    ''' stored independently.
    ''' </summary>
    Public Property SalesRepCustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesRepCustomerCode
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then
                    Throw New ExpressionFoundException("SalesRepCustomerCode")
                Else
                    ' Under Option Strict, a String customer code cannot be assigned here.
                    ' CInt("007") gives 7, and CInt("C7") throws InvalidCastException.
                    m_SalesRepCustomerCode = Value
                    DirtyFields("SalesRepCustomerCode") = "SalesRepCustomerCode"
                    AssignmentParams("@param_SalesRepCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentMSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' In Visual Basic, MyBase.New must be the first statement, so Table is set only after the
    ''' GenericWrapper constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are passed straight through, and Transaction is Nothing when
        ' the caller omits it.
        MyBase.New(Connection, Transaction)
        ' Table is set after the base constructor returns. A derived constructor that assigns
        ' Table after its own MyBase.New call would replace this value.
        Table = "MSaleInformation"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor.
    ''' IsLockRequired is False unless the caller passes True. As in the other constructor,
    ''' Table is assigned only after the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This constructor is Protected and the class is MustInherit, so only a derived class's
        ' constructor can call it, and that class decides what Condition holds.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MSaleInformation"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields by column name. Column order in the query
    ''' does not matter, but every column named below must be present, because GetOrdinal throws
    ''' for a missing one. The fields are written directly, not through the properties. Loading
    ''' therefore adds nothing to DirtyFields or AssignmentParams, and skips both the IsAffected
    ''' check and the expression check.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The Try covers every column, so the first failure in GetOrdinal, IsDBNull or a CType
        ' conversion ends the whole load. The Catch only rethrows, so no column is skipped and
        ' loading never continues past a bad one.
        Try
            ' A NULL column is skipped and the field keeps what it had. On a new object that
            ' is 0, False, Nothing or Date.MinValue. On an object loaded before, it is the
            ' value from the earlier row, so a NULL cannot clear an old value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            ' Each line looks up the column twice with GetOrdinal, once for IsDBNull and once for
            ' GetValue. Both lookups spell the column name separately, so renaming a column means
            ' editing both on the line.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            ' A DateTime value from the reader passes through CType to Date unchanged, time of day
            ' included.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then m_Billdate = CType(Reader.GetValue(Reader.GetOrdinal("Billdate")), Date)
            ' CType to Integer accepts narrower integer columns without loss. An Int64 value above
            ' 2147483647 throws OverflowException and ends the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
            ' CType to String gives the text of a numeric value, so a numeric BNumber column
            ' holding 42 loads as "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            ' Billtime uses the same conversion as Billdate, so a value that holds both a date and
            ' a time keeps both.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) Then m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")), Date)
            ' CType to Double turns a Decimal column value of 0.1 into the nearest Double, which
            ' is not exactly one tenth.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            ' Billamount is loaded as stored. It is not checked against GrossAmount, TaxAmount or
            ' the discounts loaded on nearby lines.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) Then m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            ' Customercode uses a String conversion while Salesmancode and Doctorcode use Integer
            ' conversions, so a numeric Customercode column still loads, as its text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
            ' If the reader returns text for Doctorcode, the Integer conversion parses "12" to 12
            ' and throws InvalidCastException for text with letters.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) Then m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) Then m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) Then m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")), String)
            ' Transactionvalidity is loaded as a raw Integer, not mapped to a Boolean, so values
            ' other than 0 and 1 survive.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            ' Cancelleddate and Cancelledtime are separate columns, and a NULL in one does not
            ' affect loading the other.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) Then m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) Then m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")), Integer)
            ' Cardtype, like the other Integer columns, converts from a Byte or Int16 column value
            ' without loss.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) Then m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
            ' If the reader returns a Boolean for this column, the Integer conversion gives -1 for
            ' True and 0 for False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) Then m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) Then m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) Then m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) Then m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) Then m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) Then m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) Then m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) Then m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")), Date)
            ' Chargecode1 and Chargecode2 convert to String, so a numeric code column holding 1
            ' loads as "1".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) Then m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) Then m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) Then m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) Then m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) Then m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) Then m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) Then m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) Then m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) Then m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
            ' Totalquantity converts to Double, so fractions are kept and 2.75 loads as 2.75.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            ' The value is narrowed to Single, which keeps about seven significant digits. A
            ' longer amount loses its trailing digits here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) Then m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) Then m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) Then m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) Then m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) Then m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")), Double)
            ' GrossAmount and TaxAmount load separately, and their sum is not compared with
            ' Billamount.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) Then m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")), Double)
            ' If a Date column holds text, CType parses it, and text that is not a date throws
            ' InvalidCastException and ends the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
            ' BankCode converts to Integer, so an Int64 column holding a small value such as 12
            ' converts without loss.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) Then m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) Then m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            ' The first and second amount and tax columns load in sequence but independently, so a
            ' NULL in one leaves only that field unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) Then m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) Then m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) Then m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) Then m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) Then m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) Then m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) Then m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) Then m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
            ' CType of a numeric value to Boolean gives True for any nonzero value and False
            ' for 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            ' CType to Boolean from a String column parses "True" or "False", and "1" is parsed as
            ' a number and gives True. Other text, such as "Y", throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) Then m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) Then m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
            ' CType rounds a non-integral number half to even. If this column ever holds a
            ' fractional value, 12.5 loads as 12 and 13.5 as 14.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) Then m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) Then m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")), Date)
            ' AckConfirmationUser converts to String, so a numeric column value would load as its
            ' digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) Then m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            ' FAUpdatedStatus and FACancelledStatus use the Boolean conversion, so a Byte column
            ' holding 2 loads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
            ' IssuedDate and IssuedUser are read one after the other, but a NULL in one does not
            ' affect the other.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) Then m_IssuedUser = CType(Reader.GetValue(Reader.GetOrdinal("IssuedUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            ' SplitChequeAmt loads like the other split amounts, although its column is read much
            ' later in the sequence.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) Then m_SplitChequeAmt = CType(Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt")), Double)
            ' CType to Byte throws OverflowException for a value outside 0 to 255, for example
            ' 300. The exception leaves the Try and stops the load partway, so the fields
            ' before this column are already overwritten and the ones after keep their old
            ' values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMode")) Then m_BillMode = CType(Reader.GetValue(Reader.GetOrdinal("BillMode")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            ' IsSplitPayment is read after the split amounts and has no effect on how they were
            ' loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) Then m_IsSplitPayment = CType(Reader.GetValue(Reader.GetOrdinal("IsSplitPayment")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) Then m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")), Boolean)
            ' This is the last column read. When it finishes, every non-NULL column named above
            ' has been copied into its field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) Then m_SalesRepCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode")), Integer)
        Catch e As Exception
            ' The Catch rethrows the same exception object, so the caller receives the original
            ' exception type, such as OverflowException or InvalidCastException.
            Throw e
        End Try
    End Sub

End Class
