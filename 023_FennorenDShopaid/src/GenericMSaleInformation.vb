Imports Fennoren

''' <summary>
''' Base record for one MSaleInformation row. MustInherit and the Protected constructors mean only a
''' derived class can be created. Every public property shares one guard: a read or write while
''' IsAffected is True throws NoCurrentMSaleInformationException. A write also throws
''' ExpressionFoundException when an expression is already queued for that column. Being
''' Serializable, all the private members below are part of the serialized state.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMSaleInformation
Inherits GenericWrapper

#Region "Field Variables"
''' <summary>
''' Members start at their type defaults until loaded or set: 0 for numbers, False for flags,
''' Nothing for strings and Date.MinValue for dates. A NULL column leaves the default in place.
''' </summary>
Dim m_SeriesTransID As Integer
''' <summary>
''' Each m_ member below is Private, so derived classes cannot assign it directly. Outside this
''' class it changes only through its own property, which does the bookkeeping, or through
''' SetFieldValuesToFieldMembers, which skips it.
''' </summary>
Dim m_Terminalnumber As Integer
''' <summary>
''' m_Billdate and m_Billtime are both Date, and each can carry a full date and time. So two
''' complete values are kept, and either one may hold a date part or a time part that the other does
''' not match.
''' </summary>
Dim m_Billdate As Date
Dim m_Billnumber As Integer
''' <summary>
''' Text counterpart of the Integer m_Billnumber. The loader fills the two from different columns,
''' so a row where they disagree loads exactly as stored and stays that way.
''' </summary>
Dim m_BNumber As String
Dim m_SeriesName As String
Dim m_Billtime As Date
''' <summary>
''' The amounts from here on are Double, which is binary floating point. 0.1 + 0.2 gives
''' 0.30000000000000004, not 0.3, so an equality test on loaded or summed amounts needs a tolerance.
''' </summary>
Dim m_Discountamount As Double
Dim m_Discountpercentage As Double
Dim m_Billamount As Double
Dim m_Salesmancode As Integer
Dim m_Username As String
Dim m_Customercode As String
Dim m_Customername As String
Dim m_Doctorcode As Integer
Dim m_Doctorname As String
Dim m_Additionalinformation As String
''' <summary>
''' Kept as text. A 16-digit number would not fit an Integer, whose maximum is 2147483647, and as a
''' String it keeps any leading zeros, spaces or dashes exactly as they were read or given.
''' </summary>
Dim m_Creditcardnumber As String
Dim m_Creditcardinformation As String
Dim m_Transactionvalidity As Integer
Dim m_Cancelleddate As Date
Dim m_Address As String
Dim m_Amounttendered As Double
''' <summary>
''' Integer, while m_OrderNumber further down is a String. They are loaded from separate columns and
''' never compared, so an order ID of 12 and an order number of "0012" sit side by side untouched.
''' </summary>
Dim m_OrderID As Integer
Dim m_Cardtype As Integer
Dim m_Couponvalue As Double
Dim m_Margin As Double
Dim m_Usercancelled As String
Dim m_Cancelledtime As Date
''' <summary>
''' Integer rather than Boolean, so values other than 0 and 1 are kept as given. A stored 2 stays 2
''' here, whereas the Boolean members collapse any nonzero value to True on load.
''' </summary>
Dim m_Namemodified As Integer
Dim m_Rstpercentage As Double
Dim m_Rstamount As Double
Dim m_Deliverytype As Integer
Dim m_Patientname As String
Dim m_Deliveryperson As String
Dim m_Returnbillnumber As String
Dim m_Returnbilldate As Date
Dim m_Chargecode1 As String
Dim m_Chargeamount1 As Double
Dim m_Chargepercentage1 As Double
Dim m_Chargecode2 As String
Dim m_Chargeamount2 As Double
Dim m_Chargepercentage2 As Double
Dim m_Servicechargepercentage As Double
Dim m_Servicechargeamount As Double
Dim m_Lastsaledate As Date
Dim m_Totalitems As Integer
Dim m_Totalquantity As Double
Dim m_Locationid As Integer
''' <summary>
''' Single, unlike the Double amounts around it, so it has about seven significant digits.
''' </summary>
Dim m_ROD As Single
Dim m_Splitcashamt As Double
Dim m_Splitcardamt As Double
Dim m_Splitcouponamt As Double
Dim m_Splitcreditamt As Double
Dim m_Totalsavings As Double
Dim m_GrossAmount As Double
Dim m_TaxAmount As Double
Dim m_AdjustedReturnValue As Double
Dim m_DueDate As Date
Dim m_OrderNumber As String
Dim m_OrderDate As Date
Dim m_BankCode As Integer
Dim m_OtherCredit As Double
Dim m_OtherDebit As Double
Dim m_TotalFreeQty As Double
Dim m_FirstSalesAmount As Double
Dim m_FirstSalesTax As Double
Dim m_SecondSalesAmount As Double
Dim m_SecondSalesTax As Double
Dim m_DivisionCode As String
''' <summary>
''' Changes only through the SaveTag setter or a load. Nothing else in this class reads it to decide
''' what is saved or how.
''' </summary>
Dim m_SaveTag As Integer
Dim m_ModificationCount As Integer
Dim m_ProductDiscountAmount As Double
Dim m_CreditNoteAmount As Double
Dim m_DebitNoteAmount As Double
Dim m_CSTType As Integer
''' <summary>
''' Boolean members from here on start at False, so a row whose flag column is NULL reads exactly
''' like a row where the flag was stored as 0.
''' </summary>
Dim m_IsBatchLocked As Boolean
Dim m_Remarks As String
Dim m_CheckFreeStockInBill As Boolean
Dim m_CheckBatchFreeStock As Boolean
Dim m_AreaCode As Integer
''' <summary>
''' Integer, unlike the Double percentages beside it, so it holds whole percentages only.
''' </summary>
Dim m_ExciseDutyPercentage As Integer
Dim m_AckConfirmationdate As Date
Dim m_AckConfirmationUser As String
Dim m_BatchReleasedDate As Date
Dim m_BatchReleasedUser As String
Dim m_FAUpdatedStatus As Boolean
Dim m_FACancelledStatus As Boolean
Dim m_IssuedDate As Date
Dim m_IssuedUser As String
Dim m_ShiftNumber As Integer
Dim m_SplitChequeAmt As Double
''' <summary>
''' Byte, so only 0 to 255 fit.
''' </summary>
Dim m_BillMode As Byte
Dim m_CancelRemark As String
Dim m_IsSplitPayment As Boolean
Dim m_IsPickListGen As Boolean
Dim m_SalesRepCustomerCode As Integer
Dim m_ShiftDate As Date
Dim m_CustomerPoint As Double
''' <summary>
''' A third bill identifier beside m_Billnumber (Integer) and m_BNumber (String). Each of the three
''' is loaded and queued on its own, and none is derived from another.
''' </summary>
Dim m_BillAckNumber As Integer
Dim m_TableSeries As String
Dim m_CustomerPhone As String
Dim m_Advance As Double
''' <summary>
''' No lower bound is applied anywhere in this class, so a negative guest count loads and can be
''' assigned unchanged.
''' </summary>
Dim m_NoOfGuest As Integer
Dim m_HallCode As Integer
Dim m_PayStatus As Integer
Dim m_Cashier As String
Dim m_SystemName As String
Dim m_SplitGVAmount As Double
Dim m_SplitCCNAmount As Double
Dim m_ProductionCentreCode As Integer
Dim m_RefBillNumber As String
Dim m_RefBillDate As Date
Dim m_IsCCN As Boolean
Dim m_IsPartiallyDelivered As Boolean
Dim m_SplitPointsAmount As Double
Dim m_SplitGCAmount As Double
Dim m_SettlementDate As Date
Dim m_SettlementShiftNumber As Integer
Dim m_SettlementShiftDate As Date
''' <summary>
''' Loaded like the other Integer codes. This class never uses it to filter or choose rows; that
''' choice rests with the Condition given to the constructor.
''' </summary>
Dim m_CompanyCode As Integer
Dim m_PrintCount As Integer
Dim m_IsTaxBeforeDiscount As Boolean
Dim m_DiscountId As Integer
Dim m_CenVat As Double
Dim m_Educess As Double
Dim m_Sheducess As Double
Dim m_InsuranceCompanyCode As Integer
''' <summary>
''' Held as read or given, with no trimming or length check. If the provider pads a fixed-width text
''' column with spaces, that padding remains in the member and in the getter's result.
''' </summary>
Dim m_SwipeInfo As String
Dim m_AlternateCode As String
''' <summary>
''' Long, the only 64-bit member.
''' </summary>
Dim m_POGroupID As Long
#End Region

