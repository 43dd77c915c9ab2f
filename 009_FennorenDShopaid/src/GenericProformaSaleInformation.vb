Option Strict On
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports Fennoren.Framework.Core


''' <summary>
''' SerializableAttribute is not inherited. Each derived class needs its own attribute to be
''' serialized. Every field declared here is a value type or a String.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericProformaSaleInformation 
    Inherits GenericWrapper
 
    ''' <summary>
    ''' Until a load or a set, the members hold type defaults: 0 for numbers, False for Boolean,
    ''' Nothing for String, and 1/1/0001 for Date. A NULL column leaves the same default in place,
    ''' so these defaults are also how NULL values look after a load.
    ''' </summary>
    Private m_SeriesTransID As Integer 
    ''' <summary>
    ''' m_TerminalNumber holds the value that the TerminalNumber getter returns. Only its setter and
    ''' the TerminalNumber line in SetFieldValuesToFieldMembers write to it.
    ''' </summary>
    Private m_TerminalNumber As Integer 
    ''' <summary>
    ''' BillDate, Billtime and the other Date members read 1/1/0001 when never loaded or NULL.
    ''' Compare against Date.MinValue to detect that case, not against Nothing.
    ''' </summary>
    Private m_BillDate As Date 
    ''' <summary>
    ''' m_BillNumber is an Integer, so the largest bill number it can hold is Integer.MaxValue,
    ''' 2147483647. If the BillNumber column holds a larger value, the CType in
    ''' SetFieldValuesToFieldMembers throws OverflowException.
    ''' </summary>
    Private m_BillNumber As Integer 
    ''' <summary>
    ''' m_BNumber keeps text exactly as it was loaded or set, including leading zeros and spaces.
    ''' "007" stays "007" here, while m_BillNumber would hold the same digits as 7.
    ''' </summary>
    Private m_BNumber As String 
    ''' <summary>
    ''' m_SeriesName is filled from the SeriesName column or by its setter. It is never derived from
    ''' m_SeriesTransID, so the two can disagree if a caller sets only one of them.
    ''' </summary>
    Private m_SeriesName As String 
    ''' <summary>
    ''' m_Billtime is a full Date value. The loader stores whatever date part the column carries
    ''' together with the time, and it does not reset that date part to match m_BillDate.
    ''' </summary>
    Private m_Billtime As Date 
    ''' <summary>
    ''' m_Discountamount is a Double. A negative amount is kept as given, because neither the setter
    ''' nor the loader checks its sign.
    ''' </summary>
    Private m_Discountamount As Double 
    ''' <summary>
    ''' m_Discountpercentage holds the number with no scaling. A column value of 10 loads as 10, not
    ''' as 0.1, so any arithmetic must divide by 100 itself.
    ''' </summary>
    Private m_Discountpercentage As Double 
    ''' <summary>
    ''' m_Billamount is the only bill total kept here. The gross, tax, discount, charge and split
    ''' members around it are never added up into it.
    ''' </summary>
    Private m_Billamount As Double 
    ''' <summary>
    ''' m_Salesmancode is an Integer code. If the column is text, "12" converts to 12 during the
    ''' load, while text such as "A12" makes CType throw InvalidCastException.
    ''' </summary>
    Private m_Salesmancode As Integer 
    ''' <summary>
    ''' m_Username is written only by its setter and by SetFieldValuesToFieldMembers. Neither one
    ''' trims the text or checks its length.
    ''' </summary>
    Private m_Username As String 
    ''' <summary>
    ''' m_Customercode is a String, so "0042" and "42" are different codes here. Any lookup must
    ''' compare the text exactly as stored.
    ''' </summary>
    Private m_Customercode As String 
    ''' <summary>
    ''' m_Customername holds the name text as loaded. A NULL Customername column leaves whatever the
    ''' member already held.
    ''' </summary>
    Private m_Customername As String 
    ''' <summary>
    ''' m_Doctorcode is an Integer loaded from its own column, separately from m_Doctorname.
    ''' Changing one through its setter leaves the other unchanged.
    ''' </summary>
    Private m_Doctorcode As Integer 
    ''' <summary>
    ''' m_Doctorname is stored beside m_Doctorcode with no lookup between the two. Nothing here
    ''' checks that the name matches the code.
    ''' </summary>
    Private m_Doctorname As String 
    ''' <summary>
    ''' m_Additionalinformation is free text stored unchanged. An empty string set by a caller stays
    ''' an empty string and is not turned into Nothing.
    ''' </summary>
    Private m_Additionalinformation As String 
    ''' <summary>
    ''' m_Creditcardnumber is a String, so digits, spaces and dashes are all kept exactly as they
    ''' arrive from the setter or the column.
    ''' </summary>
    Private m_Creditcardnumber As String 
    ''' <summary>
    ''' m_Creditcardinformation is stored independently of m_Creditcardnumber and m_Cardtype. It
    ''' changes only through its own setter or its own column.
    ''' </summary>
    Private m_Creditcardinformation As String 
    ''' <summary>
    ''' m_Transactionvalidity is an Integer. Any value, including 0 and negative numbers, is kept as
    ''' given, and no list of allowed values is checked.
    ''' </summary>
    Private m_Transactionvalidity As Integer 
    ''' <summary>
    ''' m_Cancelleddate is loaded with CType to Date. A text column is parsed into a Date, and text
    ''' that cannot be parsed throws InvalidCastException, which stops the load at this column.
    ''' </summary>
    Private m_Cancelleddate As Date 
    ''' <summary>
    ''' m_Address is one String for the whole address. No parts are split out, and line breaks
    ''' inside the text are kept.
    ''' </summary>
    Private m_Address As String 
    ''' <summary>
    ''' m_Amounttendered is a Double stored independently of m_Billamount. No change or balance is
    ''' computed from the two here.
    ''' </summary>
    Private m_Amounttendered As Double 
    ''' <summary>
    ''' m_OrderID is an Integer, while m_OrderNumber is a String and m_OrderDate is a Date. Each of
    ''' the three is loaded from its own column and set by its own property.
    ''' </summary>
    Private m_OrderID As Integer 
    ''' <summary>
    ''' m_Cardtype is an Integer code stored as given. No set of valid card types is checked by the
    ''' setter or by the loader.
    ''' </summary>
    Private m_Cardtype As Integer 
    ''' <summary>
    ''' m_Couponvalue is a Double kept apart from m_Splitcouponamt. Setting one never changes the
    ''' other.
    ''' </summary>
    Private m_Couponvalue As Double 
    ''' <summary>
    ''' m_Margin is a Double stored as loaded or set. Nothing here computes it from the bill
    ''' amounts.
    ''' </summary>
    Private m_Margin As Double 
    ''' <summary>
    ''' m_Usercancelled is a String loaded from its own column. It is not filled from m_Username
    ''' when the cancellation fields are set.
    ''' </summary>
    Private m_Usercancelled As String 
    ''' <summary>
    ''' m_Cancelledtime is a Date loaded from the Cancelledtime column, separately from
    ''' m_Cancelleddate. The date part each one carries is kept as it arrives.
    ''' </summary>
    Private m_Cancelledtime As Date 
    ''' <summary>
    ''' m_Namemodified is an Integer, not a Boolean, so values other than 0 and 1 are kept as they
    ''' are.
    ''' </summary>
    Private m_Namemodified As Integer 
    ''' <summary>
    ''' m_Rstpercentage is a Double percentage stored as given, with no scaling on load or set.
    ''' </summary>
    Private m_Rstpercentage As Double 
    ''' <summary>
    ''' m_Rstamount is a Double amount. It is not computed from m_Rstpercentage anywhere in this
    ''' class.
    ''' </summary>
    Private m_Rstamount As Double 
    ''' <summary>
    ''' m_Deliverytype is an Integer code. It is stored without checking it against a list of
    ''' values.
    ''' </summary>
    Private m_Deliverytype As Integer 
    ''' <summary>
    ''' m_Patientname is a String kept apart from m_Customername. A load or a set of one does not
    ''' touch the other.
    ''' </summary>
    Private m_Patientname As String 
    ''' <summary>
    ''' m_Deliveryperson is a String, while m_DeliverySalesRep is an Integer. The two are loaded and
    ''' set separately.
    ''' </summary>
    Private m_Deliveryperson As String 
    ''' <summary>
    ''' m_Returnbillnumber is a String, whereas m_BillNumber is an Integer. No conversion runs
    ''' between them in this class.
    ''' </summary>
    Private m_Returnbillnumber As String 
    ''' <summary>
    ''' m_Returnbilldate is a Date kept independent of m_Returnbillnumber. Setting one does not
    ''' require or change the other.
    ''' </summary>
    Private m_Returnbilldate As Date 
    ''' <summary>
    ''' m_Chargecode1 is the text code of the first charge group. It is stored unchanged and is not
    ''' checked against any list.
    ''' </summary>
    Private m_Chargecode1 As String 
    ''' <summary>
    ''' m_Chargeamount1 is a Double amount for the first charge group. It is never computed from
    ''' m_Chargepercentage1.
    ''' </summary>
    Private m_Chargeamount1 As Double 
    ''' <summary>
    ''' m_Chargepercentage1 is a percentage stored as given. A value of 2 stays 2 and is not
    ''' converted to 0.02.
    ''' </summary>
    Private m_Chargepercentage1 As Double 
    ''' <summary>
    ''' m_Chargecode2 is the text code of the second charge group, kept apart from the first group's
    ''' members.
    ''' </summary>
    Private m_Chargecode2 As String 
    ''' <summary>
    ''' m_Chargeamount2 is a Double amount for the second charge group. It is independent of
    ''' m_Chargeamount1.
    ''' </summary>
    Private m_Chargeamount2 As Double 
    ''' <summary>
    ''' m_Chargepercentage2 is a percentage for the second charge group, with no scaling on load or
    ''' set.
    ''' </summary>
    Private m_Chargepercentage2 As Double 
    ''' <summary>
    ''' m_Servicechargepercentage is a Double percentage stored as given.
    ''' </summary>
    Private m_Servicechargepercentage As Double 
    ''' <summary>
    ''' m_Servicechargeamount is a Double amount. It is not derived from m_Servicechargepercentage.
    ''' </summary>
    Private m_Servicechargeamount As Double 
    ''' <summary>
    ''' m_Lastsaledate is a Date loaded from its own column. It is not updated when m_BillDate
    ''' changes.
    ''' </summary>
    Private m_Lastsaledate As Date 
    ''' <summary>
    ''' m_Totalitems is an Integer count. If the column holds a fraction, the load converts it to a
    ''' whole number.
    ''' </summary>
    Private m_Totalitems As Integer 
    ''' <summary>
    ''' m_Totalquantity is a Double, so fractional quantities such as 2.5 keep their fraction after
    ''' a load.
    ''' </summary>
    Private m_Totalquantity As Double 
    ''' <summary>
    ''' m_Locationid is an Integer stored independently of m_StoreCode and m_AreaCode.
    ''' </summary>
    Private m_Locationid As Integer 
    ''' <summary>
    ''' m_ROD is the only Single member in this class. Every other fractional member is a Double.
    ''' </summary>
    Private m_ROD As Single 
    ''' <summary>
    ''' m_Splitcashamt is the cash part of a split payment. It is stored as given, with no check
    ''' against the other three split members.
    ''' </summary>
    Private m_Splitcashamt As Double 
    ''' <summary>
    ''' m_Splitcardamt is the card part of a split payment. It changes only through its own setter
    ''' or its own column.
    ''' </summary>
    Private m_Splitcardamt As Double 
    ''' <summary>
    ''' m_Splitcouponamt is the coupon part of a split payment. It is separate from m_Couponvalue.
    ''' </summary>
    Private m_Splitcouponamt As Double 
    ''' <summary>
    ''' m_Splitcreditamt is the credit part of a split payment. Like the other split members, it is
    ''' a Double stored as given.
    ''' </summary>
    Private m_Splitcreditamt As Double 
    ''' <summary>
    ''' m_AdjustedReturnValue is a Double loaded from its own column or set directly.
    ''' </summary>
    Private m_AdjustedReturnValue As Double 
    ''' <summary>
    ''' m_Totalsavings is a Double. It is not computed from the discount members in this class.
    ''' </summary>
    Private m_Totalsavings As Double 
    ''' <summary>
    ''' m_GrossAmount is a Double stored apart from m_Billamount and m_TaxAmount.
    ''' </summary>
    Private m_GrossAmount As Double 
    ''' <summary>
    ''' m_TaxAmount is a Double. It is not split into, or summed from, the first and second sales
    ''' tax members.
    ''' </summary>
    Private m_TaxAmount As Double 
    ''' <summary>
    ''' m_DueDate is a Date loaded from its own column. It is not computed from m_BillDate.
    ''' </summary>
    Private m_DueDate As Date 
    ''' <summary>
    ''' m_OrderNumber is a String, so an order number with letters or leading zeros is kept exactly.
    ''' </summary>
    Private m_OrderNumber As String 
    ''' <summary>
    ''' m_OrderDate is a Date independent of m_BillDate and m_DueDate.
    ''' </summary>
    Private m_OrderDate As Date 
    ''' <summary>
    ''' m_BankCode is an Integer code stored as given.
    ''' </summary>
    Private m_BankCode As Integer 
    ''' <summary>
    ''' m_OtherCredit is a Double amount kept apart from m_CreditNoteAmount.
    ''' </summary>
    Private m_OtherCredit As Double 
    ''' <summary>
    ''' m_OtherDebit is a Double amount kept apart from m_DebitNoteAmount.
    ''' </summary>
    Private m_OtherDebit As Double 
    ''' <summary>
    ''' m_TotalFreeQty is a Double, so fractional free quantities keep their fraction after a load.
    ''' </summary>
    Private m_TotalFreeQty As Double 
    ''' <summary>
    ''' m_FirstSalesAmount is a Double stored independently of m_FirstSalesTax.
    ''' </summary>
    Private m_FirstSalesAmount As Double 
    ''' <summary>
    ''' m_FirstSalesTax is a Double tax value. It is not computed here from m_FirstSalesAmount.
    ''' </summary>
    Private m_FirstSalesTax As Double 
    ''' <summary>
    ''' m_SecondSalesAmount is a Double stored independently of the first sales pair.
    ''' </summary>
    Private m_SecondSalesAmount As Double 
    ''' <summary>
    ''' m_SecondSalesTax is a Double tax value for the second sales pair, stored as given.
    ''' </summary>
    Private m_SecondSalesTax As Double 
    ''' <summary>
    ''' m_DivisionCode is a String code. The text is compared exactly, with no trimming.
    ''' </summary>
    Private m_DivisionCode As String 
    ''' <summary>
    ''' m_DCProcessedTag is a Boolean flag. If its column is numeric, the load turns any nonzero
    ''' value into True.
    ''' </summary>
    Private m_DCProcessedTag As Boolean 
    ''' <summary>
    ''' m_ProductDiscountAmount is a Double kept apart from m_Discountamount. Neither one changes
    ''' the other.
    ''' </summary>
    Private m_ProductDiscountAmount As Double 
    ''' <summary>
    ''' m_IsPickListGen is a Boolean flag stored as loaded or set.
    ''' </summary>
    Private m_IsPickListGen As Boolean 
    ''' <summary>
    ''' m_CreditNoteAmount is a Double amount stored as given.
    ''' </summary>
    Private m_CreditNoteAmount As Double 
    ''' <summary>
    ''' m_DebitNoteAmount is a Double amount stored as given.
    ''' </summary>
    Private m_DebitNoteAmount As Double 
    ''' <summary>
    ''' m_StoreCode is an Integer independent of m_Locationid.
    ''' </summary>
    Private m_StoreCode As Integer 
    ''' <summary>
    ''' m_CSTType is an Integer code stored without a check against any list of values.
    ''' </summary>
    Private m_CSTType As Integer 
    ''' <summary>
    ''' m_PrintCount is an Integer that changes only through its setter or a load.
    ''' </summary>
    Private m_PrintCount As Integer 
    ''' <summary>
    ''' m_DeliverySalesRep is an Integer stored apart from m_Salesmancode.
    ''' </summary>
    Private m_DeliverySalesRep As Integer 
    ''' <summary>
    ''' m_IsBatchLocked is a Boolean flag written only by its setter and by
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_IsBatchLocked As Boolean 
    ''' <summary>
    ''' m_Remarks is free text. The loader copies the column text unchanged.
    ''' </summary>
    Private m_Remarks As String 
    ''' <summary>
    ''' m_CheckFreeStockInBill is a Boolean flag stored as given.
    ''' </summary>
    Private m_CheckFreeStockInBill As Boolean 
    ''' <summary>
    ''' m_CheckBatchFreeStock is a Boolean flag independent of m_CheckFreeStockInBill.
    ''' </summary>
    Private m_CheckBatchFreeStock As Boolean 
    ''' <summary>
    ''' m_AreaCode is an Integer code stored as given.
    ''' </summary>
    Private m_AreaCode As Integer 
    ''' <summary>
    ''' m_ExciseDutyPercentage is an Integer, so it can hold only whole-number percentages.
    ''' </summary>
    Private m_ExciseDutyPercentage As Integer 
    ''' <summary>
    ''' m_AckConfirmationdate is a Date loaded from its own column or set directly.
    ''' </summary>
    Private m_AckConfirmationdate As Date 
    ''' <summary>
    ''' m_AckConfirmationUser is a String kept apart from m_Username and m_Usercancelled.
    ''' </summary>
    Private m_AckConfirmationUser As String 

    ''' <summary>
    ''' Every property below follows this same pattern: the IsAffected guard, the expression guard,
    ''' then the member, the dirty mark and the parameter. The notes here apply to all of them. Only
    ''' field-specific rules are repeated further down.
    ''' </summary>
    Public Property SeriesTransID() As Integer  
        Get 
            ' Reads check only IsAffected, not ExpressionParams. Reading an expression-bound field
            ' returns whatever the member last held, from a load or the type default, not the
            ' expression's result.
            If Not IsAffected Then
                ' A read never adds to DirtyFields or AssignmentParams. Getters can therefore be
                ' called to inspect a record without changing what is queued for a later write.
                Return m_SeriesTransID
            Else
                ' Once IsAffected is true, every get and every set on this object throws. Callers
                ' must not read fields from it afterwards.
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            ' IsAffected is tested before the expression check. On an affected record the caller
            ' gets NoCurrentProformaSaleInformationException, even if the field is also
            ' expression-bound.
            If Not IsAffected Then 
                ' The expression check runs before any write. When it throws, the member,
                ' DirtyFields and AssignmentParams are all left as they were. The key must be
                ' "@param_" followed by the property name with the same spelling. A rename must
                ' change the key here, the name passed to the exception, and the two strings below
                ' together, or the check silently stops matching.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                ' The new value is not compared with the old one. Assigning the value the field
                ' already holds still marks it dirty and still queues a parameter.
                m_SeriesTransID = Value  
                ' The key and the value are both the property name. Setting the same field twice
                ' writes the same key again, so the field is named once however many times it
                ' changes.
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The value is stored under its declared property type, here Integer. A later set
                ' overwrites it, so only the last assignment is kept. The member, this entry and
                ' the dirty mark must stay in step, because all three are written only in this
                ' block.
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                ' This branch runs before the expression check and before any write, so an attempt
                ' to set a field on an affected object leaves the member and both dictionaries
                ' exactly as they were.
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' The getter returns m_TerminalNumber as it stands. If a caller sets TerminalNumber and the
    ''' record is then reloaded, the loaded column value replaces the member, while AssignmentParams
    ''' still holds the value that was set.
    ''' </summary>
    Public Property TerminalNumber() As Integer  
        Get 
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value  
                DirtyFields("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' BillDate and Billtime are separate Date fields. Nothing here keeps them consistent or
    ''' derives one from the other.
    ''' </summary>
    Public Property BillDate() As Date  
        Get 
            ' A get right after a set of BillDate returns exactly the assigned Date, time part
            ' included, because the member is returned without truncation.
            If Not IsAffected Then
                Return m_BillDate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                m_BillDate = Value  
                DirtyFields("BillDate") = "BillDate"
                AssignmentParams("@param_BillDate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Setting BillNumber does not touch BNumber or Returnbillnumber. A caller that keeps more than
    ''' one numbering form must assign each one separately.
    ''' </summary>
    Public Property BillNumber() As Integer  
        Get 
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                m_BillNumber = Value  
                DirtyFields("BillNumber") = "BillNumber"
                AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' BNumber is a String and BillNumber an Integer. They are stored independently, and setting
    ''' one does not change the other.
    ''' </summary>
    Public Property BNumber() As String  
        Get 
            ' This returns Nothing, not an empty string, when BNumber was never set or was loaded
            ' only from NULL. Calling Length on the result therefore needs a Nothing check first.
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                m_BNumber = Value  
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Setting SeriesName to Nothing passes both guards. It stores Nothing in m_SeriesName and
    ''' queues Nothing as the parameter value, because this setter does no conversion to DBNull.
    ''' </summary>
    Public Property SeriesName() As String  
        Get 
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value  
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Billtime accepts any Date, including one whose date part differs from BillDate. The setter
    ''' stores the full value, date and time, unchanged.
    ''' </summary>
    Public Property Billtime() As Date  
        Get 
            If Not IsAffected Then
                Return m_Billtime
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Billtime") Then Throw New ExpressionFoundException("Billtime")
                m_Billtime = Value  
                DirtyFields("Billtime") = "Billtime"
                AssignmentParams("@param_Billtime") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Discountamount and Discountpercentage are not derived from each other here. Setting a
    ''' percentage of 10 on a 500 bill does not set the amount to 50; the caller must set both.
    ''' </summary>
    Public Property Discountamount() As Double  
        Get 
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New ExpressionFoundException("Discountamount")
                m_Discountamount = Value  
                DirtyFields("Discountamount") = "Discountamount"
                AssignmentParams("@param_Discountamount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' No range is enforced. Values such as 150 or -5 are stored and queued as given.
    ''' </summary>
    Public Property Discountpercentage() As Double  
        Get 
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then Throw New ExpressionFoundException("Discountpercentage")
                m_Discountpercentage = Value  
                DirtyFields("Discountpercentage") = "Discountpercentage"
                AssignmentParams("@param_Discountpercentage") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Billamount is binary floating point, so sums drift. For example, 0.1 + 0.2 gives
    ''' 0.30000000000000004. Round before comparing totals.
    ''' </summary>
    Public Property Billamount() As Double  
        Get 
            ' On a fresh object, a Billamount loaded from a NULL column returns 0, the same as a
            ' real zero total, so this getter cannot tell the two apart.
            If Not IsAffected Then
                Return m_Billamount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Billamount") Then Throw New ExpressionFoundException("Billamount")
                m_Billamount = Value  
                DirtyFields("Billamount") = "Billamount"
                AssignmentParams("@param_Billamount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' If Salesmancode is expression-bound, reads still succeed but a set throws
    ''' ExpressionFoundException("Salesmancode"). Read-modify-write code therefore fails only at the
    ''' write.
    ''' </summary>
    Public Property Salesmancode() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then Throw New ExpressionFoundException("Salesmancode")
                m_Salesmancode = Value  
                DirtyFields("Salesmancode") = "Salesmancode"
                AssignmentParams("@param_Salesmancode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Username is a plain stored string. Setting it changes neither Usercancelled nor
    ''' AckConfirmationUser.
    ''' </summary>
    Public Property Username() As String  
        Get 
            If Not IsAffected Then
                Return m_Username
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
                m_Username = Value  
                DirtyFields("Username") = "Username"
                AssignmentParams("@param_Username") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Customercode is a String while Doctorcode is an Integer. Callers must convert accordingly
    ''' under Option Strict.
    ''' </summary>
    Public Property Customercode() As String  
        Get 
            If Not IsAffected Then
                Return m_Customercode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
                m_Customercode = Value  
                DirtyFields("Customercode") = "Customercode"
                AssignmentParams("@param_Customercode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Customername and Patientname are separate. Assigning one leaves the other as it was loaded.
    ''' </summary>
    Public Property Customername() As String  
        Get 
            If Not IsAffected Then
                Return m_Customername
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Customername") Then Throw New ExpressionFoundException("Customername")
                m_Customername = Value  
                DirtyFields("Customername") = "Customername"
                AssignmentParams("@param_Customername") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Under Option Strict, a String code must be converted before it is assigned. CInt("17") gives
    ''' 17, while CInt("17a") throws InvalidCastException before this setter runs.
    ''' </summary>
    Public Property Doctorcode() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Doctorcode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then Throw New ExpressionFoundException("Doctorcode")
                m_Doctorcode = Value  
                DirtyFields("Doctorcode") = "Doctorcode"
                AssignmentParams("@param_Doctorcode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Doctorname is not looked up from Doctorcode. A caller that changes the doctor must set both
    ''' properties.
    ''' </summary>
    Public Property Doctorname() As String  
        Get 
            If Not IsAffected Then
                Return m_Doctorname
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Doctorname") Then Throw New ExpressionFoundException("Doctorname")
                m_Doctorname = Value  
                DirtyFields("Doctorname") = "Doctorname"
                AssignmentParams("@param_Doctorname") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' An empty string and Nothing are different values here: "" is stored and queued as "", and
    ''' Nothing is stored and queued as Nothing.
    ''' </summary>
    Public Property Additionalinformation() As String  
        Get 
            If Not IsAffected Then
                Return m_Additionalinformation
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Additionalinformation") Then Throw New ExpressionFoundException("Additionalinformation")
                m_Additionalinformation = Value  
                DirtyFields("Additionalinformation") = "Additionalinformation"
                AssignmentParams("@param_Additionalinformation") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Creditcardnumber is held and queued exactly as given. No formatting or trimming is applied
    ''' here.
    ''' </summary>
    Public Property Creditcardnumber() As String  
        Get 
            If Not IsAffected Then
                Return m_Creditcardnumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then Throw New ExpressionFoundException("Creditcardnumber")
                m_Creditcardnumber = Value  
                DirtyFields("Creditcardnumber") = "Creditcardnumber"
                AssignmentParams("@param_Creditcardnumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Creditcardinformation changes only when it is set itself or loaded. Setting Creditcardnumber
    ''' or Cardtype leaves it as it was.
    ''' </summary>
    Public Property Creditcardinformation() As String  
        Get 
            If Not IsAffected Then
                Return m_Creditcardinformation
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Creditcardinformation") Then Throw New ExpressionFoundException("Creditcardinformation")
                m_Creditcardinformation = Value  
                DirtyFields("Creditcardinformation") = "Creditcardinformation"
                AssignmentParams("@param_Creditcardinformation") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Any Integer passes this setter, including 0 and negative numbers. No range or value-list
    ''' check is made.
    ''' </summary>
    Public Property Transactionvalidity() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then Throw New ExpressionFoundException("Transactionvalidity")
                m_Transactionvalidity = Value  
                DirtyFields("Transactionvalidity") = "Transactionvalidity"
                AssignmentParams("@param_Transactionvalidity") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Cancelleddate, Cancelledtime and Usercancelled are three separate fields. Setting one does
    ''' not set the others.
    ''' </summary>
    Public Property Cancelleddate() As Date  
        Get 
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then Throw New ExpressionFoundException("Cancelleddate")
                m_Cancelleddate = Value  
                DirtyFields("Cancelleddate") = "Cancelleddate"
                AssignmentParams("@param_Cancelleddate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Address is a single string, so multi-line text is stored with its line breaks as they are.
    ''' </summary>
    Public Property Address() As String  
        Get 
            If Not IsAffected Then
                Return m_Address
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Address") Then Throw New ExpressionFoundException("Address")
                m_Address = Value  
                DirtyFields("Address") = "Address"
                AssignmentParams("@param_Address") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Amounttendered is not compared with Billamount. Tendering 200 on a 500 bill is stored
    ''' without any error.
    ''' </summary>
    Public Property Amounttendered() As Double  
        Get 
            If Not IsAffected Then
                Return m_Amounttendered
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Amounttendered") Then Throw New ExpressionFoundException("Amounttendered")
                m_Amounttendered = Value  
                DirtyFields("Amounttendered") = "Amounttendered"
                AssignmentParams("@param_Amounttendered") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' OrderID, OrderNumber and OrderDate are set independently. Assigning one of them does not
    ''' clear the other two.
    ''' </summary>
    Public Property OrderID() As Integer  
        Get 
            If Not IsAffected Then
                Return m_OrderID
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OrderID") Then Throw New ExpressionFoundException("OrderID")
                m_OrderID = Value  
                DirtyFields("OrderID") = "OrderID"
                AssignmentParams("@param_OrderID") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Cardtype accepts any Integer. The code is stored and queued without being validated.
    ''' </summary>
    Public Property Cardtype() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Cardtype
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Cardtype") Then Throw New ExpressionFoundException("Cardtype")
                m_Cardtype = Value  
                DirtyFields("Cardtype") = "Cardtype"
                AssignmentParams("@param_Cardtype") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Couponvalue and Splitcouponamt are separate. A coupon value of 50 here does not set
    ''' Splitcouponamt to 50.
    ''' </summary>
    Public Property Couponvalue() As Double  
        Get 
            If Not IsAffected Then
                Return m_Couponvalue
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Couponvalue") Then Throw New ExpressionFoundException("Couponvalue")
                m_Couponvalue = Value  
                DirtyFields("Couponvalue") = "Couponvalue"
                AssignmentParams("@param_Couponvalue") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Margin is stored as given. It is not recomputed from GrossAmount or Billamount when those
    ''' change.
    ''' </summary>
    Public Property Margin() As Double  
        Get 
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                m_Margin = Value  
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Usercancelled is a free string. Setting it does not set Cancelleddate or Cancelledtime.
    ''' </summary>
    Public Property Usercancelled() As String  
        Get 
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then Throw New ExpressionFoundException("Usercancelled")
                m_Usercancelled = Value  
                DirtyFields("Usercancelled") = "Usercancelled"
                AssignmentParams("@param_Usercancelled") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Cancelledtime stores the full Date it is given, including any date part. The date part is
    ''' not replaced with the one from Cancelleddate.
    ''' </summary>
    Public Property Cancelledtime() As Date  
        Get 
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then Throw New ExpressionFoundException("Cancelledtime")
                m_Cancelledtime = Value  
                DirtyFields("Cancelledtime") = "Cancelledtime"
                AssignmentParams("@param_Cancelledtime") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Namemodified is an Integer, so a caller with a Boolean must convert it. Under VB rules,
    ''' CInt(True) gives -1, not 1.
    ''' </summary>
    Public Property Namemodified() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Namemodified
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Namemodified") Then Throw New ExpressionFoundException("Namemodified")
                m_Namemodified = Value  
                DirtyFields("Namemodified") = "Namemodified"
                AssignmentParams("@param_Namemodified") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Rstpercentage and Rstamount are independent. Changing the percentage leaves the amount as it
    ''' was.
    ''' </summary>
    Public Property Rstpercentage() As Double  
        Get 
            If Not IsAffected Then
                Return m_Rstpercentage
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rstpercentage") Then Throw New ExpressionFoundException("Rstpercentage")
                m_Rstpercentage = Value  
                DirtyFields("Rstpercentage") = "Rstpercentage"
                AssignmentParams("@param_Rstpercentage") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Rstamount is stored as given. With Rstpercentage at 5 on a 1000 bill, nothing here sets
    ''' Rstamount to 50.
    ''' </summary>
    Public Property Rstamount() As Double  
        Get 
            If Not IsAffected Then
                Return m_Rstamount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Rstamount") Then Throw New ExpressionFoundException("Rstamount")
                m_Rstamount = Value  
                DirtyFields("Rstamount") = "Rstamount"
                AssignmentParams("@param_Rstamount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Deliverytype accepts any Integer code without checking it.
    ''' </summary>
    Public Property Deliverytype() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Deliverytype
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Deliverytype") Then Throw New ExpressionFoundException("Deliverytype")
                m_Deliverytype = Value  
                DirtyFields("Deliverytype") = "Deliverytype"
                AssignmentParams("@param_Deliverytype") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Patientname is stored as given and is independent of Customername and Doctorname.
    ''' </summary>
    Public Property Patientname() As String  
        Get 
            If Not IsAffected Then
                Return m_Patientname
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Patientname") Then Throw New ExpressionFoundException("Patientname")
                m_Patientname = Value  
                DirtyFields("Patientname") = "Patientname"
                AssignmentParams("@param_Patientname") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Deliveryperson is a String, while DeliverySalesRep is an Integer code. Each is set through
    ''' its own property.
    ''' </summary>
    Public Property Deliveryperson() As String  
        Get 
            If Not IsAffected Then
                Return m_Deliveryperson
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Deliveryperson") Then Throw New ExpressionFoundException("Deliveryperson")
                m_Deliveryperson = Value  
                DirtyFields("Deliveryperson") = "Deliveryperson"
                AssignmentParams("@param_Deliveryperson") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Returnbillnumber is a String, so under Option Strict an Integer bill number needs a
    ''' conversion first. BillNumber.ToString() turns 105 into "105".
    ''' </summary>
    Public Property Returnbillnumber() As String  
        Get 
            If Not IsAffected Then
                Return m_Returnbillnumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Returnbillnumber") Then Throw New ExpressionFoundException("Returnbillnumber")
                m_Returnbillnumber = Value  
                DirtyFields("Returnbillnumber") = "Returnbillnumber"
                AssignmentParams("@param_Returnbillnumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Returnbilldate is stored as given. It is not checked against BillDate, so a return date
    ''' earlier than the bill date is accepted.
    ''' </summary>
    Public Property Returnbilldate() As Date  
        Get 
            If Not IsAffected Then
                Return m_Returnbilldate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Returnbilldate") Then Throw New ExpressionFoundException("Returnbilldate")
                m_Returnbilldate = Value  
                DirtyFields("Returnbilldate") = "Returnbilldate"
                AssignmentParams("@param_Returnbilldate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Each charge code, amount and percentage group is stored field by field. Setting Chargecode1
    ''' does not clear or recompute Chargeamount1 or Chargepercentage1.
    ''' </summary>
    Public Property Chargecode1() As String  
        Get 
            If Not IsAffected Then
                Return m_Chargecode1
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargecode1") Then Throw New ExpressionFoundException("Chargecode1")
                m_Chargecode1 = Value  
                DirtyFields("Chargecode1") = "Chargecode1"
                AssignmentParams("@param_Chargecode1") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Chargeamount1 is stored as given. It is not checked against Chargepercentage1 or Billamount.
    ''' </summary>
    Public Property Chargeamount1() As Double  
        Get 
            If Not IsAffected Then
                Return m_Chargeamount1
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargeamount1") Then Throw New ExpressionFoundException("Chargeamount1")
                m_Chargeamount1 = Value  
                DirtyFields("Chargeamount1") = "Chargeamount1"
                AssignmentParams("@param_Chargeamount1") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Chargepercentage1 is stored without scaling. Setting 2 stores 2, not 0.02.
    ''' </summary>
    Public Property Chargepercentage1() As Double  
        Get 
            If Not IsAffected Then
                Return m_Chargepercentage1
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargepercentage1") Then Throw New ExpressionFoundException("Chargepercentage1")
                m_Chargepercentage1 = Value  
                DirtyFields("Chargepercentage1") = "Chargepercentage1"
                AssignmentParams("@param_Chargepercentage1") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' The second charge group follows the same rule as the first. Its three fields change only
    ''' when set individually.
    ''' </summary>
    Public Property Chargecode2() As String  
        Get 
            If Not IsAffected Then
                Return m_Chargecode2
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargecode2") Then Throw New ExpressionFoundException("Chargecode2")
                m_Chargecode2 = Value  
                DirtyFields("Chargecode2") = "Chargecode2"
                AssignmentParams("@param_Chargecode2") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Chargeamount2 is independent of Chargeamount1. Each charge group is set separately.
    ''' </summary>
    Public Property Chargeamount2() As Double  
        Get 
            If Not IsAffected Then
                Return m_Chargeamount2
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargeamount2") Then Throw New ExpressionFoundException("Chargeamount2")
                m_Chargeamount2 = Value  
                DirtyFields("Chargeamount2") = "Chargeamount2"
                AssignmentParams("@param_Chargeamount2") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Chargepercentage2 is stored without scaling, the same as Chargepercentage1.
    ''' </summary>
    Public Property Chargepercentage2() As Double  
        Get 
            If Not IsAffected Then
                Return m_Chargepercentage2
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Chargepercentage2") Then Throw New ExpressionFoundException("Chargepercentage2")
                m_Chargepercentage2 = Value  
                DirtyFields("Chargepercentage2") = "Chargepercentage2"
                AssignmentParams("@param_Chargepercentage2") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Servicechargepercentage and Servicechargeamount are stored separately. Neither is derived
    ''' from Billamount here.
    ''' </summary>
    Public Property Servicechargepercentage() As Double  
        Get 
            If Not IsAffected Then
                Return m_Servicechargepercentage
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then Throw New ExpressionFoundException("Servicechargepercentage")
                m_Servicechargepercentage = Value  
                DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
                AssignmentParams("@param_Servicechargepercentage") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Servicechargeamount is stored as given. It is not recomputed when Servicechargepercentage
    ''' changes.
    ''' </summary>
    Public Property Servicechargeamount() As Double  
        Get 
            If Not IsAffected Then
                Return m_Servicechargeamount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Servicechargeamount") Then Throw New ExpressionFoundException("Servicechargeamount")
                m_Servicechargeamount = Value  
                DirtyFields("Servicechargeamount") = "Servicechargeamount"
                AssignmentParams("@param_Servicechargeamount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Lastsaledate is stored as given. Setting BillDate does not update it.
    ''' </summary>
    Public Property Lastsaledate() As Date  
        Get 
            If Not IsAffected Then
                Return m_Lastsaledate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Lastsaledate") Then Throw New ExpressionFoundException("Lastsaledate")
                m_Lastsaledate = Value  
                DirtyFields("Lastsaledate") = "Lastsaledate"
                AssignmentParams("@param_Lastsaledate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Totalitems is an Integer and Totalquantity a Double, so quantities such as 2.5 units fit.
    ''' Neither is recomputed from bill lines in this class.
    ''' </summary>
    Public Property Totalitems() As Integer  
        Get 
            ' This returns an Integer. For a value that was converted from a fraction during the
            ' load, only the rounded whole number can be read here.
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Totalitems") Then Throw New ExpressionFoundException("Totalitems")
                m_Totalitems = Value  
                DirtyFields("Totalitems") = "Totalitems"
                AssignmentParams("@param_Totalitems") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Totalquantity is not tied to Totalitems. Setting one leaves the other as it was.
    ''' </summary>
    Public Property Totalquantity() As Double  
        Get 
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then Throw New ExpressionFoundException("Totalquantity")
                m_Totalquantity = Value  
                DirtyFields("Totalquantity") = "Totalquantity"
                AssignmentParams("@param_Totalquantity") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Locationid accepts any Integer. StoreCode and AreaCode are set separately.
    ''' </summary>
    Public Property Locationid() As Integer  
        Get 
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                m_Locationid = Value  
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_Locationid") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' ROD is Single, so AssignmentParams receives a Single. A Double must be narrowed by the
    ''' caller under Option Strict, which keeps about seven significant digits.
    ''' </summary>
    Public Property ROD() As Single  
        Get 
            If Not IsAffected Then
                Return m_ROD
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Single) 
            ' Under Option Strict, a Double argument must be narrowed first, for example
            ' CSng(1.25). That value is exact in Single, but CSng(0.1) is not.
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ROD") Then Throw New ExpressionFoundException("ROD")
                m_ROD = Value  
                DirtyFields("ROD") = "ROD"
                AssignmentParams("@param_ROD") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' The four split amounts are not checked against Billamount. Making 300 cash plus 200 card
    ''' equal a 500 bill is the caller's job.
    ''' </summary>
    Public Property Splitcashamt() As Double  
        Get 
            If Not IsAffected Then
                Return m_Splitcashamt
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Splitcashamt") Then Throw New ExpressionFoundException("Splitcashamt")
                m_Splitcashamt = Value  
                DirtyFields("Splitcashamt") = "Splitcashamt"
                AssignmentParams("@param_Splitcashamt") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Splitcardamt is stored as given and is not limited by Billamount.
    ''' </summary>
    Public Property Splitcardamt() As Double  
        Get 
            If Not IsAffected Then
                Return m_Splitcardamt
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Splitcardamt") Then Throw New ExpressionFoundException("Splitcardamt")
                m_Splitcardamt = Value  
                DirtyFields("Splitcardamt") = "Splitcardamt"
                AssignmentParams("@param_Splitcardamt") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Splitcouponamt is stored as given and does not read Couponvalue.
    ''' </summary>
    Public Property Splitcouponamt() As Double  
        Get 
            If Not IsAffected Then
                Return m_Splitcouponamt
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Splitcouponamt") Then Throw New ExpressionFoundException("Splitcouponamt")
                m_Splitcouponamt = Value  
                DirtyFields("Splitcouponamt") = "Splitcouponamt"
                AssignmentParams("@param_Splitcouponamt") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' A split of 300 cash, 200 card, 0 coupon and 0 credit takes four separate sets, and each of
    ''' those sets queues its own parameter.
    ''' </summary>
    Public Property Splitcreditamt() As Double  
        Get 
            If Not IsAffected Then
                Return m_Splitcreditamt
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Splitcreditamt") Then Throw New ExpressionFoundException("Splitcreditamt")
                m_Splitcreditamt = Value  
                DirtyFields("Splitcreditamt") = "Splitcreditamt"
                AssignmentParams("@param_Splitcreditamt") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' AdjustedReturnValue is stored as given. It is not computed from Returnbillnumber or from any
    ''' other field.
    ''' </summary>
    Public Property AdjustedReturnValue() As Double  
        Get 
            If Not IsAffected Then
                Return m_AdjustedReturnValue
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then Throw New ExpressionFoundException("AdjustedReturnValue")
                m_AdjustedReturnValue = Value  
                DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
                AssignmentParams("@param_AdjustedReturnValue") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Totalsavings is stored as given. It is not derived from the discount properties.
    ''' </summary>
    Public Property Totalsavings() As Double  
        Get 
            If Not IsAffected Then
                Return m_Totalsavings
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Totalsavings") Then Throw New ExpressionFoundException("Totalsavings")
                m_Totalsavings = Value  
                DirtyFields("Totalsavings") = "Totalsavings"
                AssignmentParams("@param_Totalsavings") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' GrossAmount and TaxAmount are independent fields. Billamount is not computed from them here.
    ''' </summary>
    Public Property GrossAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                m_GrossAmount = Value  
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' TaxAmount is stored as given. It is not summed from FirstSalesTax and SecondSalesTax.
    ''' </summary>
    Public Property TaxAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = Value  
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' DueDate reads 1/1/0001 when never set or when loaded from NULL.
    ''' </summary>
    Public Property DueDate() As Date  
        Get 
            If Not IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DueDate") Then Throw New ExpressionFoundException("DueDate")
                m_DueDate = Value  
                DirtyFields("DueDate") = "DueDate"
                AssignmentParams("@param_DueDate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' OrderNumber is text, so "A-17" and "a-17" are different values here.
    ''' </summary>
    Public Property OrderNumber() As String  
        Get 
            If Not IsAffected Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then Throw New ExpressionFoundException("OrderNumber")
                m_OrderNumber = Value  
                DirtyFields("OrderNumber") = "OrderNumber"
                AssignmentParams("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' OrderDate is stored as given. It is not checked against BillDate or DueDate.
    ''' </summary>
    Public Property OrderDate() As Date  
        Get 
            If Not IsAffected Then
                Return m_OrderDate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OrderDate") Then Throw New ExpressionFoundException("OrderDate")
                m_OrderDate = Value  
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("@param_OrderDate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' BankCode accepts any Integer code without checking it.
    ''' </summary>
    Public Property BankCode() As Integer  
        Get 
            If Not IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BankCode") Then Throw New ExpressionFoundException("BankCode")
                m_BankCode = Value  
                DirtyFields("BankCode") = "BankCode"
                AssignmentParams("@param_BankCode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' OtherCredit and OtherDebit are independent amounts. Nothing nets them against each other
    ''' here.
    ''' </summary>
    Public Property OtherCredit() As Double  
        Get 
            If Not IsAffected Then
                Return m_OtherCredit
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OtherCredit") Then Throw New ExpressionFoundException("OtherCredit")
                m_OtherCredit = Value  
                DirtyFields("OtherCredit") = "OtherCredit"
                AssignmentParams("@param_OtherCredit") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' OtherDebit is stored as given and is not netted with OtherCredit.
    ''' </summary>
    Public Property OtherDebit() As Double  
        Get 
            If Not IsAffected Then
                Return m_OtherDebit
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OtherDebit") Then Throw New ExpressionFoundException("OtherDebit")
                m_OtherDebit = Value  
                DirtyFields("OtherDebit") = "OtherDebit"
                AssignmentParams("@param_OtherDebit") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' TotalFreeQty is a Double like Totalquantity. It is not derived from it.
    ''' </summary>
    Public Property TotalFreeQty() As Double  
        Get 
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then Throw New ExpressionFoundException("TotalFreeQty")
                m_TotalFreeQty = Value  
                DirtyFields("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams("@param_TotalFreeQty") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' FirstSalesAmount and FirstSalesTax are independent fields. The tax is not computed from the
    ''' amount in this class.
    ''' </summary>
    Public Property FirstSalesAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_FirstSalesAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then Throw New ExpressionFoundException("FirstSalesAmount")
                m_FirstSalesAmount = Value  
                DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
                AssignmentParams("@param_FirstSalesAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' FirstSalesTax is stored as given. With FirstSalesAmount at 1000, nothing here computes a tax
    ''' figure from it.
    ''' </summary>
    Public Property FirstSalesTax() As Double  
        Get 
            If Not IsAffected Then
                Return m_FirstSalesTax
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_FirstSalesTax") Then Throw New ExpressionFoundException("FirstSalesTax")
                m_FirstSalesTax = Value  
                DirtyFields("FirstSalesTax") = "FirstSalesTax"
                AssignmentParams("@param_FirstSalesTax") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' SecondSalesAmount and SecondSalesTax follow the same rule: each changes only when set.
    ''' </summary>
    Public Property SecondSalesAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_SecondSalesAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then Throw New ExpressionFoundException("SecondSalesAmount")
                m_SecondSalesAmount = Value  
                DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
                AssignmentParams("@param_SecondSalesAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' SecondSalesTax is stored as given and is independent of SecondSalesAmount.
    ''' </summary>
    Public Property SecondSalesTax() As Double  
        Get 
            If Not IsAffected Then
                Return m_SecondSalesTax
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_SecondSalesTax") Then Throw New ExpressionFoundException("SecondSalesTax")
                m_SecondSalesTax = Value  
                DirtyFields("SecondSalesTax") = "SecondSalesTax"
                AssignmentParams("@param_SecondSalesTax") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' DivisionCode is stored as given, with no trimming or case change.
    ''' </summary>
    Public Property DivisionCode() As String  
        Get 
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value  
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' For DCProcessedTag and the other Boolean fields, a NULL column and a stored 0 both read as
    ''' False after a load.
    ''' </summary>
    Public Property DCProcessedTag() As Boolean  
        Get 
            If Not IsAffected Then
                Return m_DCProcessedTag
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Boolean) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DCProcessedTag") Then Throw New ExpressionFoundException("DCProcessedTag")
                m_DCProcessedTag = Value  
                DirtyFields("DCProcessedTag") = "DCProcessedTag"
                AssignmentParams("@param_DCProcessedTag") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' ProductDiscountAmount is independent of Discountamount. A caller applying both discounts
    ''' sets each one.
    ''' </summary>
    Public Property ProductDiscountAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_ProductDiscountAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then Throw New ExpressionFoundException("ProductDiscountAmount")
                m_ProductDiscountAmount = Value  
                DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
                AssignmentParams("@param_ProductDiscountAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' IsPickListGen defaults to False. It changes only through this setter or a load.
    ''' </summary>
    Public Property IsPickListGen() As Boolean  
        Get 
            If Not IsAffected Then
                Return m_IsPickListGen
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Boolean) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_IsPickListGen") Then Throw New ExpressionFoundException("IsPickListGen")
                m_IsPickListGen = Value  
                DirtyFields("IsPickListGen") = "IsPickListGen"
                AssignmentParams("@param_IsPickListGen") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' CreditNoteAmount and DebitNoteAmount are stored separately. Neither one adjusts Billamount.
    ''' </summary>
    Public Property CreditNoteAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_CreditNoteAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then Throw New ExpressionFoundException("CreditNoteAmount")
                m_CreditNoteAmount = Value  
                DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
                AssignmentParams("@param_CreditNoteAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' DebitNoteAmount is stored as given and does not change CreditNoteAmount.
    ''' </summary>
    Public Property DebitNoteAmount() As Double  
        Get 
            If Not IsAffected Then
                Return m_DebitNoteAmount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Double) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then Throw New ExpressionFoundException("DebitNoteAmount")
                m_DebitNoteAmount = Value  
                DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
                AssignmentParams("@param_DebitNoteAmount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' StoreCode is independent of Locationid. Setting one leaves the other as it was.
    ''' </summary>
    Public Property StoreCode() As Integer  
        Get 
            If Not IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_StoreCode") Then Throw New ExpressionFoundException("StoreCode")
                m_StoreCode = Value  
                DirtyFields("StoreCode") = "StoreCode"
                AssignmentParams("@param_StoreCode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' CSTType accepts any Integer code without checking it.
    ''' </summary>
    Public Property CSTType() As Integer  
        Get 
            If Not IsAffected Then
                Return m_CSTType
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CSTType") Then Throw New ExpressionFoundException("CSTType")
                m_CSTType = Value  
                DirtyFields("CSTType") = "CSTType"
                AssignmentParams("@param_CSTType") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' PrintCount is not incremented here. A caller writes PrintCount = PrintCount + 1, which reads
    ''' the value, sets it, and marks the field dirty.
    ''' </summary>
    Public Property PrintCount() As Integer  
        Get 
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                ' The getter does not consult ExpressionParams, so on an expression-bound field
                ' PrintCount = PrintCount + 1 performs the read, then throws here. m_PrintCount
                ' keeps its old value.
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                m_PrintCount = Value  
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' DeliverySalesRep is an Integer stored apart from Salesmancode. Each one changes only through
    ''' its own setter or a load.
    ''' </summary>
    Public Property DeliverySalesRep() As Integer  
        Get 
            If Not IsAffected Then
                Return m_DeliverySalesRep
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then Throw New ExpressionFoundException("DeliverySalesRep")
                m_DeliverySalesRep = Value  
                DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
                AssignmentParams("@param_DeliverySalesRep") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' IsBatchLocked is only a stored flag. Nothing in this class acts on it.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean  
        Get 
            If Not IsAffected Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Boolean) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then Throw New ExpressionFoundException("IsBatchLocked")
                m_IsBatchLocked = Value  
                DirtyFields("IsBatchLocked") = "IsBatchLocked"
                AssignmentParams("@param_IsBatchLocked") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' Remarks may be Nothing after a load from a NULL column. Check for Nothing before calling
    ''' string members on it.
    ''' </summary>
    Public Property Remarks() As String  
        Get 
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value  
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' CheckFreeStockInBill is stored as given. No stock check runs here.
    ''' </summary>
    Public Property CheckFreeStockInBill() As Boolean  
        Get 
            If Not IsAffected Then
                Return m_CheckFreeStockInBill
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Boolean) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then Throw New ExpressionFoundException("CheckFreeStockInBill")
                m_CheckFreeStockInBill = Value  
                DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
                AssignmentParams("@param_CheckFreeStockInBill") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' CheckBatchFreeStock is stored as given. No stock check runs here.
    ''' </summary>
    Public Property CheckBatchFreeStock() As Boolean  
        Get 
            If Not IsAffected Then
                Return m_CheckBatchFreeStock
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Boolean) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then Throw New ExpressionFoundException("CheckBatchFreeStock")
                m_CheckBatchFreeStock = Value  
                DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
                AssignmentParams("@param_CheckBatchFreeStock") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' AreaCode accepts any Integer code without checking it.
    ''' </summary>
    Public Property AreaCode() As Integer  
        Get 
            If Not IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AreaCode") Then Throw New ExpressionFoundException("AreaCode")
                m_AreaCode = Value  
                DirtyFields("AreaCode") = "AreaCode"
                AssignmentParams("@param_AreaCode") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' ExciseDutyPercentage is a whole number. Under Option Strict a fractional rate needs an
    ''' explicit conversion, and CInt(12.5) gives 12.
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer  
        Get 
            If Not IsAffected Then
                Return m_ExciseDutyPercentage
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Integer) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then Throw New ExpressionFoundException("ExciseDutyPercentage")
                m_ExciseDutyPercentage = Value  
                ' Because the member is an Integer, a value of 12 set here is queued as the
                ' Integer 12. No fractional rate can reach AssignmentParams through this property.
                DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
                AssignmentParams("@param_ExciseDutyPercentage") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' AckConfirmationdate reads 1/1/0001 until a confirmation date is loaded or set.
    ''' </summary>
    Public Property AckConfirmationdate() As Date  
        Get 
            If Not IsAffected Then
                Return m_AckConfirmationdate
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As Date) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then Throw New ExpressionFoundException("AckConfirmationdate")
                m_AckConfirmationdate = Value  
                DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
                AssignmentParams("@param_AckConfirmationdate") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 

    ''' <summary>
    ''' AckConfirmationUser stays Nothing until it is loaded from a non-NULL column or set.
    ''' </summary>
    Public Property AckConfirmationUser() As String  
        Get 
            If Not IsAffected Then
                Return m_AckConfirmationUser
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Get  
        Set(ByVal Value As String) 
            If Not IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then Throw New ExpressionFoundException("AckConfirmationUser")
                m_AckConfirmationUser = Value  
                DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
                AssignmentParams("@param_AckConfirmationUser") = Value
            Else
                Throw New NoCurrentProformaSaleInformationException()
            End If
        End Set 
    End Property 


    ''' <summary>
    ''' Creates an empty record. Fields get values only through the setters, so every field assigned
    ''' this way is marked dirty. MyBase.New runs first and Table is assigned afterwards. Any work
    ''' the base constructor does happens before Table holds this table name.
    ''' </summary>
    Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are passed to the base as received. When the caller omits
        ' Transaction, the base gets Nothing.
        MyBase.New(Connection,  Transaction)
        ' The table name must match the table used by DeleteAll below. Both spell it separately.
        Table = "ProformaSaleInformation"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base unchanged, and IsLockRequired defaults
    ''' to False. As in the other constructor, Table is assigned only after the base constructor has
    ''' returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This overload takes a String as its first parameter, while the other takes an
        ' IDbConnection. A derived class therefore chooses the constructor by whether it passes a
        ' Condition first.
        MyBase.New(Condition,  Connection,  Transaction,  IsLockRequired)
        ' This is the same literal as in the other constructor. If only one were changed, objects
        ' of this class would get different Table values depending on which constructor built
        ' them.
        Table = "ProformaSaleInformation"

    End Sub

    ''' <summary>
    ''' Copies one row from Reader into the backing fields. It writes the m_ members directly and
    ''' does not go through the properties. A load therefore adds nothing to DirtyFields or
    ''' AssignmentParams, and it skips both the IsAffected check and the expression check. The
    ''' reader must already be positioned on a row, because this method never calls Read. Derived
    ''' classes may override it. An override that does not call MyBase leaves all of these fields
    ''' unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The Catch at the end only rethrows, so this Try adds no recovery. A failed column stops
        ' the load, and the exception goes to whoever called this method.
        Try
            ' Every column named in this block must be present in the result set. GetOrdinal
            ' throws IndexOutOfRangeException for a name it cannot find. A query that selects
            ' fewer columns therefore fails at the first missing one, and the fields assigned
            ' before that point keep their new values. A NULL column leaves its member untouched.
            ' Reloading into an object that was already filled keeps the earlier value for that
            ' field instead of clearing it. A fresh object keeps the type default: 0, False,
            ' Nothing, or 1/1/0001 for Date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")),  Integer ) 
            ' Each line calls GetOrdinal twice with the same literal. If the two names ever
            ' differed, IsDBNull would test one column while GetValue read another.
            if Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")),  Integer ) 
            ' Dates load with their time part intact. Comparisons with BillDate must account for
            ' that.
            if Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")),  Date ) 
            ' BillNumber is read from its own column. BNumber, loaded next, is not derived from
            ' it.
            if Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")),  Integer ) 
            ' A non-string column converts to its text form. A NULL column leaves the member as
            ' Nothing on a fresh object.
            if Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")),  String ) 
            ' SeriesName is loaded as text even though SeriesTransID above is numeric. The two are
            ' not checked against each other.
            if Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")),  String ) 
            ' If the column value cannot be converted to Date, CType throws InvalidCastException
            ' here. The load then stops, and Billtime and every later member keep their previous
            ' values.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) Then m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")),  Date ) 
            ' A decimal or money column is converted to binary Double. A stored 10.10 becomes the
            ' nearest representable Double, not exactly 10.10.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")),  Double ) 
            ' No scaling is applied during the load, so a stored 10 loads as 10.0.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) Then m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")),  Double ) 
            ' If this column is text, a numeric string such as "12" converts to 12, while "A12"
            ' throws InvalidCastException.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) Then m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) Then m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) Then m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")),  Date ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) Then m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")),  Double ) 
            ' OrderID is read as Integer. OrderNumber and OrderDate are loaded later from their
            ' own columns.
            if Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) Then m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) Then m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")),  Date ) 
            ' If Namemodified is stored as a bit column, VB conversion turns True into -1 and
            ' False into 0. That -1 is what the Namemodified getter then returns.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) Then m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) Then m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) Then m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) Then m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) Then m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) Then m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) Then m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) Then m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")),  Date ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) Then m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) Then m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) Then m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) Then m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) Then m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) Then m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) Then m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) Then m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) Then m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")),  Date ) 
            ' Totalitems is read as Integer. A fractional value in the column is rounded during
            ' the conversion.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")),  Integer ) 
            ' A fractional stored quantity such as 2.5 keeps its fraction here, unlike Totalitems
            ' on the line above.
            if Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")),  Integer ) 
            ' ROD is narrowed to Single, which keeps about seven significant digits. A column
            ' value of 0.1 loads as 0.100000001490116 when it is later widened back to Double.
            if Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")),  Single ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) Then m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) Then m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) Then m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) Then m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) Then m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) Then m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")),  Double ) 
            ' DueDate keeps any time part stored in the column. Date-only comparisons must strip
            ' it.
            if Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")),  Date ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")),  Date ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) Then m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) Then m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) Then m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) Then m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) Then m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) Then m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")),  String ) 
            ' A bit column maps straight to Boolean. An integer column converts with any nonzero
            ' value becoming True, so a stored 2 reads as True, the same as 1.
            if Not Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")) Then m_DCProcessedTag = CType(Reader.GetValue(Reader.GetOrdinal("DCProcessedTag")),  Boolean ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) Then m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) Then m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")),  Boolean ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) Then m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) Then m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")),  Double ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")),  Integer ) 
            ' The stored count is loaded as it is and is not incremented. PrintCount returns this
            ' value until a caller sets a new one.
            if Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) Then m_DeliverySalesRep = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")),  Integer ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")),  Boolean ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")),  String ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) Then m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")),  Boolean ) 
            if Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) Then m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")),  Boolean ) 
            ' AreaCode is read as Integer. A text column holding digits such as "7" converts to 7.
            if Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")),  Integer ) 
            ' CType from a boxed value to Integer rounds a fractional numeric to the nearest even
            ' whole number. A decimal column holding 12.5 loads as 12, and 13.5 loads as 14. A
            ' value outside the Integer range throws OverflowException, which stops the load at
            ' this column.
            if Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) Then m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")),  Integer ) 
            ' AckConfirmationdate is loaded after AreaCode and ExciseDutyPercentage. A failure in
            ' either of those lines leaves this member unchanged.
            if Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) Then m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")),  Date ) 
            ' This is the last column loaded. If any earlier GetOrdinal or conversion throws, this
            ' field and the ones before it that were not yet reached keep their previous values.
            if Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) Then m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")),  String ) 
        Catch ex As Exception
            ' The same exception object is thrown again without being wrapped. Callers therefore
            ' catch the original type, such as IndexOutOfRangeException or InvalidCastException.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Removes every row of ProformaSaleInformation in one statement and returns the count that
    ''' ExecuteNonQuery reports. The method is Shared, so it reads no instance state such as
    ''' IsAffected or Table. The table name is fixed in the SQL text.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing ) As Integer 
        ' Any exception from the command reaches the caller unchanged through the Catch below.
        ' This includes an error from a foreign-key conflict.
        Try
            ' The statement has no WHERE clause. Inside an uncommitted transaction it can still be
            ' rolled back by the caller; without one it takes effect at once.
            Dim sSQL As String = "DELETE FROM ProformaSaleInformation"
            ' Cmd must not be Nothing, because the first member access inside this block would
            ' throw NullReferenceException.
            With Cmd
                ' The caller's Cmd is reused. Its Connection, CommandText and Transaction are
                ' overwritten and stay set after the call returns, so any earlier text or
                ' transaction on that command is lost. Its Parameters are not touched. Con must
                ' already be open, because nothing here opens it, and ExecuteNonQuery on a closed
                ' connection throws InvalidOperationException.
                .Connection = Con
                ' This text replaces whatever CommandText the caller had set. CommandType is not
                ' reset, so the command must already be of type Text for the DELETE to run.
                .CommandText = sSQL
                ' Trans may be Nothing, in which case the command carries no transaction. With
                ' SqlClient, if Con has a pending local transaction, a command with no transaction
                ' is rejected by ExecuteNonQuery, so pass that transaction here. A transaction
                ' that belongs to a different connection is rejected as well.
                .Transaction = Trans
                ' The result is the rows-affected count. With SQL Server, rows changed by triggers
                ' are added to this count, and SET NOCOUNT ON makes it -1. Do not treat -1 as
                ' "nothing deleted".
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            ' The caught exception is rethrown unchanged, and no rollback is attempted. An open
            ' Trans stays with the caller to commit or roll back.
            Throw ex
        End Try
    End Function 

    ''' <summary>
    ''' Condition is appended after WHERE exactly as given. It must be a complete predicate written
    ''' in this table's column names. If Condition is empty or Nothing, the text ends in "WHERE "
    ''' with nothing after it, and the database rejects it. This overload therefore never falls back
    ''' to deleting every row; the other overload does that.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing ) As Integer 
        ' A malformed Condition surfaces as the provider's exception. ExecuteNonQuery throws it,
        ' and the Catch below passes it on.
        Try
            ' Example: a Condition of "BillNumber = 105 AND TerminalNumber = 2" gives "DELETE FROM
            ' ProformaSaleInformation WHERE BillNumber = 105 AND TerminalNumber = 2".
            Dim sSQL As String = "DELETE FROM ProformaSaleInformation WHERE " & Condition
            ' As in the other overload, a Nothing Cmd fails at the first assignment inside this
            ' block.
            With Cmd
                ' Same reuse of the caller's command as the unconditional overload: Connection,
                ' CommandText and Transaction stay set after return, and Con must already be open.
                .Connection = Con
                ' Any items already in Cmd.Parameters stay attached. A Condition that uses a
                ' placeholder such as @id relies on the caller having added that parameter to Cmd.
                .CommandText = sSQL
                ' Trans must belong to Con. A transaction from another connection is rejected when
                ' the command runs.
                .Transaction = Trans
                ' Returns the rows-affected count. A Condition that matches nothing returns 0 and
                ' raises no error.
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            ' This rethrows unchanged, the same as the other overload, and leaves any open
            ' transaction for the caller to finish.
            Throw ex
        End Try
    End Function 
End Class