#Region "Public Properties"
''' <summary>
''' Every property in this region repeats this exact shape. A change to the guard or to the
''' bookkeeping must be made in all of them, or the properties will behave differently from one
''' another.
''' </summary>
Public Property SeriesTransID() As Integer
   Get
       ' IsAffected being True means there is no current bill. The getter throws rather than
       ' return a default that could be mistaken for loaded data.
       If Not Me.IsAffected Then
           ' The getter does not consult ExpressionParams. When an expression is queued for this
           ' column, it still returns the in-memory member, not what the expression will produce.
           Return m_SeriesTransID
       Else
           ' Any code that walks over every property, such as a loop copying values into a form,
           ' must test IsAffected first or catch this exception, because the first read with no
           ' current bill stops the loop.
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       ' Both checks run before anything is changed. A rejected write leaves the member,
       ' DirtyFields and AssignmentParams exactly as they were.
       If Not Me.IsAffected Then
           ' One save cannot carry both an expression and a plain value for a column. The key is
           ' "@param_" followed by the property name, and it must match the AssignmentParams key
           ' below character for character, or this check never fires.
           If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
    			' The exception is given the bare property name, without the "@param_" prefix used
    			' as the key.
    			Throw (New ExpressionFoundException("SeriesTransID"))
    		Else
               ' There is no comparison with the current value and no range check. Writing the
               ' value the member already holds still marks it dirty and queues it, and a negative
               ' or out-of-range value is stored as given.
               m_SeriesTransID = Value
               ' Keyed and valued by the property name. Writing the property again uses the same
               ' key, so DirtyFields names each field once however often it is set.
               DirtyFields("SeriesTransID") = "SeriesTransID"
               ' The queued value is the argument boxed as the property's own type. A later write
               ' to this property goes to the same key, so the last value given is the one held.
               AssignmentParams("@param_SeriesTransID") = Value
    		End If
       Else
           ' Same exception as the getter. A write with no current bill fails before
           ' ExpressionParams is even looked at.
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer round trip. The setter boxes Value as Integer into AssignmentParams and the getter
''' returns the member, so setting 7 and then reading gives 7 before any save, with no conversion to
''' the column's type here.
''' </summary>
Public Property Terminalnumber() As Integer
   Get
       If Not Me.IsAffected Then
           ' After a set followed by a reload, this returns the reloaded value, because the loader
           ' writes m_Terminalnumber directly. The value set earlier stays under its key in
           ' AssignmentParams, since the loader removes nothing from that collection.
           Return m_Terminalnumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Terminalnumber") Then
    			' This class offers no way to drop a queued expression. Until the
    			' "@param_Terminalnumber" entry is gone from ExpressionParams, every write to this
    			' property throws here, whatever value is passed.
    			Throw (New ExpressionFoundException("Terminalnumber"))
    		Else
               m_Terminalnumber = Value
               DirtyFields("Terminalnumber") = "Terminalnumber"
               AssignmentParams("@param_Terminalnumber") = Value
    		End If
       Else
           ' Built with no arguments, unlike ExpressionFoundException, which is given the property
           ' name. A caller setting several properties in a row cannot tell from the constructor
           ' arguments which setter raised it.
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Billdate and Billtime are separate Date members loaded from separate columns. Setting one never
''' adjusts the other, so moving a bill in time means writing both.
''' </summary>
Public Property Billdate() As Date
   Get
       If Not Me.IsAffected Then
           ' Returns the member with its time part. Comparing two Billdate values with = compares
           ' them to the tick, so a date loaded as 10:15 on a day is not equal to midnight of that
           ' same day.
           Return m_Billdate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Billdate") Then
    			Throw (New ExpressionFoundException("Billdate"))
    		Else
               m_Billdate = Value
               DirtyFields("Billdate") = "Billdate"
               ' Queued as the Date given, time of day included. Assigning Date.Today queues
               ' midnight of the current day, and assigning Date.Now queues the current time as
               ' well.
               AssignmentParams("@param_Billdate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Integer, so the largest bill number it can hold is 2147483647. With VB's default overflow
''' checking, a caller computing one more fails before reaching the setter, and a larger stored
''' value fails the load instead.
''' </summary>
Public Property Billnumber() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Billnumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Billnumber") Then
    			Throw (New ExpressionFoundException("Billnumber"))
    		Else
               m_Billnumber = Value
               DirtyFields("Billnumber") = "Billnumber"
               AssignmentParams("@param_Billnumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' BNumber is text and Billnumber is an Integer. They are stored and queued independently, and
''' nothing here keeps them consistent with each other.
''' </summary>
Public Property BNumber() As String
   Get
       If Not Me.IsAffected Then
           Return m_BNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
    			Throw (New ExpressionFoundException("BNumber"))
    		Else
               m_BNumber = Value
               DirtyFields("BNumber") = "BNumber"
               ' Nothing is queued as Nothing and "" as an empty string. The two stay distinct in
               ' the member and in AssignmentParams, although VB's = operator on strings treats
               ' them as equal.
               AssignmentParams("@param_BNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No trimming or case change is applied, so "A " and "A" are stored and queued as different
''' values, and "a" differs from both.
''' </summary>
Public Property SeriesName() As String
   Get
       If Not Me.IsAffected Then
           Return m_SeriesName
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
    			Throw (New ExpressionFoundException("SeriesName"))
    		Else
               m_SeriesName = Value
               DirtyFields("SeriesName") = "SeriesName"
               AssignmentParams("@param_SeriesName") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Code that needs only the time of day can read Billtime.TimeOfDay. Comparing whole Date values
''' also compares the date part, which is 1 January of year 1 when the column was NULL.
''' </summary>
Public Property Billtime() As Date
   Get
       If Not Me.IsAffected Then
           Return m_Billtime
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Billtime") Then
    			Throw (New ExpressionFoundException("Billtime"))
    		Else
               m_Billtime = Value
               DirtyFields("Billtime") = "Billtime"
               AssignmentParams("@param_Billtime") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Discountamount and Discountpercentage are independent. Setting the percentage to 10 on a bill of
''' 500 leaves Discountamount at whatever it held, not 50.
''' </summary>
Public Property Discountamount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Discountamount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Discountamount") Then
    			Throw (New ExpressionFoundException("Discountamount"))
    		Else
               m_Discountamount = Value
               DirtyFields("Discountamount") = "Discountamount"
               ' The Double is queued unrounded. Setting 33.333333 queues 33.333333, not an amount
               ' rounded to two decimals, so any currency rounding must be done by the caller
               ' before assigning.
               AssignmentParams("@param_Discountamount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No range check: 150 and -5 are stored and queued as given. Nothing here scales the value either,
''' so 10 and 0.1 are different percentages to this property, and the caller must keep one
''' convention.
''' </summary>
Public Property Discountpercentage() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Discountpercentage
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Discountpercentage") Then
    			Throw (New ExpressionFoundException("Discountpercentage"))
    		Else
               m_Discountpercentage = Value
               DirtyFields("Discountpercentage") = "Discountpercentage"
               AssignmentParams("@param_Discountpercentage") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Billamount is stored as given. Nothing here recomputes it when GrossAmount, TaxAmount, the
''' discounts or the charges change.
''' </summary>
Public Property Billamount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Billamount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Billamount") Then
    			Throw (New ExpressionFoundException("Billamount"))
    		Else
               m_Billamount = Value
               DirtyFields("Billamount") = "Billamount"
               ' Double.NaN or an infinity passes this setter unchecked and is queued as it is.
               ' Double.NaN = Double.NaN is False in VB, so equality tests on such a stored value
               ' fail.
               AssignmentParams("@param_Billamount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer, so a caller holding the code as text such as "12" must convert it before assigning.
''' With Option Strict On the compiler rejects a String argument here.
''' </summary>
Public Property Salesmancode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Salesmancode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Salesmancode") Then
    			Throw (New ExpressionFoundException("Salesmancode"))
    		Else
               m_Salesmancode = Value
               DirtyFields("Salesmancode") = "Salesmancode"
               AssignmentParams("@param_Salesmancode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No length limit applies in this setter. Text longer than the column allows is accepted and
''' queued whole, so no length error can come from this property itself.
''' </summary>
Public Property Username() As String
   Get
       If Not Me.IsAffected Then
           Return m_Username
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Username") Then
    			Throw (New ExpressionFoundException("Username"))
    		Else
               m_Username = Value
               DirtyFields("Username") = "Username"
               AssignmentParams("@param_Username") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Customercode is a String, so a code like "007" keeps its leading zeros. Salesmancode and
''' Doctorcode are Integers and cannot.
''' </summary>
Public Property Customercode() As String
   Get
       If Not Me.IsAffected Then
           Return m_Customercode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Customercode") Then
    			Throw (New ExpressionFoundException("Customercode"))
    		Else
               m_Customercode = Value
               DirtyFields("Customercode") = "Customercode"
               ' The string is queued exactly as given, so " 007" with a leading space and "007"
               ' are different values, and no padding or trimming happens on the way into
               ' AssignmentParams.
               AssignmentParams("@param_Customercode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from Patientname and Doctorname. Setting one name leaves the other two members and
''' their queued entries unchanged, so a new customer name does not clear an old patient name.
''' </summary>
Public Property Customername() As String
   Get
       If Not Me.IsAffected Then
           Return m_Customername
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Customername") Then
    			Throw (New ExpressionFoundException("Customername"))
    		Else
               m_Customername = Value
               DirtyFields("Customername") = "Customername"
               AssignmentParams("@param_Customername") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Integer, unlike Doctorname beside it. The two are set and loaded separately, so the code can be
''' changed while Doctorname still holds the name that went with the previous code.
''' </summary>
Public Property Doctorcode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Doctorcode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Doctorcode") Then
    			Throw (New ExpressionFoundException("Doctorcode"))
    		Else
               m_Doctorcode = Value
               DirtyFields("Doctorcode") = "Doctorcode"
               AssignmentParams("@param_Doctorcode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Assigning Nothing is allowed and queues Nothing. Reading it back then returns Nothing, so a
''' caller that calls Length or Trim on the result throws NullReferenceException.
''' </summary>
Public Property Doctorname() As String
   Get
       If Not Me.IsAffected Then
           Return m_Doctorname
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Doctorname") Then
    			Throw (New ExpressionFoundException("Doctorname"))
    		Else
               m_Doctorname = Value
               DirtyFields("Doctorname") = "Doctorname"
               AssignmentParams("@param_Doctorname") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Free text passed through unchanged. Line breaks, tabs and any other characters are stored and
''' queued exactly as given.
''' </summary>
Public Property Additionalinformation() As String
   Get
       If Not Me.IsAffected Then
           Return m_Additionalinformation
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Additionalinformation") Then
    			Throw (New ExpressionFoundException("Additionalinformation"))
    		Else
               m_Additionalinformation = Value
               DirtyFields("Additionalinformation") = "Additionalinformation"
               AssignmentParams("@param_Additionalinformation") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text, so spaces or dashes inside the number survive. "1234 5678" and "12345678" are different
''' values to this property, and no reformatting is applied on set or load.
''' </summary>
Public Property Creditcardnumber() As String
   Get
       If Not Me.IsAffected Then
           Return m_Creditcardnumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Creditcardnumber") Then
    			Throw (New ExpressionFoundException("Creditcardnumber"))
    		Else
               m_Creditcardnumber = Value
               DirtyFields("Creditcardnumber") = "Creditcardnumber"
               AssignmentParams("@param_Creditcardnumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of Creditcardnumber and Cardtype. Nothing here checks that the three describe the
''' same card, and setting one leaves the other two as they were.
''' </summary>
Public Property Creditcardinformation() As String
   Get
       If Not Me.IsAffected Then
           Return m_Creditcardinformation
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Creditcardinformation") Then
    			Throw (New ExpressionFoundException("Creditcardinformation"))
    		Else
               m_Creditcardinformation = Value
               DirtyFields("Creditcardinformation") = "Creditcardinformation"
               AssignmentParams("@param_Creditcardinformation") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer taken as given. This class attaches no meaning to particular values, so any Integer,
''' including negatives, is stored and queued.
''' </summary>
Public Property Transactionvalidity() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Transactionvalidity
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
    			Throw (New ExpressionFoundException("Transactionvalidity"))
    		Else
               m_Transactionvalidity = Value
               DirtyFields("Transactionvalidity") = "Transactionvalidity"
               AssignmentParams("@param_Transactionvalidity") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Cancelleddate, Cancelledtime, Usercancelled and CancelRemark are separate members. Writing one
''' leaves the others at their loaded values, and each is queued on its own.
''' </summary>
Public Property Cancelleddate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_Cancelleddate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Cancelleddate") Then
    			Throw (New ExpressionFoundException("Cancelleddate"))
    		Else
               m_Cancelleddate = Value
               DirtyFields("Cancelleddate") = "Cancelleddate"
               ' Setting a cancellation date has no effect on Transactionvalidity or
               ' FACancelledStatus. Those change only through their own setters or a load.
               AssignmentParams("@param_Cancelleddate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from CustomerPhone and Customername. Multi-line text is stored as one string with its
''' line breaks intact.
''' </summary>
Public Property Address() As String
   Get
       If Not Me.IsAffected Then
           Return m_Address
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Address") Then
    			Throw (New ExpressionFoundException("Address"))
    		Else
               m_Address = Value
               DirtyFields("Address") = "Address"
               AssignmentParams("@param_Address") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not compared with Billamount. Tendering 450 against a bill of 500 is accepted, and no change or
''' balance due is derived from the two here.
''' </summary>
Public Property Amounttendered() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Amounttendered
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Amounttendered") Then
    			Throw (New ExpressionFoundException("Amounttendered"))
    		Else
               m_Amounttendered = Value
               DirtyFields("Amounttendered") = "Amounttendered"
               AssignmentParams("@param_Amounttendered") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer kept apart from OrderNumber and OrderDate. Changing it neither clears nor reloads
''' those two, so after a write they may describe a different order.
''' </summary>
Public Property OrderID() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_OrderID
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_OrderID") Then
    			Throw (New ExpressionFoundException("OrderID"))
    		Else
               m_OrderID = Value
               DirtyFields("OrderID") = "OrderID"
               AssignmentParams("@param_OrderID") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code with no enumeration behind it in this class, so any Integer, including
''' negatives, is stored and queued.
''' </summary>
Public Property Cardtype() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Cardtype
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Cardtype") Then
    			Throw (New ExpressionFoundException("Cardtype"))
    		Else
               m_Cardtype = Value
               DirtyFields("Cardtype") = "Cardtype"
               AssignmentParams("@param_Cardtype") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from Splitcouponamt. A coupon value of 50 with Splitcouponamt at 0 is stored as is, and
''' neither member is ever derived from the other.
''' </summary>
Public Property Couponvalue() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Couponvalue
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Couponvalue") Then
    			Throw (New ExpressionFoundException("Couponvalue"))
    		Else
               m_Couponvalue = Value
               DirtyFields("Couponvalue") = "Couponvalue"
               AssignmentParams("@param_Couponvalue") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double taken as given. Nothing here derives it from GrossAmount or any cost figure, and a
''' negative margin is accepted.
''' </summary>
Public Property Margin() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Margin
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Margin") Then
    			Throw (New ExpressionFoundException("Margin"))
    		Else
               m_Margin = Value
               DirtyFields("Margin") = "Margin"
               AssignmentParams("@param_Margin") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text, unlike the Date and flag members that surround it. An empty string and Nothing are both
''' possible values and are queued differently.
''' </summary>
Public Property Usercancelled() As String
   Get
       If Not Me.IsAffected Then
           Return m_Usercancelled
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Usercancelled") Then
    			Throw (New ExpressionFoundException("Usercancelled"))
    		Else
               m_Usercancelled = Value
               DirtyFields("Usercancelled") = "Usercancelled"
               AssignmentParams("@param_Usercancelled") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Assigning Cancelledtime alone queues only this key. A time set with no Cancelleddate beside it
''' is accepted without complaint.
''' </summary>
Public Property Cancelledtime() As Date
   Get
       If Not Me.IsAffected Then
           Return m_Cancelledtime
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Cancelledtime") Then
    			Throw (New ExpressionFoundException("Cancelledtime"))
    		Else
               m_Cancelledtime = Value
               DirtyFields("Cancelledtime") = "Cancelledtime"
               AssignmentParams("@param_Cancelledtime") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not touched when Customername or Patientname change. It moves only when assigned here or loaded,
''' so it does not record name edits by itself.
''' </summary>
Public Property Namemodified() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Namemodified
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Namemodified") Then
    			Throw (New ExpressionFoundException("Namemodified"))
    		Else
               m_Namemodified = Value
               DirtyFields("Namemodified") = "Namemodified"
               AssignmentParams("@param_Namemodified") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Rstpercentage and Rstamount are independent. A percentage of 8 on a GrossAmount of 1000 does not
''' set Rstamount to 80; the caller must assign that amount too.
''' </summary>
Public Property Rstpercentage() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Rstpercentage
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Rstpercentage") Then
    			Throw (New ExpressionFoundException("Rstpercentage"))
    		Else
               m_Rstpercentage = Value
               DirtyFields("Rstpercentage") = "Rstpercentage"
               AssignmentParams("@param_Rstpercentage") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not added into TaxAmount or Billamount here. Changing it leaves both of those members and their
''' queued entries unchanged.
''' </summary>
Public Property Rstamount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Rstamount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Rstamount") Then
    			Throw (New ExpressionFoundException("Rstamount"))
    		Else
               m_Rstamount = Value
               DirtyFields("Rstamount") = "Rstamount"
               AssignmentParams("@param_Rstamount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code. IsPartiallyDelivered and Deliveryperson are separate members, and this setter
''' touches neither.
''' </summary>
Public Property Deliverytype() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Deliverytype
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Deliverytype") Then
    			Throw (New ExpressionFoundException("Deliverytype"))
    		Else
               m_Deliverytype = Value
               DirtyFields("Deliverytype") = "Deliverytype"
               AssignmentParams("@param_Deliverytype") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Kept apart from Customername, so a bill can carry a patient name that differs from the customer
''' name, and each is queued under its own key.
''' </summary>
Public Property Patientname() As String
   Get
       If Not Me.IsAffected Then
           Return m_Patientname
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Patientname") Then
    			Throw (New ExpressionFoundException("Patientname"))
    		Else
               m_Patientname = Value
               DirtyFields("Patientname") = "Patientname"
               AssignmentParams("@param_Patientname") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A name held as text, not a code. No link to Salesmancode or any other Integer code is kept here.
''' </summary>
Public Property Deliveryperson() As String
   Get
       If Not Me.IsAffected Then
           Return m_Deliveryperson
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Deliveryperson") Then
    			Throw (New ExpressionFoundException("Deliveryperson"))
    		Else
               m_Deliveryperson = Value
               DirtyFields("Deliveryperson") = "Deliveryperson"
               AssignmentParams("@param_Deliveryperson") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text, while Billnumber is an Integer. A return bill number "105" is never compared with a
''' Billnumber of 105 here, and RefBillNumber is yet another separate reference.
''' </summary>
Public Property Returnbillnumber() As String
   Get
       If Not Me.IsAffected Then
           Return m_Returnbillnumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Returnbillnumber") Then
    			Throw (New ExpressionFoundException("Returnbillnumber"))
    		Else
               m_Returnbillnumber = Value
               DirtyFields("Returnbillnumber") = "Returnbillnumber"
               AssignmentParams("@param_Returnbillnumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not checked against Billdate. A return date earlier than the bill date is accepted and queued.
''' </summary>
Public Property Returnbilldate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_Returnbilldate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Returnbilldate") Then
    			Throw (New ExpressionFoundException("Returnbilldate"))
    		Else
               m_Returnbilldate = Value
               DirtyFields("Returnbilldate") = "Returnbilldate"
               AssignmentParams("@param_Returnbilldate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Chargecode1, Chargeamount1 and Chargepercentage1 are independent, as are the three members
''' ending in 2. Setting a percentage does not derive the matching amount.
''' </summary>
Public Property Chargecode1() As String
   Get
       If Not Me.IsAffected Then
           Return m_Chargecode1
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargecode1") Then
    			Throw (New ExpressionFoundException("Chargecode1"))
    		Else
               m_Chargecode1 = Value
               DirtyFields("Chargecode1") = "Chargecode1"
               ' The code text is queued as given. There is no lookup to confirm that the code
               ' exists, and Chargeamount1 keeps its old value after the write.
               AssignmentParams("@param_Chargecode1") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not added into Billamount here. Setting 25 leaves Billamount at the total it held before.
''' </summary>
Public Property Chargeamount1() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Chargeamount1
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargeamount1") Then
    			Throw (New ExpressionFoundException("Chargeamount1"))
    		Else
               m_Chargeamount1 = Value
               DirtyFields("Chargeamount1") = "Chargeamount1"
               AssignmentParams("@param_Chargeamount1") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double, so 2.5 percent is kept exactly as 2.5. No range check stops 250 or a negative value.
''' </summary>
Public Property Chargepercentage1() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Chargepercentage1
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargepercentage1") Then
    			Throw (New ExpressionFoundException("Chargepercentage1"))
    		Else
               m_Chargepercentage1 = Value
               DirtyFields("Chargepercentage1") = "Chargepercentage1"
               AssignmentParams("@param_Chargepercentage1") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' The second charge slot, handled exactly like Chargecode1. The two codes are never compared, so
''' both slots may hold the same code.
''' </summary>
Public Property Chargecode2() As String
   Get
       If Not Me.IsAffected Then
           Return m_Chargecode2
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargecode2") Then
    			Throw (New ExpressionFoundException("Chargecode2"))
    		Else
               m_Chargecode2 = Value
               DirtyFields("Chargecode2") = "Chargecode2"
               AssignmentParams("@param_Chargecode2") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of Chargeamount1. Nothing sums the two slots, so a total of charges has to be
''' computed by the caller.
''' </summary>
Public Property Chargeamount2() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Chargeamount2
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargeamount2") Then
    			Throw (New ExpressionFoundException("Chargeamount2"))
    		Else
               m_Chargeamount2 = Value
               DirtyFields("Chargeamount2") = "Chargeamount2"
               AssignmentParams("@param_Chargeamount2") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Stored as given, like Chargepercentage1. A negative percentage is not rejected.
''' </summary>
Public Property Chargepercentage2() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Chargepercentage2
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Chargepercentage2") Then
    			Throw (New ExpressionFoundException("Chargepercentage2"))
    		Else
               m_Chargepercentage2 = Value
               DirtyFields("Chargepercentage2") = "Chargepercentage2"
               AssignmentParams("@param_Chargepercentage2") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not tied to Servicechargeamount. Setting 10 leaves the amount unchanged, as with the discount
''' and charge pairs, and no base amount is consulted.
''' </summary>
Public Property Servicechargepercentage() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Servicechargepercentage
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then
    			Throw (New ExpressionFoundException("Servicechargepercentage"))
    		Else
               m_Servicechargepercentage = Value
               DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
               AssignmentParams("@param_Servicechargepercentage") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Stored as given and not added into Billamount. Reading Billamount after setting this still
''' returns the previous total.
''' </summary>
Public Property Servicechargeamount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Servicechargeamount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Servicechargeamount") Then
    			Throw (New ExpressionFoundException("Servicechargeamount"))
    		Else
               m_Servicechargeamount = Value
               DirtyFields("Servicechargeamount") = "Servicechargeamount"
               AssignmentParams("@param_Servicechargeamount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Date with no relation to Billdate enforced here. A value later than the bill date is accepted.
''' </summary>
Public Property Lastsaledate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_Lastsaledate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Lastsaledate") Then
    			Throw (New ExpressionFoundException("Lastsaledate"))
    		Else
               m_Lastsaledate = Value
               DirtyFields("Lastsaledate") = "Lastsaledate"
               AssignmentParams("@param_Lastsaledate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Totalitems is an Integer and Totalquantity a Double, so fractional quantities fit only in the
''' latter. Neither is recounted from anything here.
''' </summary>
Public Property Totalitems() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Totalitems
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Totalitems") Then
    			Throw (New ExpressionFoundException("Totalitems"))
    		Else
               m_Totalitems = Value
               DirtyFields("Totalitems") = "Totalitems"
               ' Queued as an Integer. A caller holding a Double count must convert it first, and
               ' CInt(2.5) gives 2 because VB rounds halves to the even number.
               AssignmentParams("@param_Totalitems") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double, so 2.5 is kept as 2.5. It is not compared with Totalitems, so 3 items alongside a
''' quantity of 0 are accepted together.
''' </summary>
Public Property Totalquantity() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Totalquantity
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Totalquantity") Then
    			Throw (New ExpressionFoundException("Totalquantity"))
    		Else
               m_Totalquantity = Value
               DirtyFields("Totalquantity") = "Totalquantity"
               AssignmentParams("@param_Totalquantity") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer taken as given. This class does not use it to choose rows or tables; the table is
''' fixed by the constructors.
''' </summary>
Public Property Locationid() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_Locationid
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Locationid") Then
    			Throw (New ExpressionFoundException("Locationid"))
    		Else
               m_Locationid = Value
               DirtyFields("Locationid") = "Locationid"
               AssignmentParams("@param_Locationid") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Takes a Single, so a caller with a Double must narrow it. For example, CSng(0.1) widened back to
''' Double is 0.10000000149011612, not 0.1.
''' </summary>
Public Property ROD() As Single
   Get
       If Not Me.IsAffected Then
           ' Returns the Single as held. Adding it to Double amounts widens it, and the Single's
           ' rounding error is carried into the sum.
           Return m_ROD
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Single)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ROD") Then
    			Throw (New ExpressionFoundException("ROD"))
    		Else
               m_ROD = Value
               DirtyFields("ROD") = "ROD"
               ' Boxed as Single. Code reading the entry back with DirectCast to Double throws
               ' InvalidCastException, whereas CType converts it.
               AssignmentParams("@param_ROD") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' The split amounts are not checked against Billamount or against each other. IsSplitPayment is a
''' separate flag and is never derived from them.
''' </summary>
Public Property Splitcashamt() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Splitcashamt
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Splitcashamt") Then
    			Throw (New ExpressionFoundException("Splitcashamt"))
    		Else
               m_Splitcashamt = Value
               DirtyFields("Splitcashamt") = "Splitcashamt"
               ' With Billamount at 500, queuing 300 here and 300 in Splitcardamt is accepted even
               ' though the two splits total 600.
               AssignmentParams("@param_Splitcashamt") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from Cardtype and Creditcardnumber. A card split amount with no card details set is
''' accepted.
''' </summary>
Public Property Splitcardamt() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Splitcardamt
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Splitcardamt") Then
    			Throw (New ExpressionFoundException("Splitcardamt"))
    		Else
               m_Splitcardamt = Value
               DirtyFields("Splitcardamt") = "Splitcardamt"
               AssignmentParams("@param_Splitcardamt") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of Couponvalue. After any write the two can hold different numbers, and neither is
''' copied into the other.
''' </summary>
Public Property Splitcouponamt() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Splitcouponamt
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Splitcouponamt") Then
    			Throw (New ExpressionFoundException("Splitcouponamt"))
    		Else
               m_Splitcouponamt = Value
               DirtyFields("Splitcouponamt") = "Splitcouponamt"
               AssignmentParams("@param_Splitcouponamt") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Taken as given. No limit or sign check applies, so a negative credit split is stored and queued.
''' </summary>
Public Property Splitcreditamt() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Splitcreditamt
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Splitcreditamt") Then
    			Throw (New ExpressionFoundException("Splitcreditamt"))
    		Else
               m_Splitcreditamt = Value
               DirtyFields("Splitcreditamt") = "Splitcreditamt"
               AssignmentParams("@param_Splitcreditamt") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not derived from Discountamount, ProductDiscountAmount or any other member. It changes only by
''' assignment or load.
''' </summary>
Public Property Totalsavings() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Totalsavings
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Totalsavings") Then
    			Throw (New ExpressionFoundException("Totalsavings"))
    		Else
               m_Totalsavings = Value
               DirtyFields("Totalsavings") = "Totalsavings"
               AssignmentParams("@param_Totalsavings") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Setting this leaves Billamount, TaxAmount and the split amounts unchanged. Each of those must be
''' assigned separately to be queued.
''' </summary>
Public Property GrossAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_GrossAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_GrossAmount") Then
    			Throw (New ExpressionFoundException("GrossAmount"))
    		Else
               m_GrossAmount = Value
               DirtyFields("GrossAmount") = "GrossAmount"
               AssignmentParams("@param_GrossAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not summed from FirstSalesTax, SecondSalesTax, CenVat, Educess or Sheducess. Any of those can
''' change without this value moving.
''' </summary>
Public Property TaxAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_TaxAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
    			Throw (New ExpressionFoundException("TaxAmount"))
    		Else
               m_TaxAmount = Value
               DirtyFields("TaxAmount") = "TaxAmount"
               AssignmentParams("@param_TaxAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double taken as given. It is not derived from Returnbillnumber or any return bill, and a
''' negative value is accepted.
''' </summary>
Public Property AdjustedReturnValue() As Double
   Get
       If Not Me.IsAffected Then
           Return m_AdjustedReturnValue
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then
    			Throw (New ExpressionFoundException("AdjustedReturnValue"))
    		Else
               m_AdjustedReturnValue = Value
               DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
               AssignmentParams("@param_AdjustedReturnValue") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No check against Billdate. A due date before the bill date is stored, and Date.MinValue can be
''' assigned like any other date.
''' </summary>
Public Property DueDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_DueDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_DueDate") Then
    			Throw (New ExpressionFoundException("DueDate"))
    		Else
               m_DueDate = Value
               DirtyFields("DueDate") = "DueDate"
               AssignmentParams("@param_DueDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text kept apart from the Integer OrderID. "0012" stays "0012" here, while OrderID 12 has no
''' leading zeros to keep.
''' </summary>
Public Property OrderNumber() As String
   Get
       If Not Me.IsAffected Then
           Return m_OrderNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_OrderNumber") Then
    			Throw (New ExpressionFoundException("OrderNumber"))
    		Else
               m_OrderNumber = Value
               DirtyFields("OrderNumber") = "OrderNumber"
               AssignmentParams("@param_OrderNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of OrderID and OrderNumber. An order date can be set while both of those remain at
''' their defaults.
''' </summary>
Public Property OrderDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_OrderDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
    			Throw (New ExpressionFoundException("OrderDate"))
    		Else
               m_OrderDate = Value
               DirtyFields("OrderDate") = "OrderDate"
               AssignmentParams("@param_OrderDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code stored apart from SplitChequeAmt. A cheque amount without a bank code, or a bank
''' code without an amount, is accepted.
''' </summary>
Public Property BankCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_BankCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BankCode") Then
    			Throw (New ExpressionFoundException("BankCode"))
    		Else
               m_BankCode = Value
               DirtyFields("BankCode") = "BankCode"
               AssignmentParams("@param_BankCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' OtherCredit and OtherDebit are separate Doubles. Nothing nets one against the other, so a credit
''' of 100 and a debit of 40 are stored as 100 and 40, not as 60.
''' </summary>
Public Property OtherCredit() As Double
   Get
       If Not Me.IsAffected Then
           Return m_OtherCredit
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_OtherCredit") Then
    			Throw (New ExpressionFoundException("OtherCredit"))
    		Else
               m_OtherCredit = Value
               DirtyFields("OtherCredit") = "OtherCredit"
               AssignmentParams("@param_OtherCredit") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No sign check applies. A negative debit is stored as given rather than being moved to
''' OtherCredit.
''' </summary>
Public Property OtherDebit() As Double
   Get
       If Not Me.IsAffected Then
           Return m_OtherDebit
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_OtherDebit") Then
    			Throw (New ExpressionFoundException("OtherDebit"))
    		Else
               m_OtherDebit = Value
               DirtyFields("OtherDebit") = "OtherDebit"
               AssignmentParams("@param_OtherDebit") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double, so fractional free quantities are kept. It is not compared with Totalquantity, so a
''' free quantity larger than the total is accepted.
''' </summary>
Public Property TotalFreeQty() As Double
   Get
       If Not Me.IsAffected Then
           Return m_TotalFreeQty
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
    			Throw (New ExpressionFoundException("TotalFreeQty"))
    		Else
               m_TotalFreeQty = Value
               DirtyFields("TotalFreeQty") = "TotalFreeQty"
               AssignmentParams("@param_TotalFreeQty") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' FirstSalesAmount, FirstSalesTax, SecondSalesAmount and SecondSalesTax are stored as given.
''' Nothing here sums them into GrossAmount or TaxAmount.
''' </summary>
Public Property FirstSalesAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_FirstSalesAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then
    			Throw (New ExpressionFoundException("FirstSalesAmount"))
    		Else
               m_FirstSalesAmount = Value
               DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
               ' Queued on its own. Setting 100 here and 50 in SecondSalesAmount leaves
               ' GrossAmount at whatever it held before.
               AssignmentParams("@param_FirstSalesAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from FirstSalesAmount. No rate is applied, so a tax of 18 on an amount of 100 is just
''' two stored numbers.
''' </summary>
Public Property FirstSalesTax() As Double
   Get
       If Not Me.IsAffected Then
           Return m_FirstSalesTax
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_FirstSalesTax") Then
    			Throw (New ExpressionFoundException("FirstSalesTax"))
    		Else
               m_FirstSalesTax = Value
               DirtyFields("FirstSalesTax") = "FirstSalesTax"
               AssignmentParams("@param_FirstSalesTax") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Handled like FirstSalesAmount. The two are neither compared nor combined here.
''' </summary>
Public Property SecondSalesAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SecondSalesAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then
    			Throw (New ExpressionFoundException("SecondSalesAmount"))
    		Else
               m_SecondSalesAmount = Value
               DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
               AssignmentParams("@param_SecondSalesAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not tied to SecondSalesAmount. A tax with no amount set beside it is accepted.
''' </summary>
Public Property SecondSalesTax() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SecondSalesTax
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SecondSalesTax") Then
    			Throw (New ExpressionFoundException("SecondSalesTax"))
    		Else
               m_SecondSalesTax = Value
               DirtyFields("SecondSalesTax") = "SecondSalesTax"
               AssignmentParams("@param_SecondSalesTax") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A String code, unlike the Integer AreaCode and CompanyCode, so "01" and "1" are different values
''' here.
''' </summary>
Public Property DivisionCode() As String
   Get
       If Not Me.IsAffected Then
           Return m_DivisionCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
    			Throw (New ExpressionFoundException("DivisionCode"))
    		Else
               m_DivisionCode = Value
               DirtyFields("DivisionCode") = "DivisionCode"
               AssignmentParams("@param_DivisionCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer stored as given. No code in this class reads SaveTag to decide whether or how to
''' save.
''' </summary>
Public Property SaveTag() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_SaveTag
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SaveTag") Then
    			Throw (New ExpressionFoundException("SaveTag"))
    		Else
               m_SaveTag = Value
               DirtyFields("SaveTag") = "SaveTag"
               AssignmentParams("@param_SaveTag") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' The setter stores the number it is given. Nothing in this class increments ModificationCount
''' when another field is written.
''' </summary>
Public Property ModificationCount() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_ModificationCount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ModificationCount") Then
    			Throw (New ExpressionFoundException("ModificationCount"))
    		Else
               m_ModificationCount = Value
               DirtyFields("ModificationCount") = "ModificationCount"
               ' The queued value is whatever number the caller computed. Two objects loaded from
               ' the same row, each reading 4 and assigning 5, both queue 5.
               AssignmentParams("@param_ModificationCount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from Discountamount. Nothing adds the two, so a product discount of 20 and a bill
''' discount of 30 stay 20 and 30.
''' </summary>
Public Property ProductDiscountAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_ProductDiscountAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then
    			Throw (New ExpressionFoundException("ProductDiscountAmount"))
    		Else
               m_ProductDiscountAmount = Value
               DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
               AssignmentParams("@param_ProductDiscountAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from SplitCCNAmount and IsCCN. All three are set and loaded independently.
''' </summary>
Public Property CreditNoteAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_CreditNoteAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then
    			Throw (New ExpressionFoundException("CreditNoteAmount"))
    		Else
               m_CreditNoteAmount = Value
               DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
               AssignmentParams("@param_CreditNoteAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not netted against CreditNoteAmount. Both can be nonzero at the same time.
''' </summary>
Public Property DebitNoteAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_DebitNoteAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then
    			Throw (New ExpressionFoundException("DebitNoteAmount"))
    		Else
               m_DebitNoteAmount = Value
               DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
               AssignmentParams("@param_DebitNoteAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code taken as given. Changing it recalculates no tax member here.
''' </summary>
Public Property CSTType() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_CSTType
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CSTType") Then
    			Throw (New ExpressionFoundException("CSTType"))
    		Else
               m_CSTType = Value
               DirtyFields("CSTType") = "CSTType"
               AssignmentParams("@param_CSTType") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Boolean members loaded from numeric columns are True for any nonzero value.
''' </summary>
Public Property IsBatchLocked() As Boolean
   Get
       If Not Me.IsAffected Then
           ' Returns the flag that was loaded or assigned. Setting True through this property
           ' locks nothing in this class by itself.
           Return m_IsBatchLocked
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
    			Throw (New ExpressionFoundException("IsBatchLocked"))
    		Else
               m_IsBatchLocked = Value
               DirtyFields("IsBatchLocked") = "IsBatchLocked"
               ' Queued as a Boolean value, not as 0 or 1. This class does no translation to the
               ' column's representation.
               AssignmentParams("@param_IsBatchLocked") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from CancelRemark and Additionalinformation. Text assigned here is queued only under
''' the Remarks key.
''' </summary>
Public Property Remarks() As String
   Get
       If Not Me.IsAffected Then
           Return m_Remarks
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
    			Throw (New ExpressionFoundException("Remarks"))
    		Else
               m_Remarks = Value
               DirtyFields("Remarks") = "Remarks"
               AssignmentParams("@param_Remarks") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Only a stored flag here. Setting it runs no stock check in this class.
''' </summary>
Public Property CheckFreeStockInBill() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_CheckFreeStockInBill
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then
    			Throw (New ExpressionFoundException("CheckFreeStockInBill"))
    		Else
               m_CheckFreeStockInBill = Value
               DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
               AssignmentParams("@param_CheckFreeStockInBill") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of CheckFreeStockInBill and IsBatchLocked. Each flag is queued under its own key.
''' </summary>
Public Property CheckBatchFreeStock() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_CheckBatchFreeStock
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then
    			Throw (New ExpressionFoundException("CheckBatchFreeStock"))
    		Else
               m_CheckBatchFreeStock = Value
               DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
               AssignmentParams("@param_CheckBatchFreeStock") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code stored with no lookup. It is independent of Address and DivisionCode.
''' </summary>
Public Property AreaCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_AreaCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then
    			Throw (New ExpressionFoundException("AreaCode"))
    		Else
               m_AreaCode = Value
               DirtyFields("AreaCode") = "AreaCode"
               AssignmentParams("@param_AreaCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Whole percentages only. A caller holding 12.5 has to round before assigning, and a stored 12.5
''' loads as 12.
''' </summary>
Public Property ExciseDutyPercentage() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_ExciseDutyPercentage
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then
    			Throw (New ExpressionFoundException("ExciseDutyPercentage"))
    		Else
               m_ExciseDutyPercentage = Value
               DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
               ' Queued as an Integer. A caller converting 12.5 with CInt gets 12, while
               ' CInt(Math.Ceiling(12.5)) gives 13, so the rounding choice belongs to the caller.
               AssignmentParams("@param_ExciseDutyPercentage") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from AckConfirmationUser. Setting the date records no user, and either can be set
''' alone.
''' </summary>
Public Property AckConfirmationdate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_AckConfirmationdate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then
    			Throw (New ExpressionFoundException("AckConfirmationdate"))
    		Else
               m_AckConfirmationdate = Value
               DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
               AssignmentParams("@param_AckConfirmationdate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text taken as given, with no check that it matches Username or Cashier.
''' </summary>
Public Property AckConfirmationUser() As String
   Get
       If Not Me.IsAffected Then
           Return m_AckConfirmationUser
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then
    			Throw (New ExpressionFoundException("AckConfirmationUser"))
    		Else
               m_AckConfirmationUser = Value
               DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
               AssignmentParams("@param_AckConfirmationUser") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not tied to IsBatchLocked. Setting a release date leaves the lock flag as it was.
''' </summary>
Public Property BatchReleasedDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_BatchReleasedDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
    			Throw (New ExpressionFoundException("BatchReleasedDate"))
    		Else
               m_BatchReleasedDate = Value
               DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
               AssignmentParams("@param_BatchReleasedDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Set apart from BatchReleasedDate, so either can be queued without the other.
''' </summary>
Public Property BatchReleasedUser() As String
   Get
       If Not Me.IsAffected Then
           Return m_BatchReleasedUser
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
    			Throw (New ExpressionFoundException("BatchReleasedUser"))
    		Else
               m_BatchReleasedUser = Value
               DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
               AssignmentParams("@param_BatchReleasedUser") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A plain Boolean. Setting True performs no update in this class; it only records the flag and
''' queues it.
''' </summary>
Public Property FAUpdatedStatus() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_FAUpdatedStatus
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
    			Throw (New ExpressionFoundException("FAUpdatedStatus"))
    		Else
               m_FAUpdatedStatus = Value
               DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
               AssignmentParams("@param_FAUpdatedStatus") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Independent of FAUpdatedStatus and of the cancellation date and user. Both of these flags may be
''' True together.
''' </summary>
Public Property FACancelledStatus() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_FACancelledStatus
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
    			Throw (New ExpressionFoundException("FACancelledStatus"))
    		Else
               m_FACancelledStatus = Value
               DirtyFields("FACancelledStatus") = "FACancelledStatus"
               AssignmentParams("@param_FACancelledStatus") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' No ordering check against Billdate or BatchReleasedDate applies. Any Date is stored.
''' </summary>
Public Property IssuedDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_IssuedDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IssuedDate") Then
    			Throw (New ExpressionFoundException("IssuedDate"))
    		Else
               m_IssuedDate = Value
               DirtyFields("IssuedDate") = "IssuedDate"
               AssignmentParams("@param_IssuedDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text set apart from IssuedDate, so either may be queued without the other.
''' </summary>
Public Property IssuedUser() As String
   Get
       If Not Me.IsAffected Then
           Return m_IssuedUser
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IssuedUser") Then
    			Throw (New ExpressionFoundException("IssuedUser"))
    		Else
               m_IssuedUser = Value
               DirtyFields("IssuedUser") = "IssuedUser"
               AssignmentParams("@param_IssuedUser") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' ShiftNumber and ShiftDate are set and loaded independently, as are SettlementDate,
''' SettlementShiftNumber and SettlementShiftDate.
''' </summary>
Public Property ShiftNumber() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_ShiftNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ShiftNumber") Then
    			Throw (New ExpressionFoundException("ShiftNumber"))
    		Else
               m_ShiftNumber = Value
               DirtyFields("ShiftNumber") = "ShiftNumber"
               ' No range check applies, so shift 0 or a negative shift is queued as given.
               AssignmentParams("@param_ShiftNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Another split amount, not checked against Billamount or the other splits. Its bank code lives in
''' the separate BankCode member.
''' </summary>
Public Property SplitChequeAmt() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SplitChequeAmt
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then
    			Throw (New ExpressionFoundException("SplitChequeAmt"))
    		Else
               m_SplitChequeAmt = Value
               DirtyFields("SplitChequeAmt") = "SplitChequeAmt"
               AssignmentParams("@param_SplitChequeAmt") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' The setter takes a Byte, so the caller must convert, and anything above 255 fails before
''' reaching this property.
''' </summary>
Public Property BillMode() As Byte
   Get
       If Not Me.IsAffected Then
           ' Returns a Byte. In VB, BillMode + 1 widens to Integer, so a value of 255 gives 256,
           ' and converting that back with CByte throws OverflowException.
           Return m_BillMode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Byte)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BillMode") Then
    			Throw (New ExpressionFoundException("BillMode"))
    		Else
               m_BillMode = Value
               DirtyFields("BillMode") = "BillMode"
               ' Boxed as Byte. DirectCast of this entry to Integer throws InvalidCastException,
               ' so code reading it back must unbox as Byte or use CType.
               AssignmentParams("@param_BillMode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text stored apart from Remarks. Assigning it does not mark the bill as cancelled in any other
''' member.
''' </summary>
Public Property CancelRemark() As String
   Get
       If Not Me.IsAffected Then
           Return m_CancelRemark
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CancelRemark") Then
    			Throw (New ExpressionFoundException("CancelRemark"))
    		Else
               m_CancelRemark = Value
               DirtyFields("CancelRemark") = "CancelRemark"
               AssignmentParams("@param_CancelRemark") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Setting False leaves the split amounts as they are; they are neither cleared nor zeroed.
''' </summary>
Public Property IsSplitPayment() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_IsSplitPayment
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsSplitPayment") Then
    			Throw (New ExpressionFoundException("IsSplitPayment"))
    		Else
               m_IsSplitPayment = Value
               DirtyFields("IsSplitPayment") = "IsSplitPayment"
               AssignmentParams("@param_IsSplitPayment") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Only a stored flag. Setting it generates nothing in this class.
''' </summary>
Public Property IsPickListGen() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_IsPickListGen
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsPickListGen") Then
    			Throw (New ExpressionFoundException("IsPickListGen"))
    		Else
               m_IsPickListGen = Value
               DirtyFields("IsPickListGen") = "IsPickListGen"
               AssignmentParams("@param_IsPickListGen") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' SalesRepCustomerCode is an Integer although Customercode is a String. "007" and 7 are not equal
''' without a conversion.
''' </summary>
Public Property SalesRepCustomerCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_SalesRepCustomerCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then
    			Throw (New ExpressionFoundException("SalesRepCustomerCode"))
    		Else
               m_SalesRepCustomerCode = Value
               DirtyFields("SalesRepCustomerCode") = "SalesRepCustomerCode"
               ' Queued as an Integer. To match a Customercode such as "007", the caller must
               ' compare CInt("007"), which is 7, with this value.
               AssignmentParams("@param_SalesRepCustomerCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A full Date. It is not compared with Billdate, so a shift date on a different day is accepted.
''' </summary>
Public Property ShiftDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_ShiftDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ShiftDate") Then
    			Throw (New ExpressionFoundException("ShiftDate"))
    		Else
               m_ShiftDate = Value
               DirtyFields("ShiftDate") = "ShiftDate"
               AssignmentParams("@param_ShiftDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double, so fractional points such as 12.5 are kept. It is not linked to SplitPointsAmount.
''' </summary>
Public Property CustomerPoint() As Double
   Get
       If Not Me.IsAffected Then
           Return m_CustomerPoint
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CustomerPoint") Then
    			Throw (New ExpressionFoundException("CustomerPoint"))
    		Else
               m_CustomerPoint = Value
               DirtyFields("CustomerPoint") = "CustomerPoint"
               AssignmentParams("@param_CustomerPoint") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer that is not derived from AckConfirmationdate or AckConfirmationUser. Setting it
''' changes neither of them.
''' </summary>
Public Property BillAckNumber() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_BillAckNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_BillAckNumber") Then
    			Throw (New ExpressionFoundException("BillAckNumber"))
    		Else
               m_BillAckNumber = Value
               DirtyFields("BillAckNumber") = "BillAckNumber"
               AssignmentParams("@param_BillAckNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text separate from SeriesName. A bill can carry both, and they are never compared.
''' </summary>
Public Property TableSeries() As String
   Get
       If Not Me.IsAffected Then
           Return m_TableSeries
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_TableSeries") Then
    			Throw (New ExpressionFoundException("TableSeries"))
    		Else
               m_TableSeries = Value
               DirtyFields("TableSeries") = "TableSeries"
               AssignmentParams("@param_TableSeries") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text, so a leading zero or a plus sign survives. An Integer would drop the zero of 0123 and
''' overflow on longer numbers.
''' </summary>
Public Property CustomerPhone() As String
   Get
       If Not Me.IsAffected Then
           Return m_CustomerPhone
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CustomerPhone") Then
    			Throw (New ExpressionFoundException("CustomerPhone"))
    		Else
               m_CustomerPhone = Value
               DirtyFields("CustomerPhone") = "CustomerPhone"
               AssignmentParams("@param_CustomerPhone") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not subtracted from Billamount here. An advance larger than the bill is accepted.
''' </summary>
Public Property Advance() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Advance
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Advance") Then
    			Throw (New ExpressionFoundException("Advance"))
    		Else
               m_Advance = Value
               DirtyFields("Advance") = "Advance"
               AssignmentParams("@param_Advance") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer count. 0 is accepted, and nothing ties it to HallCode.
''' </summary>
Public Property NoOfGuest() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_NoOfGuest
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_NoOfGuest") Then
    			Throw (New ExpressionFoundException("NoOfGuest"))
    		Else
               m_NoOfGuest = Value
               DirtyFields("NoOfGuest") = "NoOfGuest"
               AssignmentParams("@param_NoOfGuest") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code taken as given, with no check that it relates to TableSeries.
''' </summary>
Public Property HallCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_HallCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_HallCode") Then
    			Throw (New ExpressionFoundException("HallCode"))
    		Else
               m_HallCode = Value
               DirtyFields("HallCode") = "HallCode"
               AssignmentParams("@param_HallCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer with no meaning attached in this class. It is not derived from the split amounts or
''' from Amounttendered.
''' </summary>
Public Property PayStatus() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_PayStatus
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_PayStatus") Then
    			Throw (New ExpressionFoundException("PayStatus"))
    		Else
               m_PayStatus = Value
               DirtyFields("PayStatus") = "PayStatus"
               AssignmentParams("@param_PayStatus") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from Username and SystemName. Each holds its own text, and setting one copies nothing
''' into the others.
''' </summary>
Public Property Cashier() As String
   Get
       If Not Me.IsAffected Then
           Return m_Cashier
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Cashier") Then
    			Throw (New ExpressionFoundException("Cashier"))
    		Else
               m_Cashier = Value
               DirtyFields("Cashier") = "Cashier"
               AssignmentParams("@param_Cashier") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text taken as given. This class never fills it from the running machine, only from a load or an
''' assignment.
''' </summary>
Public Property SystemName() As String
   Get
       If Not Me.IsAffected Then
           Return m_SystemName
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
    			Throw (New ExpressionFoundException("SystemName"))
    		Else
               m_SystemName = Value
               DirtyFields("SystemName") = "SystemName"
               AssignmentParams("@param_SystemName") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A split amount handled like the others, with no check against Billamount. It is not linked to
''' SplitGCAmount, so both may be nonzero together.
''' </summary>
Public Property SplitGVAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SplitGVAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SplitGVAmount") Then
    			Throw (New ExpressionFoundException("SplitGVAmount"))
    		Else
               m_SplitGVAmount = Value
               DirtyFields("SplitGVAmount") = "SplitGVAmount"
               AssignmentParams("@param_SplitGVAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not tied to IsCCN or CreditNoteAmount. A nonzero amount with IsCCN False is accepted on load and
''' on write.
''' </summary>
Public Property SplitCCNAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SplitCCNAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SplitCCNAmount") Then
    			Throw (New ExpressionFoundException("SplitCCNAmount"))
    		Else
               m_SplitCCNAmount = Value
               DirtyFields("SplitCCNAmount") = "SplitCCNAmount"
               AssignmentParams("@param_SplitCCNAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code with no lookup or range check, so 0 and negative codes are stored as given.
''' </summary>
Public Property ProductionCentreCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_ProductionCentreCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
    			Throw (New ExpressionFoundException("ProductionCentreCode"))
    		Else
               m_ProductionCentreCode = Value
               DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
               AssignmentParams("@param_ProductionCentreCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A text reference separate from Returnbillnumber. The two may name different bills and are never
''' compared.
''' </summary>
Public Property RefBillNumber() As String
   Get
       If Not Me.IsAffected Then
           Return m_RefBillNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_RefBillNumber") Then
    			Throw (New ExpressionFoundException("RefBillNumber"))
    		Else
               m_RefBillNumber = Value
               DirtyFields("RefBillNumber") = "RefBillNumber"
               AssignmentParams("@param_RefBillNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Set apart from RefBillNumber. A reference date with no reference number is accepted.
''' </summary>
Public Property RefBillDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_RefBillDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_RefBillDate") Then
    			Throw (New ExpressionFoundException("RefBillDate"))
    		Else
               m_RefBillDate = Value
               DirtyFields("RefBillDate") = "RefBillDate"
               AssignmentParams("@param_RefBillDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A flag only. Setting True fills neither SplitCCNAmount nor CreditNoteAmount.
''' </summary>
Public Property IsCCN() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_IsCCN
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsCCN") Then
    			Throw (New ExpressionFoundException("IsCCN"))
    		Else
               m_IsCCN = Value
               DirtyFields("IsCCN") = "IsCCN"
               AssignmentParams("@param_IsCCN") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A stored flag, not derived from Deliverytype or any quantity member.
''' </summary>
Public Property IsPartiallyDelivered() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_IsPartiallyDelivered
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsPartiallyDelivered") Then
    			Throw (New ExpressionFoundException("IsPartiallyDelivered"))
    		Else
               m_IsPartiallyDelivered = Value
               DirtyFields("IsPartiallyDelivered") = "IsPartiallyDelivered"
               AssignmentParams("@param_IsPartiallyDelivered") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not derived from CustomerPoint. No redemption is computed here, so 10 points and an amount of 50
''' are just two stored numbers.
''' </summary>
Public Property SplitPointsAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SplitPointsAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SplitPointsAmount") Then
    			Throw (New ExpressionFoundException("SplitPointsAmount"))
    		Else
               m_SplitPointsAmount = Value
               DirtyFields("SplitPointsAmount") = "SplitPointsAmount"
               AssignmentParams("@param_SplitPointsAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Another split amount, accepted without comparison to Billamount or SplitGVAmount.
''' </summary>
Public Property SplitGCAmount() As Double
   Get
       If Not Me.IsAffected Then
           Return m_SplitGCAmount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SplitGCAmount") Then
    			Throw (New ExpressionFoundException("SplitGCAmount"))
    		Else
               m_SplitGCAmount = Value
               DirtyFields("SplitGCAmount") = "SplitGCAmount"
               AssignmentParams("@param_SplitGCAmount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not compared with SettlementShiftDate, so the two dates can differ. Each NULL column leaves its
''' own member at Date.MinValue.
''' </summary>
Public Property SettlementDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_SettlementDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SettlementDate") Then
    			Throw (New ExpressionFoundException("SettlementDate"))
    		Else
               m_SettlementDate = Value
               DirtyFields("SettlementDate") = "SettlementDate"
               AssignmentParams("@param_SettlementDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from ShiftNumber. Setting one leaves the other unchanged.
''' </summary>
Public Property SettlementShiftNumber() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_SettlementShiftNumber
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SettlementShiftNumber") Then
    			Throw (New ExpressionFoundException("SettlementShiftNumber"))
    		Else
               m_SettlementShiftNumber = Value
               DirtyFields("SettlementShiftNumber") = "SettlementShiftNumber"
               AssignmentParams("@param_SettlementShiftNumber") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Separate from ShiftDate, so the two can hold different days.
''' </summary>
Public Property SettlementShiftDate() As Date
   Get
       If Not Me.IsAffected Then
           Return m_SettlementShiftDate
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Date)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SettlementShiftDate") Then
    			Throw (New ExpressionFoundException("SettlementShiftDate"))
    		Else
               m_SettlementShiftDate = Value
               DirtyFields("SettlementShiftDate") = "SettlementShiftDate"
               AssignmentParams("@param_SettlementShiftDate") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code taken as given. This class does not use it to pick the table; the constructors
''' fix that.
''' </summary>
Public Property CompanyCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_CompanyCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CompanyCode") Then
    			Throw (New ExpressionFoundException("CompanyCode"))
    		Else
               m_CompanyCode = Value
               DirtyFields("CompanyCode") = "CompanyCode"
               AssignmentParams("@param_CompanyCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' PrintCount changes only when assigned. Nothing here raises it on its own.
''' </summary>
Public Property PrintCount() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_PrintCount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
    			Throw (New ExpressionFoundException("PrintCount"))
    		Else
               m_PrintCount = Value
               ' No lower bound applies. Assigning -1 is stored and queued like any other count.
               DirtyFields("PrintCount") = "PrintCount"
               AssignmentParams("@param_PrintCount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Only stored and queued here. No amount in this class is recalculated when this flag changes.
''' </summary>
Public Property IsTaxBeforeDiscount() As Boolean
   Get
       If Not Me.IsAffected Then
           Return m_IsTaxBeforeDiscount
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Boolean)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
    			Throw (New ExpressionFoundException("IsTaxBeforeDiscount"))
    		Else
               m_IsTaxBeforeDiscount = Value
               DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
               ' Only this key is added to AssignmentParams. No tax or discount entry is queued
               ' alongside it.
               AssignmentParams("@param_IsTaxBeforeDiscount") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer reference kept apart from Discountpercentage and Discountamount. Changing it loads no
''' discount values.
''' </summary>
Public Property DiscountId() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_DiscountId
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_DiscountId") Then
    			Throw (New ExpressionFoundException("DiscountId"))
    		Else
               m_DiscountId = Value
               DirtyFields("DiscountId") = "DiscountId"
               AssignmentParams("@param_DiscountId") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A Double amount taken as given, not added into TaxAmount.
''' </summary>
Public Property CenVat() As Double
   Get
       If Not Me.IsAffected Then
           Return m_CenVat
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_CenVat") Then
    			Throw (New ExpressionFoundException("CenVat"))
    		Else
               m_CenVat = Value
               DirtyFields("CenVat") = "CenVat"
               AssignmentParams("@param_CenVat") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Not derived from CenVat. No percentage of it is applied here, so both are stored independently.
''' </summary>
Public Property Educess() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Educess
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Educess") Then
    			Throw (New ExpressionFoundException("Educess"))
    		Else
               m_Educess = Value
               DirtyFields("Educess") = "Educess"
               AssignmentParams("@param_Educess") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Handled like Educess: stored as given, with no calculation from CenVat.
''' </summary>
Public Property Sheducess() As Double
   Get
       If Not Me.IsAffected Then
           Return m_Sheducess
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Double)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_Sheducess") Then
    			Throw (New ExpressionFoundException("Sheducess"))
    		Else
               m_Sheducess = Value
               DirtyFields("Sheducess") = "Sheducess"
               AssignmentParams("@param_Sheducess") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' An Integer code independent of CompanyCode. The two are never compared.
''' </summary>
Public Property InsuranceCompanyCode() As Integer
   Get
       If Not Me.IsAffected Then
           Return m_InsuranceCompanyCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Integer)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_InsuranceCompanyCode") Then
    			Throw (New ExpressionFoundException("InsuranceCompanyCode"))
    		Else
               m_InsuranceCompanyCode = Value
               DirtyFields("InsuranceCompanyCode") = "InsuranceCompanyCode"
               AssignmentParams("@param_InsuranceCompanyCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' Text stored as read or given, separate from Creditcardnumber and Cardtype.
''' </summary>
Public Property SwipeInfo() As String
   Get
       If Not Me.IsAffected Then
           Return m_SwipeInfo
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_SwipeInfo") Then
    			Throw (New ExpressionFoundException("SwipeInfo"))
    		Else
               m_SwipeInfo = Value
               DirtyFields("SwipeInfo") = "SwipeInfo"
               AssignmentParams("@param_SwipeInfo") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' A text code with no link to Customercode or DivisionCode in this class.
''' </summary>
Public Property AlternateCode() As String
   Get
       If Not Me.IsAffected Then
           Return m_AlternateCode
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As String)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_AlternateCode") Then
    			Throw (New ExpressionFoundException("AlternateCode"))
    		Else
               m_AlternateCode = Value
               DirtyFields("AlternateCode") = "AlternateCode"
               AssignmentParams("@param_AlternateCode") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

''' <summary>
''' The setter takes a Long, so an Integer argument widens implicitly. Reading the property into an
''' Integer variable needs CInt, which throws OverflowException for 3000000000.
''' </summary>
Public Property POGroupID() As Long
   Get
       If Not Me.IsAffected Then
           Return m_POGroupID
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Get
   Set(ByVal Value As Long)
       If Not Me.IsAffected Then
           If Me.ExpressionParams.ContainsKey("@param_POGroupID") Then
    			Throw (New ExpressionFoundException("POGroupID"))
    		Else
               m_POGroupID = Value
               DirtyFields("POGroupID") = "POGroupID"
               ' Boxed as Long. Unboxing with DirectCast to Integer throws InvalidCastException
               ' even for a small value such as 5.
               AssignmentParams("@param_POGroupID") = Value
    		End If
       Else
           Throw (New NoCurrentMSaleInformationException())
       End If
   End Set
End Property

#End Region

#Region "Constructors"
''' <summary>
''' Overload without a Condition. Transaction defaults to Nothing. What the base class does with the
''' connection is decided there.
''' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' Connection and Transaction are handed on untouched. This class keeps no reference to either
    ' in its own members.
    MyBase.New(Connection, Transaction)
    ' VB requires MyBase.New to run first, so Table is set only after the base constructor has
    ' returned. While that constructor runs, Table does not yet name MSaleInformation.
    Me.Table = "MSaleInformation"
End Sub

''' <summary>
''' Condition, Connection, Transaction and IsLockRequired are passed to the base constructor
''' unchanged; what Condition selects and what IsLockRequired locks is decided there. IsLockRequired
''' defaults to False and Transaction to Nothing.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Condition is passed as a String and not examined here, so its content reaches the base
    ' constructor exactly as the caller wrote it.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' As in the other overload, Table is assigned only after the base constructor has already run
    ' with Condition.
    Me.Table = "MSaleInformation"

End Sub

#End Region

#Region "Methods"
''' <summary>
''' Copies one row of the reader into the private members directly, not through the property
''' setters. So loading never checks IsAffected or ExpressionParams and never touches DirtyFields or
''' AssignmentParams. Right after a load there is nothing queued from these columns. The reader must
''' already be positioned on a row. Its result set must contain every column named below, because
''' GetOrdinal throws when a name is missing, even if that column's value would have been NULL. An
''' override that does not call this method leaves all of these members unloaded.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	' A single Try wraps every column, so the first failure stops the whole load. There is no
	' per-column recovery.
	Try

		' A NULL column is skipped, not written, so the member keeps what it already held. On a
		' new object that is the type default; on an object loaded a second time it is the
		' previous row's value. Afterwards a NULL cannot be told apart from a stored 0, False,
		' Nothing or Date.MinValue.
		If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
  			' CType from Object uses Visual Basic conversion rules. A fractional numeric column is
  			' rounded to even, not truncated: 2.5 becomes 2 and 3.5 becomes 4. A value outside
  			' Integer's range throws OverflowException and ends the load at this column.
  			m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
  		End If

		' Each column is looked up by name twice, once for the NULL test and once for the value.
		' Both lookups return the same ordinal for the same reader.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
  			' If Terminalnumber overflows here, m_SeriesTransID already holds the new row's value,
  			' while m_Billdate and every later member keep their previous ones.
  			m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
  			' Date columns load as returned by the provider, time part included. A NULL leaves
  			' Date.MinValue, midnight on 1 January of year 1.
  			m_Billdate = CType(Reader.GetValue(Reader.GetOrdinal("Billdate")), Date)
  		End If

		' A Billnumber column read as Long or Decimal converts to Integer if it fits, so 105 and
		' 105.0 both load as 105.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then
  			m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
  			' A column that is not text is converted to its string form here. A numeric column
  			' would still load, as its digits.
  			m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
  			m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
  		End If

		' Loaded exactly like Billdate. If the provider returns a type that CType cannot turn into
		' a Date, InvalidCastException stops the load at this column.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) Then
  			m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
  			' CType to Double also accepts an Integer column, so a whole-number amount of 500
  			' loads as 500.0.
  			m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
  			' A Decimal column becomes the nearest Double. Values such as 0.1 are then held in
  			' binary, and sums of many amounts can differ from the stored totals in the last
  			' digits.
  			m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) Then
  			' Loaded whatever the other amount columns hold. No total is checked during the load.
  			m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
  			m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
  			' For a String value, CType returns the value unchanged, so any trailing spaces
  			' returned by the provider are kept.
  			m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
  			m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
  			m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then
  			m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) Then
  			m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) Then
  			m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then
  			m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) Then
  			m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
  			m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
  			' Cancelleddate and Cancelledtime are tested for NULL separately. A row with only one
  			' of them set loads that one and leaves the other at its prior value.
  			m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then
  			m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) Then
  			m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) Then
  			m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then
  			m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) Then
  			m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
  			m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
  			m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
  			m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) Then
  			' Converts like the other Integer columns. A Boolean column here would give -1 for
  			' True, following VB's conversion from Boolean to Integer.
  			m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) Then
  			m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) Then
  			m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) Then
  			m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) Then
  			m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) Then
  			m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) Then
  			m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) Then
  			m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) Then
  			m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) Then
  			m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) Then
  			m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) Then
  			m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) Then
  			m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) Then
  			m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) Then
  			m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) Then
  			m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) Then
  			m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
  			' A column holding 2.5 loads as 2 here, and 3.5 loads as 4, while Totalquantity, read
  			' just below, keeps such values exactly.
  			m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
  			m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
  			m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
  			' Narrowed to Single, which keeps about seven significant digits, so 123456.78 is held
  			' as 123456.78125. ROD will not compare exactly equal with a Double amount of the same
  			' written value.
  			m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) Then
  			m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) Then
  			m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) Then
  			m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) Then
  			m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) Then
  			m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
  			' Loaded before TaxAmount. If TaxAmount's conversion fails, GrossAmount already holds
  			' the new row's value.
  			m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
  			m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) Then
  			m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then
  			m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
  			m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
  			m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
  			m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) Then
  			m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) Then
  			m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
  			m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) Then
  			m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) Then
  			m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) Then
  			m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) Then
  			m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
  			m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then
  			' Loads like any Integer. Its value is not acted on during the load.
  			m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) Then
  			' The stored count is copied in as is; the load does not add one to it.
  			m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) Then
  			m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) Then
  			m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) Then
  			m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then
  			m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then
  			' A numeric column converts to Boolean as False for zero and True for anything else,
  			' so a stored 2 loads as True.
  			m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
  			m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) Then
  			' A text column also converts to Boolean here when it holds "True" or "False". Text
  			' such as "abc", which is neither a Boolean word nor a number, throws
  			' InvalidCastException.
  			m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) Then
  			m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
  			m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) Then
  			' ExciseDutyPercentage is an Integer, so a fractional percentage is rounded to even on
  			' load: 12.5 arrives as 12 and 13.5 as 14.
  			m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) Then
  			m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) Then
  			m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
  			m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
  			m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
  			m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
  			m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
  			m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) Then
  			m_IssuedUser = CType(Reader.GetValue(Reader.GetOrdinal("IssuedUser")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
  			m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) Then
  			' Loaded before BillMode, so a BillMode overflow leaves this member already updated.
  			m_SplitChequeAmt = CType(Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BillMode")) Then
  			' Byte holds 0 to 255 only. A stored value outside that range throws OverflowException
  			' here, leaving the members after this one unloaded.
  			m_BillMode = CType(Reader.GetValue(Reader.GetOrdinal("BillMode")), Byte)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
  			m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) Then
  			m_IsSplitPayment = CType(Reader.GetValue(Reader.GetOrdinal("IsSplitPayment")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) Then
  			m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) Then
  			' A text column holding "007" converts to 7 here, because CType parses numeric
  			' strings.
  			m_SalesRepCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
  			m_ShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerPoint")) Then
  			m_CustomerPoint = CType(Reader.GetValue(Reader.GetOrdinal("CustomerPoint")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("BillAckNumber")) Then
  			m_BillAckNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillAckNumber")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) Then
  			m_TableSeries = CType(Reader.GetValue(Reader.GetOrdinal("TableSeries")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerPhone")) Then
  			m_CustomerPhone = CType(Reader.GetValue(Reader.GetOrdinal("CustomerPhone")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Advance")) Then
  			m_Advance = CType(Reader.GetValue(Reader.GetOrdinal("Advance")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) Then
  			' Negative values load unchanged; the load applies no range filter.
  			m_NoOfGuest = CType(Reader.GetValue(Reader.GetOrdinal("NoOfGuest")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) Then
  			m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("PayStatus")) Then
  			m_PayStatus = CType(Reader.GetValue(Reader.GetOrdinal("PayStatus")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Cashier")) Then
  			m_Cashier = CType(Reader.GetValue(Reader.GetOrdinal("Cashier")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
  			m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGVAmount")) Then
  			m_SplitGVAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitGVAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SplitCCNAmount")) Then
  			m_SplitCCNAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitCCNAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
  			m_ProductionCentreCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then
  			m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then
  			m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsCCN")) Then
  			m_IsCCN = CType(Reader.GetValue(Reader.GetOrdinal("IsCCN")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsPartiallyDelivered")) Then
  			m_IsPartiallyDelivered = CType(Reader.GetValue(Reader.GetOrdinal("IsPartiallyDelivered")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SplitPointsAmount")) Then
  			m_SplitPointsAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitPointsAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGCAmount")) Then
  			m_SplitGCAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitGCAmount")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementDate")) Then
  			m_SettlementDate = CType(Reader.GetValue(Reader.GetOrdinal("SettlementDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftNumber")) Then
  			m_SettlementShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("SettlementShiftNumber")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftDate")) Then
  			m_SettlementShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("SettlementShiftDate")), Date)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyCode")) Then
  			' Loads like the other codes. The load does not check it against any value the caller
  			' passed in Condition.
  			m_CompanyCode = CType(Reader.GetValue(Reader.GetOrdinal("CompanyCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
  			' Copied from the row. Reading a bill does not count as a print here.
  			m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
  			m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountId")) Then
  			m_DiscountId = CType(Reader.GetValue(Reader.GetOrdinal("DiscountId")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("CenVat")) Then
  			m_CenVat = CType(Reader.GetValue(Reader.GetOrdinal("CenVat")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Educess")) Then
  			m_Educess = CType(Reader.GetValue(Reader.GetOrdinal("Educess")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("Sheducess")) Then
  			m_Sheducess = CType(Reader.GetValue(Reader.GetOrdinal("Sheducess")), Double)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyCode")) Then
  			m_InsuranceCompanyCode = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyCode")), Integer)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("SwipeInfo")) Then
  			m_SwipeInfo = CType(Reader.GetValue(Reader.GetOrdinal("SwipeInfo")), String)
  		End If

		If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateCode")) Then
  			m_AlternateCode = CType(Reader.GetValue(Reader.GetOrdinal("AlternateCode")), String)
  		End If

		' POGroupID is the last column read, so a failure on it leaves every other member already
		' holding the new row's values.
		If Not Reader.IsDBNull(Reader.GetOrdinal("POGroupID")) Then
  			' Long spans 64 bits, so POGroupID is the one identifier here that loads values above
  			' 2147483647 without overflow.
  			m_POGroupID = CType(Reader.GetValue(Reader.GetOrdinal("POGroupID")), Long)
  		End If
	Catch ex As Exception
		' Rethrows whatever lookup or conversion failed. Members assigned before the failing
		' column already hold the new row's values, and the rest keep their old ones. After an
		' exception the object is therefore not a copy of any single row.
		Throw (ex)
	End Try
End Sub
#End Region

End Class
