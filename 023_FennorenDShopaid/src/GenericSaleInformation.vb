Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren.Reflection
Imports Fennoren


<Serializable()> Public MustInherit Class GenericSaleInformation

    Inherits Fennoren.GenericWrapper


#Region "Field Members"


    ''' <summary>
    ''' Each m_ member is written in exactly two places: its property setter and
    ''' SetFieldValuesToFieldMembers. The setter records the change and the loader does not, so the
    ''' member by itself cannot show whether its value came from a load or a set.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' Date is a value type, so this and every other Date member starts at Date.MinValue rather
    ''' than Nothing. No separate flag shows whether a date was ever loaded or set, so the minimum
    ''' value is the only sign of an empty date.
    ''' </summary>
    Private m_BillDate As Date
    Private m_BillNumber As Integer
    ''' <summary>
    ''' Second bill number member, of type String, beside the Integer above. Nothing converts
    ''' between them, so an Integer 42 and a String "0042" can be held at the same time.
    ''' </summary>
    Private m_BNumber As String
    Private m_SeriesName As String
    ''' <summary>
    ''' A full Date rather than a time of day. Comparing the Billtime of two bills compares their
    ''' date parts as well as their times unless the caller takes TimeOfDay from each first.
    ''' </summary>
    Private m_Billtime As Date
    ''' <summary>
    ''' Amounts here are Double rather than Decimal, so every amount member carries binary rounding.
    ''' An equality test between a computed amount and a stored one can fail by a tiny margin.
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
    Private m_Creditcardnumber As String
    Private m_Creditcardinformation As String
    Private m_Transactionvalidity As Integer
    Private m_Cancelleddate As Date
    Private m_Address As String
    Private m_Amounttendered As Double
    Private m_OrderID As Integer
    Private m_Cardtype As Integer
    Private m_Couponvalue As Double
    Private m_Margin As Double
    Private m_Usercancelled As String
    ''' <summary>
    ''' Second cancellation member beside Cancelleddate. Nothing here joins the two into one moment,
    ''' so a caller that needs the full cancellation time must combine them itself.
    ''' </summary>
    Private m_Cancelledtime As Date
    Private m_Namemodified As Integer
    Private m_Rstpercentage As Double
    Private m_Rstamount As Double
    Private m_Deliverytype As Integer
    Private m_Patientname As String
    Private m_Deliveryperson As String
    Private m_Returnbillnumber As String
    Private m_Returnbilldate As Date
    ''' <summary>
    ''' Charges come as two numbered slots of code, amount and percentage. A third slot would need
    ''' new members, properties and loader blocks, because nothing here loops over the slots.
    ''' </summary>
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
    ''' Integer count, while the next member, Totalquantity, is Double, so item counts are whole
    ''' numbers here while quantities may be fractional.
    ''' </summary>
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    ''' <summary>
    ''' When this Single is used in Double arithmetic it widens and its binary error shows: a stored
    ''' 0.1 reads back in Double as about 0.10000000149.
    ''' </summary>
    Private m_ROD As Single
    ''' <summary>
    ''' The split payment members are not declared together. These four come here, and the cheque,
    ''' GV, CCN, points and GC shares appear further down, so code that handles every split amount
    ''' has to name each one.
    ''' </summary>
    Private m_Splitcashamt As Double
    Private m_Splitcardamt As Double
    Private m_Splitcouponamt As Double
    Private m_Splitcreditamt As Double
    Private m_AdjustedReturnValue As Double
    Private m_Totalsavings As Double
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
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
    ''' Boolean members start False and become True only through a setter or a load; no member is
    ''' declared with a True default.
    ''' </summary>
    Private m_DCProcessedTag As Boolean
    Private m_ProductDiscountAmount As Double
    Private m_IsPickListGen As Boolean
    Private m_CreditNoteAmount As Double
    Private m_DebitNoteAmount As Double
    Private m_StoreCode As Integer
    Private m_CSTType As Integer
    Private m_PrintCount As Integer
    Private m_DeliverySalesRep As Integer
    Private m_IsBatchLocked As Boolean
    Private m_Remarks As String
    Private m_CheckFreeStockInBill As Boolean
    Private m_CheckBatchFreeStock As Boolean
    Private m_AreaCode As Integer
    ''' <summary>
    ''' Declared Integer although the other percentage members are Double, so this is the one
    ''' percentage that holds only whole numbers.
    ''' </summary>
    Private m_ExciseDutyPercentage As Integer
    Private m_AckConfirmationdate As Date
    Private m_AckConfirmationUser As String
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_IssuedDate As Date
    Private m_IssuedUser As String
    Private m_ShiftNumber As Integer
    Private m_SplitChequeAmt As Double
    ''' <summary>
    ''' The only Byte member; its range of 0 to 255 is narrower than that of any other numeric
    ''' member here.
    ''' </summary>
    Private m_BillMode As Byte
    Private m_CancelRemark As String
    Private m_IsSplitPayment As Boolean
    Private m_SalesRepCustomerCode As Integer
    ''' <summary>
    ''' Independent of ShiftNumber, BillDate and SettlementShiftDate; each Date member is set or
    ''' loaded on its own.
    ''' </summary>
    Private m_ShiftDate As Date
    Private m_CustomerPoint As Double
    Private m_BillAckNumber As Integer
    Private m_TableSeries As String
    Private m_CustomerPhone As String
    Private m_Advance As Double
    Private m_NoOfGuest As Integer
    Private m_HallCode As Integer
    Private m_PayStatus As Integer
    Private m_Cashier As String
    Private m_SystemName As String
    Private m_SplitGVAmount As Double
    Private m_SplitCCNAmount As Double
    Private m_ProductionCentreCode As Integer
    Private m_RefBillNumber As String
    Private m_RefBillDate As Date
    Private m_IsCCN As Boolean
    Private m_IsPartiallyDelivered As Boolean
    Private m_SplitPointsAmount As Double
    Private m_SplitGCAmount As Double
    Private m_SettlementDate As Date
    Private m_SettlementShiftNumber As Integer
    Private m_SettlementShiftDate As Date
    Private m_CompanyCode As Integer
    Private m_IsTaxBeforeDiscount As Boolean
    Private m_DiscountId As Integer
    Private m_CenVat As Double
    Private m_EduCess As Double
    Private m_SheduCess As Double
    Private m_InsuranceCompanyCode As Integer
    Private m_SwipeInfo As String
    Private m_AlternateCode As String
    ''' <summary>
    ''' The only Long member, declared last and read last by SetFieldValuesToFieldMembers, so a load
    ''' that fails on any earlier column never reaches it.
    ''' </summary>
    Private m_PoGroupID As Long

#End Region


#Region "Automatically Generated Code"

    ''' <summary>
    ''' Every property in this region follows this shape: a getter guarded by IsAffected, and a
    ''' setter that checks ExpressionParams, stores the member, then records the change in
    ''' DirtyFields and AssignmentParams. A new column needs all of these steps plus a matching
    ''' block in SetFieldValuesToFieldMembers, or it will either never load or never be recorded as
    ''' changed.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' The guard runs before the member is read. Once IsAffected is set, even a field
            ' that was never loaded or set cannot be read, and callers get the exception
            ' instead of a default value.
            If Not IsAffected Then
                ' Reading consults neither DirtyFields nor AssignmentParams, so the value returned
                ' is the member alone, whether it came from a load, a set or the type's default.
                Return m_SeriesTransID
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is read afresh on every access rather than cached, so a change to it
            ' takes effect on the very next get or set.
            If Not IsAffected Then
                ' A field already present in ExpressionParams cannot also take a plain value.
                ' The check comes before the assignment, so when it throws, the member,
                ' DirtyFields and AssignmentParams all keep their earlier contents. The key
                ' here must be spelled exactly like the one written to AssignmentParams below,
                ' or the clash is never detected.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                ' Value already has the member's type, so any narrowing, such as CInt on a Double,
                ' happens in the caller's expression and cannot throw on this line.
                m_SeriesTransID = Value
                ' Key and value are both the property name, so setting the same property twice
                ' writes the same entry again rather than adding a second one. No comparison
                ' with the current value is made, so setting a field to the value it already
                ' holds still marks it.
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The boxed value goes under the same key each time, so the last write wins:
                ' setting 5 and then 7 leaves 7 both here and in the member.
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                ' Writes are refused under the same condition as reads, and nothing has been
                ' recorded before this throw.
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' As with every Integer property, no range check is made, so 0 and negative numbers are
    ''' stored and marked like any other value. A NULL column on load leaves a fresh object's
    ''' member at 0, so 0 can mean either a stored zero or a missing value.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key checked has the @param_ prefix, but the exception receives the bare
                ' property name, so the name it carries is TerminalNumber rather than the
                ' parameter name.
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value
                DirtyFields("TerminalNumber") = "TerminalNumber"
                ' The Integer is boxed under this key, and a boxed Integer unboxes only to
                ' Integer. DirectCast of the entry to Long fails, so code that reads it back as
                ' another numeric type must convert instead.
                AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A fresh object's Date members hold 1/1/0001 12:00 AM until set or loaded, and a NULL
    ''' column on load keeps that value. The setter stores the whole Date including any time
    ''' part. BillDate and Billtime are separate members, so setting one never changes the
    ''' other.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Not IsAffected Then
                ' Date is an immutable value type, so calling AddDays on the returned value
                ' produces a new Date and leaves the member unchanged; the new value has to be
                ' assigned back through the setter to be stored and recorded.
                Return m_BillDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' IsAffected is tested before this check, so on an affected object
                ' NoCurrentSaleInformationException is raised even when an expression for BillDate
                ' also exists.
                If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                ' Assigning Nothing to a Date gives Date.MinValue, so BillDate = Nothing stores
                ' and records that minimum rather than clearing the date.
                m_BillDate = Value
                ' DirtyFields uses the bare name and AssignmentParams the @param_ name, so code
                ' that pairs entries from the two collections must add or strip the prefix.
                DirtyFields("BillDate") = "BillDate"
                ' The Date goes in with its Kind unchanged; no conversion between local time and
                ' UTC is made before it is recorded.
                AssignmentParams("@param_BillDate") = Value
            Else
                ' NoCurrentSaleInformationException is created with no arguments, so unlike
                ' ExpressionFoundException it is not told which property was touched.
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer bill number, held apart from the String BNumber below. Setting either one leaves
    ''' the other as it was, so a caller that wants both to agree must set both.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                ' A bill number above 2147483647 cannot be held. A caller converting a larger Long
                ' with CInt gets OverflowException before this line is reached, and nothing is
                ' recorded.
                m_BillNumber = Value
                DirtyFields("BillNumber") = "BillNumber"
                ' Only the Integer goes under @param_BillNumber. A caller that changes just
                ' BNumber leaves this entry as it was, or absent if BillNumber was never set.
                AssignmentParams("@param_BillNumber") = Value
            Else
                ' Getters and setters raise the same exception type, so a handler cannot tell from
                ' the type alone whether a read or a write was refused.
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String properties accept both Nothing and the empty string and store them as given, with
    ''' no trimming or length check. A NULL column on load leaves a fresh object's member at
    ''' Nothing, which differs from an empty string when tested with Is Nothing.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                ' The String reference is stored as given. Strings are immutable in .NET, so later
                ' changes to the caller's own variable cannot alter this member.
                m_BNumber = Value
                DirtyFields("BNumber") = "BNumber"
                ' An empty string and Nothing are recorded as two different values under the same
                ' key, and whichever was set last is the one kept.
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stored independently of SeriesTransID, and nothing here ties the name to the number.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Only the @param_SeriesName key is checked, so an expression registered for any
                ' other property, even a related one such as SeriesTransID, does not block this
                ' setter.
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                ' Case and surrounding spaces are kept, so "A1 " and "a1" are stored as different
                ' series names and each is recorded as a change.
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A full Date, not a TimeSpan. Its date part is whatever the caller or the column supplies
    ''' and is not forced to match BillDate.
    ''' </summary>
    Public Property Billtime() As Date
        Get
            If Not IsAffected Then
                Return m_Billtime
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billtime") Then Throw New ExpressionFoundException("Billtime")
                ' Only a Date is accepted, so a caller holding a TimeSpan must add it to a date
                ' first, for example Date.Today.Add(span), and that date part is stored as well.
                m_Billtime = Value
                DirtyFields("Billtime") = "Billtime"
                AssignmentParams("@param_Billtime") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double, so any value is accepted, negatives included, and sums carry binary rounding:
    ''' 0.1 + 0.2 gives 0.30000000000000004. The amount is not derived from Discountpercentage.
    ''' With Billamount 500 and Discountpercentage 10, this still reads whatever was last set or
    ''' loaded, not 50.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                ' The getter returns the stored Double bit for bit. A caller comparing it with a
                ' freshly computed amount should allow a small tolerance rather than test for
                ' exact equality.
                Return m_Discountamount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New ExpressionFoundException("Discountamount")
                ' Double.NaN and the infinities pass through unchanged and are recorded like any
                ' other amount. Since NaN = NaN is False, code that compares this value with
                ' itself cannot detect a stored NaN that way.
                m_Discountamount = Value
                DirtyFields("Discountamount") = "Discountamount"
                AssignmentParams("@param_Discountamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Setting the percentage recalculates nothing. Discountamount, Billamount and GrossAmount
    ''' keep their values until each is set on its own. No 0 to 100 range is enforced, so 150 or
    ''' -5 is stored as given.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then Throw New ExpressionFoundException("Discountpercentage")
                ' Stored exactly as given, so one caller passing 0.1 and another passing 10 for
                ' the same rate produce different stored values, and nothing here reconciles them.
                m_Discountpercentage = Value
                DirtyFields("Discountpercentage") = "Discountpercentage"
                AssignmentParams("@param_Discountpercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not computed from GrossAmount, TaxAmount, the discounts or the charges; it holds exactly
    ''' the last value set or loaded. The split payment amounts are not compared with it either.
    ''' </summary>
    Public Property Billamount() As Double
        Get
            If Not IsAffected Then
                Return m_Billamount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billamount") Then Throw New ExpressionFoundException("Billamount")
                ' Every binary digit given is kept, so 10 / 3 is stored as 3.3333333333333335. A
                ' caller that wants whole cents must round before setting.
                m_Billamount = Value
                DirtyFields("Billamount") = "Billamount"
                AssignmentParams("@param_Billamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code, while Username and Cashier are Strings, and none of them is checked
    ''' against another.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If Not IsAffected Then
                Return m_Salesmancode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then Throw New ExpressionFoundException("Salesmancode")
                ' A fresh object already reads 0, so setting 0 changes nothing visible in the
                ' member, yet the field is still recorded in DirtyFields and AssignmentParams.
                m_Salesmancode = Value
                DirtyFields("Salesmancode") = "Salesmancode"
                AssignmentParams("@param_Salesmancode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text held apart from Cashier, Usercancelled and the other user-name members. Nothing
    ''' here fills one from another, so each must be set where it applies.
    ''' </summary>
    Public Property Username() As String
        Get
            If Not IsAffected Then
                Return m_Username
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
                m_Username = Value
                DirtyFields("Username") = "Username"
                AssignmentParams("@param_Username") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String here, whereas SalesRepCustomerCode further down is an Integer. They are separate
    ''' members, and setting one leaves the other unchanged.
    ''' </summary>
    Public Property Customercode() As String
        Get
            If Not IsAffected Then
                Return m_Customercode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
                ' A String code keeps leading zeros and letters, so "007" and "7" are different
                ' codes here and each is recorded exactly as given.
                m_Customercode = Value
                DirtyFields("Customercode") = "Customercode"
                AssignmentParams("@param_Customercode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Held apart from Customercode; setting the code neither fills nor clears the name.
    ''' </summary>
    Public Property Customername() As String
        Get
            If Not IsAffected Then
                Return m_Customername
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customername") Then Throw New ExpressionFoundException("Customername")
                m_Customername = Value
                DirtyFields("Customername") = "Customername"
                AssignmentParams("@param_Customername") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code with a separate String Doctorname, and the pair is not kept in step here.
    ''' </summary>
    Public Property Doctorcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Doctorcode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then Throw New ExpressionFoundException("Doctorcode")
                m_Doctorcode = Value
                DirtyFields("Doctorcode") = "Doctorcode"
                AssignmentParams("@param_Doctorcode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String name with its own DirtyFields and AssignmentParams entries. Setting Doctorcode
    ''' records nothing here, so updating both takes two separate sets.
    ''' </summary>
    Public Property Doctorname() As String
        Get
            If Not IsAffected Then
                Return m_Doctorname
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doctorname") Then Throw New ExpressionFoundException("Doctorname")
                m_Doctorname = Value
                DirtyFields("Doctorname") = "Doctorname"
                AssignmentParams("@param_Doctorname") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text stored exactly as given, line breaks included, because the setter does no
    ''' trimming, filtering or length check.
    ''' </summary>
    Public Property Additionalinformation() As String
        Get
            If Not IsAffected Then
                Return m_Additionalinformation
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Additionalinformation") Then Throw New ExpressionFoundException("Additionalinformation")
                m_Additionalinformation = Value
                DirtyFields("Additionalinformation") = "Additionalinformation"
                AssignmentParams("@param_Additionalinformation") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A String, so any leading zeros are kept as given. Storing it does not touch Cardtype,
    ''' BankCode or Splitcardamt.
    ''' </summary>
    Public Property Creditcardnumber() As String
        Get
            If Not IsAffected Then
                Return m_Creditcardnumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then Throw New ExpressionFoundException("Creditcardnumber")
                ' Spaces or dashes a caller includes are kept, so "1234 5678" and "12345678" are
                ' stored and recorded as different values.
                m_Creditcardnumber = Value
                DirtyFields("Creditcardnumber") = "Creditcardnumber"
                AssignmentParams("@param_Creditcardnumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text beside Creditcardnumber. The two are set, recorded and loaded separately, and
    ''' neither is parsed out of the other.
    ''' </summary>
    Public Property Creditcardinformation() As String
        Get
            If Not IsAffected Then
                Return m_Creditcardinformation
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardinformation") Then Throw New ExpressionFoundException("Creditcardinformation")
                m_Creditcardinformation = Value
                DirtyFields("Creditcardinformation") = "Creditcardinformation"
                AssignmentParams("@param_Creditcardinformation") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer whose values this class does not restrict. Setting the cancel fields does not
    ''' change it, and changing it does not fill them.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Not IsAffected Then
                Return m_Transactionvalidity
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then Throw New ExpressionFoundException("Transactionvalidity")
                ' Any Integer is stored. This class neither checks the value against a list nor
                ' maps it to anything, so the meaning of each value rests with the code that reads
                ' it.
                m_Transactionvalidity = Value
                DirtyFields("Transactionvalidity") = "Transactionvalidity"
                AssignmentParams("@param_Transactionvalidity") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Set on its own. Cancelledtime, Usercancelled and CancelRemark are separate properties,
    ''' and each must be set if all are wanted. Reads 1/1/0001 until set or loaded.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then Throw New ExpressionFoundException("Cancelleddate")
                ' Storing a date here changes only this member and its two records;
                ' Transactionvalidity and the cancellation flags keep their values.
                m_Cancelleddate = Value
                DirtyFields("Cancelleddate") = "Cancelleddate"
                AssignmentParams("@param_Cancelleddate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' One String for the whole address. Nothing here splits it into parts or builds it from parts,
    ''' and it is not tied to AreaCode.
    ''' </summary>
    Public Property Address() As String
        Get
            If Not IsAffected Then
                Return m_Address
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address") Then Throw New ExpressionFoundException("Address")
                m_Address = Value
                DirtyFields("Address") = "Address"
                AssignmentParams("@param_Address") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not compared with Billamount. A tendered amount below the bill total is stored as given,
    ''' and no change figure is worked out here.
    ''' </summary>
    Public Property Amounttendered() As Double
        Get
            If Not IsAffected Then
                Return m_Amounttendered
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amounttendered") Then Throw New ExpressionFoundException("Amounttendered")
                ' A negative amount is stored as given, because no sign check is made, so -50 is
                ' recorded just as 50 would be.
                m_Amounttendered = Value
                DirtyFields("Amounttendered") = "Amounttendered"
                AssignmentParams("@param_Amounttendered") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer, held apart from the String OrderNumber and from OrderDate, and none is derived
    ''' from another.
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderID
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderID") Then Throw New ExpressionFoundException("OrderID")
                ' Setting 0 still records OrderID, so a caller clearing a link by assigning 0
                ' leaves that 0 among the pending changes rather than removing the field from
                ' them.
                m_OrderID = Value
                DirtyFields("OrderID") = "OrderID"
                AssignmentParams("@param_OrderID") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer with no fixed list of values here, set independently of Creditcardnumber, BankCode
    ''' and Splitcardamt.
    ''' </summary>
    Public Property Cardtype() As Integer
        Get
            If Not IsAffected Then
                Return m_Cardtype
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cardtype") Then Throw New ExpressionFoundException("Cardtype")
                m_Cardtype = Value
                DirtyFields("Cardtype") = "Cardtype"
                AssignmentParams("@param_Cardtype") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Separate from Splitcouponamt; setting one leaves the other unchanged.
    ''' </summary>
    Public Property Couponvalue() As Double
        Get
            If Not IsAffected Then
                Return m_Couponvalue
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Couponvalue") Then Throw New ExpressionFoundException("Couponvalue")
                ' The coupon value and the coupon split amount may differ: Couponvalue 200 with
                ' Splitcouponamt 150 is stored without complaint.
                m_Couponvalue = Value
                DirtyFields("Couponvalue") = "Couponvalue"
                AssignmentParams("@param_Couponvalue") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double worked out nowhere in this class. It keeps the last value set or loaded, even after
    ''' the amounts it might relate to have changed.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String name, kept separately from CancelRemark and from the cancel date and time.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then Throw New ExpressionFoundException("Usercancelled")
                ' Setting a name here stamps neither Cancelleddate nor Cancelledtime. Those keep
                ' their loaded values, or Date.MinValue, until each is set.
                m_Usercancelled = Value
                DirtyFields("Usercancelled") = "Usercancelled"
                AssignmentParams("@param_Usercancelled") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A full Date like Cancelleddate. The two members are independent, so a time set here
    ''' carries its own date part.
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then Throw New ExpressionFoundException("Cancelledtime")
                ' A caller wanting only a time of day must still pass a full Date:
                ' Date.MinValue.AddHours(14.5) stores 14:30 on the minimum date, while Now stores
                ' today's date as well.
                m_Cancelledtime = Value
                DirtyFields("Cancelledtime") = "Cancelledtime"
                AssignmentParams("@param_Cancelledtime") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer rather than Boolean, so any value, not only 0 and 1, is stored and recorded as
    ''' given.
    ''' </summary>
    Public Property Namemodified() As Integer
        Get
            If Not IsAffected Then
                Return m_Namemodified
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Namemodified") Then Throw New ExpressionFoundException("Namemodified")
                m_Namemodified = Value
                DirtyFields("Namemodified") = "Namemodified"
                AssignmentParams("@param_Namemodified") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Rstamount is not set from this value. Changing the percentage from 5 to 8 leaves
    ''' Rstamount where it was.
    ''' </summary>
    Public Property Rstpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Rstpercentage
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstpercentage") Then Throw New ExpressionFoundException("Rstpercentage")
                ' No range applies, so a percentage of 250 or of -3 is stored and recorded as
                ' given.
                m_Rstpercentage = Value
                DirtyFields("Rstpercentage") = "Rstpercentage"
                AssignmentParams("@param_Rstpercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Holds its own value only. A caller changing Rstpercentage must also work out and set this
    ''' amount if the two are to agree.
    ''' </summary>
    Public Property Rstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Rstamount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstamount") Then Throw New ExpressionFoundException("Rstamount")
                m_Rstamount = Value
                DirtyFields("Rstamount") = "Rstamount"
                AssignmentParams("@param_Rstamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer whose values are not restricted here. Deliveryperson and DeliverySalesRep are
    ''' set separately.
    ''' </summary>
    Public Property Deliverytype() As Integer
        Get
            If Not IsAffected Then
                Return m_Deliverytype
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliverytype") Then Throw New ExpressionFoundException("Deliverytype")
                ' Any Integer is accepted. No lookup of the delivery type happens here, and a
                ' change does not touch the delivery person members.
                m_Deliverytype = Value
                DirtyFields("Deliverytype") = "Deliverytype"
                AssignmentParams("@param_Deliverytype") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text held apart from Customername and Doctorname; none of the three is filled from
    ''' another.
    ''' </summary>
    Public Property Patientname() As String
        Get
            If Not IsAffected Then
                Return m_Patientname
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Patientname") Then Throw New ExpressionFoundException("Patientname")
                m_Patientname = Value
                DirtyFields("Patientname") = "Patientname"
                AssignmentParams("@param_Patientname") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' A String name set on its own. It is recorded separately and does not change when
    ''' Deliverytype or DeliverySalesRep changes.
    ''' </summary>
    Public Property Deliveryperson() As String
        Get
            If Not IsAffected Then
                Return m_Deliveryperson
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliveryperson") Then Throw New ExpressionFoundException("Deliveryperson")
                m_Deliveryperson = Value
                DirtyFields("Deliveryperson") = "Deliveryperson"
                AssignmentParams("@param_Deliveryperson") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String, unlike the Integer BillNumber, and nothing here checks that it names an existing
    ''' bill. Returnbilldate is set separately.
    ''' </summary>
    Public Property Returnbillnumber() As String
        Get
            If Not IsAffected Then
                Return m_Returnbillnumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Returnbillnumber") Then Throw New ExpressionFoundException("Returnbillnumber")
                ' Nothing ties this to Returnbilldate, so a return bill number can be set while
                ' the date stays at Date.MinValue.
                m_Returnbillnumber = Value
                DirtyFields("Returnbillnumber") = "Returnbillnumber"
                AssignmentParams("@param_Returnbillnumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Independent of BillDate, so a return dated before or after its bill is stored without any
    ''' comparison.
    ''' </summary>
    Public Property Returnbilldate() As Date
        Get
            If Not IsAffected Then
                Return m_Returnbilldate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Returnbilldate") Then Throw New ExpressionFoundException("Returnbilldate")
                m_Returnbilldate = Value
                DirtyFields("Returnbilldate") = "Returnbilldate"
                AssignmentParams("@param_Returnbilldate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Charge slots 1 and 2 are independent triples of code, amount and percentage. Setting a
    ''' code does not fill the amount or the percentage. Setting the percentage does not
    ''' recompute the amount: changing Chargepercentage1 from 2 to 3 leaves Chargeamount1
    ''' unchanged.
    ''' </summary>
    Public Property Chargecode1() As String
        Get
            If Not IsAffected Then
                Return m_Chargecode1
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargecode1") Then Throw New ExpressionFoundException("Chargecode1")
                ' A code set here while Chargeamount1 is still 0 is accepted; the slot holds
                ' whatever mix of values has been set.
                m_Chargecode1 = Value
                DirtyFields("Chargecode1") = "Chargecode1"
                AssignmentParams("@param_Chargecode1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Amount of charge slot 1. A caller working it out from a percentage, for example 2 percent of
    ''' 500 giving 10, must set the 10 here itself.
    ''' </summary>
    Public Property Chargeamount1() As Double
        Get
            If Not IsAffected Then
                Return m_Chargeamount1
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                ' Each of the six charge properties checks only its own parameter key, so an
                ' expression on Chargeamount1 does not stop Chargepercentage1 or Chargecode1 from
                ' being set.
                If ExpressionParams.ContainsKey("@param_Chargeamount1") Then Throw New ExpressionFoundException("Chargeamount1")
                m_Chargeamount1 = Value
                DirtyFields("Chargeamount1") = "Chargeamount1"
                AssignmentParams("@param_Chargeamount1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Percentage of charge slot 1, stored as given with no range check, so a negative or very
    ''' large percentage is kept.
    ''' </summary>
    Public Property Chargepercentage1() As Double
        Get
            If Not IsAffected Then
                Return m_Chargepercentage1
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage1") Then Throw New ExpressionFoundException("Chargepercentage1")
                m_Chargepercentage1 = Value
                DirtyFields("Chargepercentage1") = "Chargepercentage1"
                AssignmentParams("@param_Chargepercentage1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Second charge slot, with the same rules as slot 1. Nothing moves values between the two
    ''' slots.
    ''' </summary>
    Public Property Chargecode2() As String
        Get
            If Not IsAffected Then
                Return m_Chargecode2
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargecode2") Then Throw New ExpressionFoundException("Chargecode2")
                ' Using the same code in both slots is not prevented; Chargecode1 and Chargecode2
                ' may hold equal strings at once.
                m_Chargecode2 = Value
                DirtyFields("Chargecode2") = "Chargecode2"
                AssignmentParams("@param_Chargecode2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property Chargeamount2() As Double
        Get
            If Not IsAffected Then
                Return m_Chargeamount2
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargeamount2") Then Throw New ExpressionFoundException("Chargeamount2")
                m_Chargeamount2 = Value
                DirtyFields("Chargeamount2") = "Chargeamount2"
                AssignmentParams("@param_Chargeamount2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property Chargepercentage2() As Double
        Get
            If Not IsAffected Then
                Return m_Chargepercentage2
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage2") Then Throw New ExpressionFoundException("Chargepercentage2")
                m_Chargepercentage2 = Value
                DirtyFields("Chargepercentage2") = "Chargepercentage2"
                AssignmentParams("@param_Chargepercentage2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Does not recompute Servicechargeamount. Each member of the pair holds only what was last
    ''' set or loaded.
    ''' </summary>
    Public Property Servicechargepercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Servicechargepercentage
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then Throw New ExpressionFoundException("Servicechargepercentage")
                ' For a bill of 400 at 5 percent, the caller must set 20 in Servicechargeamount
                ' itself, because this setter produces no amount.
                m_Servicechargepercentage = Value
                DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
                AssignmentParams("@param_Servicechargepercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Amount held apart from the percentage. A load can bring in an amount that disagrees with the
    ''' percentage, and nothing here corrects it.
    ''' </summary>
    Public Property Servicechargeamount() As Double
        Get
            If Not IsAffected Then
                Return m_Servicechargeamount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Servicechargeamount") Then Throw New ExpressionFoundException("Servicechargeamount")
                m_Servicechargeamount = Value
                DirtyFields("Servicechargeamount") = "Servicechargeamount"
                AssignmentParams("@param_Servicechargeamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Date set or loaded as is. It does not follow BillDate, so setting a new BillDate leaves this
    ''' one unchanged.
    ''' </summary>
    Public Property Lastsaledate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastsaledate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastsaledate") Then Throw New ExpressionFoundException("Lastsaledate")
                m_Lastsaledate = Value
                DirtyFields("Lastsaledate") = "Lastsaledate"
                AssignmentParams("@param_Lastsaledate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not counted from any item lines here; like Totalquantity, it holds the last value set or
    ''' loaded. Integer, so only whole counts fit.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then Throw New ExpressionFoundException("Totalitems")
                ' Negative counts are stored; nothing keeps Totalitems at or above 0.
                m_Totalitems = Value
                DirtyFields("Totalitems") = "Totalitems"
                AssignmentParams("@param_Totalitems") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double, so fractional quantities fit, unlike Totalitems. TotalFreeQty is a separate
    ''' member and is not added into it.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then Throw New ExpressionFoundException("Totalquantity")
                ' Fractions such as 2.5 fit here, whereas putting the same figure into Totalitems
                ' would need CInt, which turns 2.5 into 2.
                m_Totalquantity = Value
                DirtyFields("Totalquantity") = "Totalquantity"
                AssignmentParams("@param_Totalquantity") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer identifier set independently of StoreCode, AreaCode and CompanyCode; none is checked
    ''' against another.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                m_Locationid = Value
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_Locationid") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' The only Single member, and a Single keeps about seven significant digits. A value of
    ''' 16777217 is stored as 16777216, and a caller converting from Double loses precision
    ''' before the setter runs.
    ''' </summary>
    Public Property ROD() As Single
        Get
            If Not IsAffected Then
                Return m_ROD
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ROD") Then Throw New ExpressionFoundException("ROD")
                ' A Single is boxed into AssignmentParams, so reading that entry back needs an
                ' unbox to Single; DirectCast of it to Double fails.
                m_ROD = Value
                DirtyFields("ROD") = "ROD"
                AssignmentParams("@param_ROD") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' The split amounts (cash, card, coupon, credit, cheque, GV, CCN, points and GC) are never
    ''' summed or compared with Billamount here. Setting any of them does not set
    ''' IsSplitPayment. With Billamount 1000, setting cash 600 and card 300 leaves a gap of 100
    ''' that this class does not report.
    ''' </summary>
    Public Property Splitcashamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcashamt
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcashamt") Then Throw New ExpressionFoundException("Splitcashamt")
                ' Negative split amounts are stored as given; no sign check is made on any of the
                ' split shares.
                m_Splitcashamt = Value
                DirtyFields("Splitcashamt") = "Splitcashamt"
                AssignmentParams("@param_Splitcashamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Card share of a split payment. It is set, recorded and loaded on its own, like every other
    ''' split amount.
    ''' </summary>
    Public Property Splitcardamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcardamt
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcardamt") Then Throw New ExpressionFoundException("Splitcardamt")
                m_Splitcardamt = Value
                DirtyFields("Splitcardamt") = "Splitcardamt"
                AssignmentParams("@param_Splitcardamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Coupon share of a split payment. No list of the split amounts is kept, so code adding them
    ''' up has to include this one by name.
    ''' </summary>
    Public Property Splitcouponamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcouponamt
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcouponamt") Then Throw New ExpressionFoundException("Splitcouponamt")
                m_Splitcouponamt = Value
                DirtyFields("Splitcouponamt") = "Splitcouponamt"
                AssignmentParams("@param_Splitcouponamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Credit share of a split payment; it is not tied to OtherCredit or CreditNoteAmount.
    ''' </summary>
    Public Property Splitcreditamt() As Double
        Get
            If Not IsAffected Then
                Return m_Splitcreditamt
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Splitcreditamt") Then Throw New ExpressionFoundException("Splitcreditamt")
                m_Splitcreditamt = Value
                DirtyFields("Splitcreditamt") = "Splitcreditamt"
                AssignmentParams("@param_Splitcreditamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double holding whatever was set or loaded; no return bill is read here to work it out.
    ''' </summary>
    Public Property AdjustedReturnValue() As Double
        Get
            If Not IsAffected Then
                Return m_AdjustedReturnValue
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then Throw New ExpressionFoundException("AdjustedReturnValue")
                m_AdjustedReturnValue = Value
                DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
                AssignmentParams("@param_AdjustedReturnValue") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not derived from the discount amounts; it holds the last value set or loaded.
    ''' </summary>
    Public Property Totalsavings() As Double
        Get
            If Not IsAffected Then
                Return m_Totalsavings
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalsavings") Then Throw New ExpressionFoundException("Totalsavings")
                ' A caller deriving it, for example Discountamount 30 plus ProductDiscountAmount
                ' 20 giving 50, has to set that 50 here, because nothing adds them.
                m_Totalsavings = Value
                DirtyFields("Totalsavings") = "Totalsavings"
                AssignmentParams("@param_Totalsavings") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not derived from any line values and not linked to Billamount or TaxAmount; each of the
    ''' three is set on its own.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                ' With GrossAmount 1000, TaxAmount 50 and Discountamount 30, no setter here puts
                ' 1020 into Billamount; it keeps its own value.
                m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not the sum of FirstSalesTax, SecondSalesTax, Rstamount, CenVat, EduCess or SheduCess,
    ''' since nothing adds them up here.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                ' A negative tax is stored; no sign or size check is made against GrossAmount.
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not computed from BillDate, and reads 1/1/0001 until set or loaded.
    ''' </summary>
    Public Property DueDate() As Date
        Get
            If Not IsAffected Then
                Return m_DueDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then Throw New ExpressionFoundException("DueDate")
                ' A due date earlier than BillDate is accepted, since the two are never compared
                ' here.
                m_DueDate = Value
                ' Each property has its own key, spelled like the property, so two different
                ' properties never share a DirtyFields entry.
                DirtyFields("DueDate") = "DueDate"
                AssignmentParams("@param_DueDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String order reference that is not parsed into OrderID, so "123" here and 0 in OrderID can
    ''' sit side by side.
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            If Not IsAffected Then
                Return m_OrderNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then Throw New ExpressionFoundException("OrderNumber")
                m_OrderNumber = Value
                DirtyFields("OrderNumber") = "OrderNumber"
                AssignmentParams("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Date set on its own and never compared with BillDate, so an order dated after its bill is
    ''' stored without a check.
    ''' </summary>
    Public Property OrderDate() As Date
        Get
            If Not IsAffected Then
                Return m_OrderDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then Throw New ExpressionFoundException("OrderDate")
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("@param_OrderDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code with no lookup here; it is stored and recorded whatever the card and cheque
    ''' members hold.
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BankCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then Throw New ExpressionFoundException("BankCode")
                m_BankCode = Value
                DirtyFields("BankCode") = "BankCode"
                AssignmentParams("@param_BankCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' OtherCredit and OtherDebit are separate Doubles, and no net figure is kept.
    ''' </summary>
    Public Property OtherCredit() As Double
        Get
            If Not IsAffected Then
                Return m_OtherCredit
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherCredit") Then Throw New ExpressionFoundException("OtherCredit")
                ' A caller that needs the net figure works it out itself: for OtherCredit 80 and
                ' OtherDebit 30 that is 50, a figure stored nowhere here.
                m_OtherCredit = Value
                DirtyFields("OtherCredit") = "OtherCredit"
                AssignmentParams("@param_OtherCredit") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Debit counterpart of OtherCredit, stored as given with its sign.
    ''' </summary>
    Public Property OtherDebit() As Double
        Get
            If Not IsAffected Then
                Return m_OtherDebit
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherDebit") Then Throw New ExpressionFoundException("OtherDebit")
                m_OtherDebit = Value
                DirtyFields("OtherDebit") = "OtherDebit"
                AssignmentParams("@param_OtherDebit") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double free quantity held apart from Totalquantity; a caller wanting one combined figure
    ''' must add the two itself.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then Throw New ExpressionFoundException("TotalFreeQty")
                m_TotalFreeQty = Value
                DirtyFields("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams("@param_TotalFreeQty") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' First and second sales amount and tax are four independent values, and neither tax is
    ''' worked out from its amount here.
    ''' </summary>
    Public Property FirstSalesAmount() As Double
        Get
            If Not IsAffected Then
                Return m_FirstSalesAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then Throw New ExpressionFoundException("FirstSalesAmount")
                ' For an amount of 1000 at 5 percent, the caller must put 50 into FirstSalesTax,
                ' because this setter leaves that tax as it was.
                m_FirstSalesAmount = Value
                DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
                AssignmentParams("@param_FirstSalesAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Tax for the first amount, held on its own and not added into TaxAmount.
    ''' </summary>
    Public Property FirstSalesTax() As Double
        Get
            If Not IsAffected Then
                Return m_FirstSalesTax
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSalesTax") Then Throw New ExpressionFoundException("FirstSalesTax")
                m_FirstSalesTax = Value
                DirtyFields("FirstSalesTax") = "FirstSalesTax"
                AssignmentParams("@param_FirstSalesTax") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Second amount, independent of FirstSalesAmount; the two are neither summed nor compared
    ''' here.
    ''' </summary>
    Public Property SecondSalesAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SecondSalesAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then Throw New ExpressionFoundException("SecondSalesAmount")
                m_SecondSalesAmount = Value
                DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
                AssignmentParams("@param_SecondSalesAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Tax for the second amount; like FirstSalesTax it is set and loaded on its own.
    ''' </summary>
    Public Property SecondSalesTax() As Double
        Get
            If Not IsAffected Then
                Return m_SecondSalesTax
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SecondSalesTax") Then Throw New ExpressionFoundException("SecondSalesTax")
                m_SecondSalesTax = Value
                DirtyFields("SecondSalesTax") = "SecondSalesTax"
                AssignmentParams("@param_SecondSalesTax") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String code, unlike most codes here, which are Integer, so leading zeros and letters are
    ''' kept as given.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Boolean members start False on a fresh object, and a NULL column on load keeps False.
    ''' False can therefore mean either a stored false or a missing value.
    ''' </summary>
    Public Property DCProcessedTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_DCProcessedTag
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCProcessedTag") Then Throw New ExpressionFoundException("DCProcessedTag")
                ' Assigning Nothing to a Boolean gives False, so setting Nothing stores and
                ' records False.
                m_DCProcessedTag = Value
                DirtyFields("DCProcessedTag") = "DCProcessedTag"
                AssignmentParams("@param_DCProcessedTag") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double amount held apart from Discountamount and Totalsavings; no total of discounts is kept
    ''' here.
    ''' </summary>
    Public Property ProductDiscountAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscountAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then Throw New ExpressionFoundException("ProductDiscountAmount")
                m_ProductDiscountAmount = Value
                DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
                AssignmentParams("@param_ProductDiscountAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stored flag only. Setting True produces nothing here and is recorded like any other change.
    ''' </summary>
    Public Property IsPickListGen() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsPickListGen
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPickListGen") Then Throw New ExpressionFoundException("IsPickListGen")
                m_IsPickListGen = Value
                DirtyFields("IsPickListGen") = "IsPickListGen"
                AssignmentParams("@param_IsPickListGen") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Independent of DebitNoteAmount, SplitCCNAmount and IsCCN; none of these is set from
    ''' another.
    ''' </summary>
    Public Property CreditNoteAmount() As Double
        Get
            If Not IsAffected Then
                Return m_CreditNoteAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then Throw New ExpressionFoundException("CreditNoteAmount")
                ' Setting an amount leaves IsCCN as it was, so a nonzero amount with IsCCN False
                ' is stored without complaint.
                m_CreditNoteAmount = Value
                DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
                AssignmentParams("@param_CreditNoteAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double amount set on its own; it is not netted against CreditNoteAmount.
    ''' </summary>
    Public Property DebitNoteAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DebitNoteAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then Throw New ExpressionFoundException("DebitNoteAmount")
                m_DebitNoteAmount = Value
                DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
                AssignmentParams("@param_DebitNoteAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code set independently of Locationid and CompanyCode.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_StoreCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoreCode") Then Throw New ExpressionFoundException("StoreCode")
                m_StoreCode = Value
                DirtyFields("StoreCode") = "StoreCode"
                AssignmentParams("@param_StoreCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer type code whose values are not restricted here; changing it alters none of the tax
    ''' amounts.
    ''' </summary>
    Public Property CSTType() As Integer
        Get
            If Not IsAffected Then
                Return m_CSTType
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTType") Then Throw New ExpressionFoundException("CSTType")
                m_CSTType = Value
                DirtyFields("CSTType") = "CSTType"
                AssignmentParams("@param_CSTType") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the count and nothing increments it. To record another print, read
    ''' the count and set it plus one: read 2, set 3.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then
                ' Reading is only the first half of an increment. The read and the following set
                ' are separate calls, so two callers that each read 2 and each set 3 leave 3, not
                ' 4.
                Return m_PrintCount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                ' A negative count is stored as given; nothing keeps the count at or above 0.
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer, so a code held as text must be converted by the caller, and converting non-numeric
    ''' text such as "R1" throws InvalidCastException.
    ''' </summary>
    Public Property DeliverySalesRep() As Integer
        Get
            If Not IsAffected Then
                Return m_DeliverySalesRep
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then Throw New ExpressionFoundException("DeliverySalesRep")
                m_DeliverySalesRep = Value
                DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
                AssignmentParams("@param_DeliverySalesRep") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Setting this only stores the flag and marks it for saving; nothing else here reacts to
    ''' it.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBatchLocked
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                ' Checked per property, so an expression registered under a different key, such as
                ' the one for IsPickListGen, has no effect here.
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then Throw New ExpressionFoundException("IsBatchLocked")
                m_IsBatchLocked = Value
                DirtyFields("IsBatchLocked") = "IsBatchLocked"
                AssignmentParams("@param_IsBatchLocked") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text kept apart from CancelRemark and Additionalinformation; setting one never touches
    ''' the others.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Both free-stock flags are only stored. This class runs no stock check when either is
    ''' True.
    ''' </summary>
    Public Property CheckFreeStockInBill() As Boolean
        Get
            If Not IsAffected Then
                Return m_CheckFreeStockInBill
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then Throw New ExpressionFoundException("CheckFreeStockInBill")
                m_CheckFreeStockInBill = Value
                DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
                AssignmentParams("@param_CheckFreeStockInBill") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Second free-stock flag, independent of CheckFreeStockInBill; the two may hold any
    ''' combination of True and False.
    ''' </summary>
    Public Property CheckBatchFreeStock() As Boolean
        Get
            If Not IsAffected Then
                Return m_CheckBatchFreeStock
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then Throw New ExpressionFoundException("CheckBatchFreeStock")
                m_CheckBatchFreeStock = Value
                DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
                AssignmentParams("@param_CheckBatchFreeStock") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code set independently of Address; nothing here derives one from the other.
    ''' </summary>
    Public Property AreaCode() As Integer
        Get
            If Not IsAffected Then
                Return m_AreaCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then Throw New ExpressionFoundException("AreaCode")
                m_AreaCode = Value
                DirtyFields("AreaCode") = "AreaCode"
                AssignmentParams("@param_AreaCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the other percentages, which are Double, so only whole percentages fit.
    ''' A caller converting 12.5 with CInt gets 12, and 13.5 gets 14, because Visual Basic
    ''' rounds halves to the even number.
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer
        Get
            If Not IsAffected Then
                Return m_ExciseDutyPercentage
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then Throw New ExpressionFoundException("ExciseDutyPercentage")
                m_ExciseDutyPercentage = Value
                DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
                AssignmentParams("@param_ExciseDutyPercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Each date here has its own user field: acknowledgement, batch release and issue. Setting
    ''' a date never sets the matching user, and the reverse is also true.
    ''' </summary>
    Public Property AckConfirmationdate() As Date
        Get
            If Not IsAffected Then
                Return m_AckConfirmationdate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then Throw New ExpressionFoundException("AckConfirmationdate")
                ' Assigning Now stores the date and the time of day together, since the member is
                ' a full Date.
                m_AckConfirmationdate = Value
                DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
                AssignmentParams("@param_AckConfirmationdate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property AckConfirmationUser() As String
        Get
            If Not IsAffected Then
                Return m_AckConfirmationUser
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then Throw New ExpressionFoundException("AckConfirmationUser")
                m_AckConfirmationUser = Value
                DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
                AssignmentParams("@param_AckConfirmationUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Assigning it does not change IsBatchLocked, so a release date can sit beside a lock flag
    ''' that is still True.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then Throw New ExpressionFoundException("BatchReleasedDate")
                m_BatchReleasedDate = Value
                DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams("@param_BatchReleasedDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then Throw New ExpressionFoundException("BatchReleasedUser")
                m_BatchReleasedUser = Value
                DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams("@param_BatchReleasedUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' FAUpdatedStatus and FACancelledStatus are independent flags. Both may be True at once,
    ''' since nothing here makes them exclusive.
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FAUpdatedStatus
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then Throw New ExpressionFoundException("FAUpdatedStatus")
                ' Setting True here does not clear FACancelledStatus, so a caller moving from one
                ' state to the other must set both flags.
                m_FAUpdatedStatus = Value
                DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                AssignmentParams("@param_FAUpdatedStatus") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Flag independent of Transactionvalidity and of the cancellation date, time and user members.
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FACancelledStatus
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then Throw New ExpressionFoundException("FACancelledStatus")
                m_FACancelledStatus = Value
                DirtyFields("FACancelledStatus") = "FACancelledStatus"
                AssignmentParams("@param_FACancelledStatus") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Date stored as given and not compared with BillDate or AckConfirmationdate.
    ''' </summary>
    Public Property IssuedDate() As Date
        Get
            If Not IsAffected Then
                Return m_IssuedDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then Throw New ExpressionFoundException("IssuedDate")
                m_IssuedDate = Value
                DirtyFields("IssuedDate") = "IssuedDate"
                AssignmentParams("@param_IssuedDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property IssuedUser() As String
        Get
            If Not IsAffected Then
                Return m_IssuedUser
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedUser") Then Throw New ExpressionFoundException("IssuedUser")
                m_IssuedUser = Value
                DirtyFields("IssuedUser") = "IssuedUser"
                AssignmentParams("@param_IssuedUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' ShiftNumber and ShiftDate are separate members, and neither is copied into the
    ''' settlement members further down.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ShiftNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then Throw New ExpressionFoundException("ShiftNumber")
                ' Any Integer is accepted, so shift 0 or a negative shift number is stored and
                ' recorded as given.
                m_ShiftNumber = Value
                DirtyFields("ShiftNumber") = "ShiftNumber"
                AssignmentParams("@param_ShiftNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Cheque share of a split payment, declared apart from the first split members but handled the
    ''' same way: stored and recorded, never summed.
    ''' </summary>
    Public Property SplitChequeAmt() As Double
        Get
            If Not IsAffected Then
                Return m_SplitChequeAmt
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then Throw New ExpressionFoundException("SplitChequeAmt")
                m_SplitChequeAmt = Value
                DirtyFields("SplitChequeAmt") = "SplitChequeAmt"
                AssignmentParams("@param_SplitChequeAmt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Byte, so only 0 to 255 fit. A caller passing 256 through CByte gets an OverflowException
    ''' before the setter runs.
    ''' </summary>
    Public Property BillMode() As Byte
        Get
            If Not IsAffected Then
                ' BillMode + 1 gives an Integer in Visual Basic, so 255 + 1 yields 256 without
                ' error; the overflow comes only when that result is narrowed back to Byte for the
                ' setter.
                Return m_BillMode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillMode") Then Throw New ExpressionFoundException("BillMode")
                ' Byte has no negative values, so a caller wanting -1 as a marker cannot use this
                ' member; CByte(-1) throws OverflowException.
                m_BillMode = Value
                DirtyFields("BillMode") = "BillMode"
                AssignmentParams("@param_BillMode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text held apart from Remarks and Usercancelled; setting it stamps no date, time or
    ''' user.
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If Not IsAffected Then
                Return m_CancelRemark
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then Throw New ExpressionFoundException("CancelRemark")
                m_CancelRemark = Value
                DirtyFields("CancelRemark") = "CancelRemark"
                AssignmentParams("@param_CancelRemark") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only a stored flag. It is not worked out from the split amounts, and setting it to False
    ''' does not clear them.
    ''' </summary>
    Public Property IsSplitPayment() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsSplitPayment
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsSplitPayment") Then Throw New ExpressionFoundException("IsSplitPayment")
                ' IsSplitPayment True with every split amount at 0 is stored as set, because
                ' nothing here checks that the two agree.
                m_IsSplitPayment = Value
                DirtyFields("IsSplitPayment") = "IsSplitPayment"
                AssignmentParams("@param_IsSplitPayment") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer while Customercode is a String, so a caller copying between them must convert, and
    ''' text such as "A12" has no Integer form.
    ''' </summary>
    Public Property SalesRepCustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesRepCustomerCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then Throw New ExpressionFoundException("SalesRepCustomerCode")
                m_SalesRepCustomerCode = Value
                DirtyFields("SalesRepCustomerCode") = "SalesRepCustomerCode"
                AssignmentParams("@param_SalesRepCustomerCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Date of the shift, separate from BillDate; nothing here makes the two equal.
    ''' </summary>
    Public Property ShiftDate() As Date
        Get
            If Not IsAffected Then
                Return m_ShiftDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftDate") Then Throw New ExpressionFoundException("ShiftDate")
                m_ShiftDate = Value
                DirtyFields("ShiftDate") = "ShiftDate"
                AssignmentParams("@param_ShiftDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Separate from SplitPointsAmount; setting either leaves the other unchanged.
    ''' </summary>
    Public Property CustomerPoint() As Double
        Get
            If Not IsAffected Then
                Return m_CustomerPoint
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerPoint") Then Throw New ExpressionFoundException("CustomerPoint")
                ' Fractional points fit because the member is Double, so 12.5 is stored as 12.5.
                m_CustomerPoint = Value
                DirtyFields("CustomerPoint") = "CustomerPoint"
                AssignmentParams("@param_CustomerPoint") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer set on its own; nothing here assigns or increments it.
    ''' </summary>
    Public Property BillAckNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_BillAckNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillAckNumber") Then Throw New ExpressionFoundException("BillAckNumber")
                m_BillAckNumber = Value
                DirtyFields("BillAckNumber") = "BillAckNumber"
                AssignmentParams("@param_BillAckNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String held apart from SeriesName and SeriesTransID; none of the three is checked against
    ''' another.
    ''' </summary>
    Public Property TableSeries() As String
        Get
            If Not IsAffected Then
                Return m_TableSeries
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TableSeries") Then Throw New ExpressionFoundException("TableSeries")
                m_TableSeries = Value
                DirtyFields("TableSeries") = "TableSeries"
                AssignmentParams("@param_TableSeries") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stored as text, so spaces, dashes, a leading plus and leading zeros are kept exactly as
    ''' given.
    ''' </summary>
    Public Property CustomerPhone() As String
        Get
            If Not IsAffected Then
                Return m_CustomerPhone
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerPhone") Then Throw New ExpressionFoundException("CustomerPhone")
                m_CustomerPhone = Value
                DirtyFields("CustomerPhone") = "CustomerPhone"
                AssignmentParams("@param_CustomerPhone") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not subtracted from Billamount or compared with Amounttendered here.
    ''' </summary>
    Public Property Advance() As Double
        Get
            If Not IsAffected Then
                Return m_Advance
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Advance") Then Throw New ExpressionFoundException("Advance")
                ' An advance larger than the bill is accepted: Advance 600 with Billamount 500 is
                ' stored without complaint.
                m_Advance = Value
                DirtyFields("Advance") = "Advance"
                AssignmentParams("@param_Advance") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer with no lower bound here, so 0 and negative counts are stored as given.
    ''' </summary>
    Public Property NoOfGuest() As Integer
        Get
            If Not IsAffected Then
                Return m_NoOfGuest
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfGuest") Then Throw New ExpressionFoundException("NoOfGuest")
                m_NoOfGuest = Value
                ' No setter here deletes from DirtyFields, so setting a value back to what was
                ' loaded leaves it marked: load 4, set 6, set 4, and NoOfGuest is still recorded
                ' as changed.
                DirtyFields("NoOfGuest") = "NoOfGuest"
                AssignmentParams("@param_NoOfGuest") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code set independently of TableSeries and NoOfGuest.
    ''' </summary>
    Public Property HallCode() As Integer
        Get
            If Not IsAffected Then
                Return m_HallCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HallCode") Then Throw New ExpressionFoundException("HallCode")
                m_HallCode = Value
                DirtyFields("HallCode") = "HallCode"
                AssignmentParams("@param_HallCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer status with no fixed list here; it does not change when the split amounts or
    ''' Amounttendered change.
    ''' </summary>
    Public Property PayStatus() As Integer
        Get
            If Not IsAffected Then
                Return m_PayStatus
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PayStatus") Then Throw New ExpressionFoundException("PayStatus")
                m_PayStatus = Value
                DirtyFields("PayStatus") = "PayStatus"
                AssignmentParams("@param_PayStatus") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    Public Property Cashier() As String
        Get
            If Not IsAffected Then
                Return m_Cashier
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cashier") Then Throw New ExpressionFoundException("Cashier")
                m_Cashier = Value
                DirtyFields("Cashier") = "Cashier"
                AssignmentParams("@param_Cashier") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Filled only by a caller or a load; the setter does not read a machine name itself.
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return m_SystemName
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then Throw New ExpressionFoundException("SystemName")
                m_SystemName = Value
                DirtyFields("SystemName") = "SystemName"
                AssignmentParams("@param_SystemName") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Split share stored on its own; like every split amount it is left out of any total here.
    ''' </summary>
    Public Property SplitGVAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SplitGVAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitGVAmount") Then Throw New ExpressionFoundException("SplitGVAmount")
                m_SplitGVAmount = Value
                DirtyFields("SplitGVAmount") = "SplitGVAmount"
                AssignmentParams("@param_SplitGVAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Split share not linked to CreditNoteAmount or IsCCN; setting it changes neither.
    ''' </summary>
    Public Property SplitCCNAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SplitCCNAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitCCNAmount") Then Throw New ExpressionFoundException("SplitCCNAmount")
                m_SplitCCNAmount = Value
                DirtyFields("SplitCCNAmount") = "SplitCCNAmount"
                AssignmentParams("@param_SplitCCNAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code with no lookup here; stored and recorded whatever value it is given.
    ''' </summary>
    Public Property ProductionCentreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductionCentreCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then Throw New ExpressionFoundException("ProductionCentreCode")
                m_ProductionCentreCode = Value
                DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                AssignmentParams("@param_ProductionCentreCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String reference with its own RefBillDate. It is separate from Returnbillnumber and
    ''' Returnbilldate, and nothing copies one pair into the other.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_RefBillNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then Throw New ExpressionFoundException("RefBillNumber")
                ' String, so a reference such as "A-0042" keeps its letters, dash and leading
                ' zeros.
                m_RefBillNumber = Value
                DirtyFields("RefBillNumber") = "RefBillNumber"
                AssignmentParams("@param_RefBillNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Set separately from RefBillNumber, so a number with no date leaves this member at
    ''' Date.MinValue.
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If Not IsAffected Then
                Return m_RefBillDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then Throw New ExpressionFoundException("RefBillDate")
                m_RefBillDate = Value
                DirtyFields("RefBillDate") = "RefBillDate"
                AssignmentParams("@param_RefBillDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Flag stored as given; setting True fills neither CreditNoteAmount nor SplitCCNAmount.
    ''' </summary>
    Public Property IsCCN() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsCCN
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsCCN") Then Throw New ExpressionFoundException("IsCCN")
                m_IsCCN = Value
                DirtyFields("IsCCN") = "IsCCN"
                AssignmentParams("@param_IsCCN") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Flag stored as given; no delivered quantity is compared here to work it out.
    ''' </summary>
    Public Property IsPartiallyDelivered() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsPartiallyDelivered
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPartiallyDelivered") Then Throw New ExpressionFoundException("IsPartiallyDelivered")
                m_IsPartiallyDelivered = Value
                DirtyFields("IsPartiallyDelivered") = "IsPartiallyDelivered"
                AssignmentParams("@param_IsPartiallyDelivered") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Points share of a split payment; setting it does not reduce CustomerPoint.
    ''' </summary>
    Public Property SplitPointsAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SplitPointsAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitPointsAmount") Then Throw New ExpressionFoundException("SplitPointsAmount")
                m_SplitPointsAmount = Value
                DirtyFields("SplitPointsAmount") = "SplitPointsAmount"
                AssignmentParams("@param_SplitPointsAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Split share stored on its own and never added to the other shares here.
    ''' </summary>
    Public Property SplitGCAmount() As Double
        Get
            If Not IsAffected Then
                Return m_SplitGCAmount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitGCAmount") Then Throw New ExpressionFoundException("SplitGCAmount")
                m_SplitGCAmount = Value
                DirtyFields("SplitGCAmount") = "SplitGCAmount"
                AssignmentParams("@param_SplitGCAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' The settlement date, settlement shift number and settlement shift date are three
    ''' independent values. None is filled from BillDate, ShiftNumber or ShiftDate.
    ''' </summary>
    Public Property SettlementDate() As Date
        Get
            If Not IsAffected Then
                Return m_SettlementDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SettlementDate") Then Throw New ExpressionFoundException("SettlementDate")
                ' A settlement date earlier than BillDate is accepted, since the two are never
                ' compared here.
                m_SettlementDate = Value
                DirtyFields("SettlementDate") = "SettlementDate"
                AssignmentParams("@param_SettlementDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer set on its own and not copied from ShiftNumber, so the two can differ freely.
    ''' </summary>
    Public Property SettlementShiftNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_SettlementShiftNumber
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SettlementShiftNumber") Then Throw New ExpressionFoundException("SettlementShiftNumber")
                m_SettlementShiftNumber = Value
                DirtyFields("SettlementShiftNumber") = "SettlementShiftNumber"
                AssignmentParams("@param_SettlementShiftNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Date set on its own; assigning Nothing stores Date.MinValue and still records the field.
    ''' </summary>
    Public Property SettlementShiftDate() As Date
        Get
            If Not IsAffected Then
                Return m_SettlementShiftDate
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SettlementShiftDate") Then Throw New ExpressionFoundException("SettlementShiftDate")
                m_SettlementShiftDate = Value
                DirtyFields("SettlementShiftDate") = "SettlementShiftDate"
                AssignmentParams("@param_SettlementShiftDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code with no lookup here, set independently of StoreCode, Locationid and
    ''' InsuranceCompanyCode.
    ''' </summary>
    Public Property CompanyCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CompanyCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CompanyCode") Then Throw New ExpressionFoundException("CompanyCode")
                m_CompanyCode = Value
                DirtyFields("CompanyCode") = "CompanyCode"
                AssignmentParams("@param_CompanyCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only a stored flag. This class computes no tax or discount, so changing it alters
    ''' neither TaxAmount nor Discountamount.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsTaxBeforeDiscount
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                m_IsTaxBeforeDiscount = Value
                DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                AssignmentParams("@param_IsTaxBeforeDiscount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer reference kept apart from Discountamount and Discountpercentage; setting it
    ''' loads neither.
    ''' </summary>
    Public Property DiscountId() As Integer
        Get
            If Not IsAffected Then
                Return m_DiscountId
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountId") Then Throw New ExpressionFoundException("DiscountId")
                m_DiscountId = Value
                DirtyFields("DiscountId") = "DiscountId"
                ' Entries build up one per property set, so after setting DiscountId and
                ' Discountamount, AssignmentParams holds both @param_DiscountId and
                ' @param_Discountamount with the last values given.
                AssignmentParams("@param_DiscountId") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' CenVat, EduCess and SheduCess are separate Doubles, and none is derived from another.
    ''' </summary>
    Public Property CenVat() As Double
        Get
            If Not IsAffected Then
                Return m_CenVat
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CenVat") Then Throw New ExpressionFoundException("CenVat")
                m_CenVat = Value
                DirtyFields("CenVat") = "CenVat"
                AssignmentParams("@param_CenVat") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double amount set on its own; it is not worked out from CenVat.
    ''' </summary>
    Public Property EduCess() As Double
        Get
            If Not IsAffected Then
                Return m_EduCess
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EduCess") Then Throw New ExpressionFoundException("EduCess")
                m_EduCess = Value
                DirtyFields("EduCess") = "EduCess"
                AssignmentParams("@param_EduCess") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Double amount set on its own; neither CenVat nor EduCess is read to work it out.
    ''' </summary>
    Public Property SheduCess() As Double
        Get
            If Not IsAffected Then
                Return m_SheduCess
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SheduCess") Then Throw New ExpressionFoundException("SheduCess")
                m_SheduCess = Value
                DirtyFields("SheduCess") = "SheduCess"
                AssignmentParams("@param_SheduCess") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Integer code set on its own; nothing here links it to CompanyCode.
    ''' </summary>
    Public Property InsuranceCompanyCode() As Integer
        Get
            If Not IsAffected Then
                Return m_InsuranceCompanyCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InsuranceCompanyCode") Then Throw New ExpressionFoundException("InsuranceCompanyCode")
                m_InsuranceCompanyCode = Value
                DirtyFields("InsuranceCompanyCode") = "InsuranceCompanyCode"
                AssignmentParams("@param_InsuranceCompanyCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Free text stored exactly as given; it is not parsed into Creditcardnumber or Cardtype.
    ''' </summary>
    Public Property SwipeInfo() As String
        Get
            If Not IsAffected Then
                Return m_SwipeInfo
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SwipeInfo") Then Throw New ExpressionFoundException("SwipeInfo")
                m_SwipeInfo = Value
                DirtyFields("SwipeInfo") = "SwipeInfo"
                AssignmentParams("@param_SwipeInfo") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property

    ''' <summary>
    ''' String stored and recorded as given; it is not derived from Customercode or any other code.
    ''' </summary>
    Public Property AlternateCode() As String
        Get
            If Not IsAffected Then
                Return m_AlternateCode
            Else : Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlternateCode") Then Throw New ExpressionFoundException("AlternateCode")
                m_AlternateCode = Value
                DirtyFields("AlternateCode") = "AlternateCode"
                AssignmentParams("@param_AlternateCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property
    ''' <summary>
    ''' The only Long member, so it holds 64-bit values, and AssignmentParams receives a boxed
    ''' Long. Its getter uses a plain Else block instead of Else with a colon, which behaves the
    ''' same.
    ''' </summary>
    Public Property PoGroupID() As Long
        Get
            If Not IsAffected Then
                ' A caller assigning this to an Integer variable narrows it; with Option Strict
                ' Off that compiles and throws OverflowException for values above 2147483647.
                Return m_PoGroupID
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Get
        Set(ByVal Value As Long)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoGroupID") Then Throw New ExpressionFoundException("PoGroupID")
                ' Values beyond the Integer range, such as 3000000000, fit here because the member
                ' is Long.
                m_PoGroupID = Value
                DirtyFields("PoGroupID") = "PoGroupID"
                AssignmentParams("@param_PoGroupID") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If

        End Set
    End Property


#End Region


    '-------------------------------------------------------------'
    '--------------------- Constructors --------------------------'
    '-------------------------------------------------------------'

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' Visual Basic requires the base constructor call to come first, so Table is still
        ' unassigned while that constructor runs. SaleInformation is set only once it returns.
        ' The transaction defaults to Nothing.
        MyBase.New(Connection, Transaction)

        ' Assign the table
        Table = "SaleInformation"

    End Sub

    ' @ {Desription} : Condition will mandatorily be similar to an SQL search criterion
    ' @ {Version # } : DShopAid Sprint 2.0
    ' @ {Date      } : 11-June-2003
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition is passed on unchanged and must read as a search criterion. IsLockRequired
        ' defaults to False, so no lock is asked for unless the caller passes True. As in the
        ' other constructor, the base constructor runs first, so Table names SaleInformation
        ' only after it has returned.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Assign the table
        Table = "SaleInformation"

    End Sub

    ' @ {Description}: This was earlier named SetValueToELEMENTs.
    ' @ Setting the properties is kept apart from saving the values to the
    ' @ database, so that validation logic attached to the properties can
    ' @ be applied here.
    '
    ' @ {Modification Desc }    : made Virtual
    ' @ {Date      }     : 07 June 2003
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Copies one row from the reader into the members. It writes the members directly
        ' rather than through the properties. So it skips the IsAffected guard and the
        ' ExpressionParams check, and it adds nothing to DirtyFields or AssignmentParams. A
        ' freshly loaded object therefore has no pending changes until a property is set. The
        ' reader must already be positioned on a row. Every column named below must be in the
        ' result, because GetOrdinal fails for a name it cannot find, so a query that leaves
        ' out even one column stops the load at that column. An override that calls this
        ' method has the same column requirement.
        Try


            ' Setting Seriestransid
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' A NULL column leaves the member as it was. On a fresh object that is the
                ' type's default: 0, False, Nothing or 1/1/0001. If the same object is loaded
                ' a second time, a NULL keeps the value from the earlier row. Assigning the
                ' Object from GetValue to an Integer compiles only with Option Strict Off, and
                ' the conversion happens at run time. A bigint value above 2147483647
                ' therefore throws OverflowException here, at run time.
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If


            ' Setting TerminalNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                ' A load after a set overwrites the member but leaves the earlier DirtyFields and
                ' AssignmentParams entries in place. Set TerminalNumber to 5, then load a row
                ' holding 9: the property reads 9 while AssignmentParams still holds 5.
                m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            End If


            ' Setting BillDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                ' A datetime column arrives as Date. A text column would instead be parsed
                ' with the current culture, so the order of day and month would depend on the
                ' machine.
                m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            End If


            ' Setting BillNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                ' Each column's name is looked up twice, once for IsDBNull and once for GetValue,
                ' both resolving to the same ordinal. If the reader was opened for sequential
                ' access, columns must be read in increasing ordinal order, so the query's column
                ' order would have to follow the order of these blocks.
                m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            End If


            ' Setting BNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                ' A non-text column is converted to its string form, so an integer 42 loads as
                ' "42". Empty text in the column loads as an empty string, not Nothing.
                m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
            End If


            ' Setting SeriesName
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                ' A fixed-width char column returns its text padded with trailing spaces, and the
                ' padding is kept, because nothing in this load trims.
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If


            ' Setting Billtime
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) Then
                ' A column that arrives as TimeSpan, as a SQL Server time column does, cannot be
                ' converted to Date and throws InvalidCastException, so this column must hold a
                ' date and time.
                m_Billtime = Reader.GetValue(Reader.GetOrdinal("Billtime"))
            End If


            ' Setting Discountamount
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                ' A decimal column is converted to Double here, so an amount such as 0.1 is
                ' held as the nearest binary value rather than exactly.
                m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
            End If


            ' Setting Discountpercentage
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                ' A real column arrives as Single and widens to Double with its binary error
                ' visible, so a stored 0.1 loads as about 0.10000000149.
                m_Discountpercentage = Reader.GetValue(Reader.GetOrdinal("Discountpercentage"))
            End If


            ' Setting Billamount
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) Then
                ' A text column would be parsed as a number using the current culture, so the same
                ' text such as "1,500" can load as different values on machines with different
                ' separators.
                m_Billamount = Reader.GetValue(Reader.GetOrdinal("Billamount"))
            End If


            ' Setting Salesmancode
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                ' A bit column would convert here with True as -1, the Visual Basic value of True
                ' as an Integer, and False as 0.
                m_Salesmancode = Reader.GetValue(Reader.GetOrdinal("Salesmancode"))
            End If


            ' Setting Username
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                ' varchar and nvarchar columns both arrive as String, so no conversion applies and
                ' the text loads exactly as stored.
                m_Username = Reader.GetValue(Reader.GetOrdinal("Username"))
            End If


            ' Setting Customercode
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
            End If


            ' Setting Customername
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
                m_Customername = Reader.GetValue(Reader.GetOrdinal("Customername"))
            End If


            ' Setting Doctorcode
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then
                m_Doctorcode = Reader.GetValue(Reader.GetOrdinal("Doctorcode"))
            End If


            ' Setting Doctorname
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) Then
                m_Doctorname = Reader.GetValue(Reader.GetOrdinal("Doctorname"))
            End If


            ' Setting Additionalinformation
            If Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) Then
                ' A long text column is returned whole by GetValue, so even a very long value is
                ' copied into the member in one step.
                m_Additionalinformation = Reader.GetValue(Reader.GetOrdinal("Additionalinformation"))
            End If


            ' Setting Creditcardnumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then
                m_Creditcardnumber = Reader.GetValue(Reader.GetOrdinal("Creditcardnumber"))
            End If


            ' Setting Creditcardinformation
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) Then
                m_Creditcardinformation = Reader.GetValue(Reader.GetOrdinal("Creditcardinformation"))
            End If


            ' Setting Transactionvalidity
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
                ' A smallint or tinyint column widens to Integer without loss; only wider or
                ' fractional column types can fail or round here.
                m_Transactionvalidity = Reader.GetValue(Reader.GetOrdinal("Transactionvalidity"))
            End If


            ' Setting Cancelleddate
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                ' A date-only column arrives as a Date at midnight, so the time part loads as
                ' 00:00:00.
                m_Cancelleddate = Reader.GetValue(Reader.GetOrdinal("Cancelleddate"))
            End If


            ' Setting Address
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then
                m_Address = Reader.GetValue(Reader.GetOrdinal("Address"))
            End If


            ' Setting Amounttendered
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) Then
                m_Amounttendered = Reader.GetValue(Reader.GetOrdinal("Amounttendered"))
            End If


            ' Setting OrderID
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) Then
                ' An int column needs only unboxing here; bigint, decimal and text columns go
                ' through a run-time conversion that can fail and stop the load.
                m_OrderID = Reader.GetValue(Reader.GetOrdinal("OrderID"))
            End If


            ' Setting Cardtype
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then
                ' A tinyint column arrives as Byte and widens to Integer, so its values 0 to 255
                ' load unchanged.
                m_Cardtype = Reader.GetValue(Reader.GetOrdinal("Cardtype"))
            End If


            ' Setting Couponvalue
            If Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) Then
                m_Couponvalue = Reader.GetValue(Reader.GetOrdinal("Couponvalue"))
            End If


            ' Setting Margin
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If


            ' Setting Usercancelled
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = Reader.GetValue(Reader.GetOrdinal("Usercancelled"))
            End If


            ' Setting Cancelledtime
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                ' Like Billtime, a column that comes back as TimeSpan cannot become a Date and
                ' throws InvalidCastException, leaving the rest of the row unread.
                m_Cancelledtime = Reader.GetValue(Reader.GetOrdinal("Cancelledtime"))
            End If


            ' Setting Namemodified
            If Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) Then
                m_Namemodified = Reader.GetValue(Reader.GetOrdinal("Namemodified"))
            End If


            ' Setting Rstpercentage
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) Then
                ' A decimal percentage such as 12.50 becomes the Double 12.5; the trailing zeros
                ' of the column's scale are not kept.
                m_Rstpercentage = Reader.GetValue(Reader.GetOrdinal("Rstpercentage"))
            End If


            ' Setting Rstamount
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) Then
                m_Rstamount = Reader.GetValue(Reader.GetOrdinal("Rstamount"))
            End If


            ' Setting Deliverytype
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) Then
                m_Deliverytype = Reader.GetValue(Reader.GetOrdinal("Deliverytype"))
            End If


            ' Setting Patientname
            If Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) Then
                m_Patientname = Reader.GetValue(Reader.GetOrdinal("Patientname"))
            End If


            ' Setting Deliveryperson
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) Then
                m_Deliveryperson = Reader.GetValue(Reader.GetOrdinal("Deliveryperson"))
            End If


            ' Setting Returnbillnumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) Then
                m_Returnbillnumber = Reader.GetValue(Reader.GetOrdinal("Returnbillnumber"))
            End If


            ' Setting Returnbilldate
            If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) Then
                m_Returnbilldate = Reader.GetValue(Reader.GetOrdinal("Returnbilldate"))
            End If


            ' Setting Chargecode1
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) Then
                ' If this is a fixed-width char column, a code stored as "C1" loads with trailing
                ' spaces and no longer equals "C1" in a plain comparison.
                m_Chargecode1 = Reader.GetValue(Reader.GetOrdinal("Chargecode1"))
            End If


            ' Setting Chargeamount1
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) Then
                ' A float column arrives as Double and is stored unchanged; decimal, money and
                ' real columns are the ones converted on the way in.
                m_Chargeamount1 = Reader.GetValue(Reader.GetOrdinal("Chargeamount1"))
            End If


            ' Setting Chargepercentage1
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) Then
                m_Chargepercentage1 = Reader.GetValue(Reader.GetOrdinal("Chargepercentage1"))
            End If


            ' Setting Chargecode2
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) Then
                m_Chargecode2 = Reader.GetValue(Reader.GetOrdinal("Chargecode2"))
            End If


            ' Setting Chargeamount2
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) Then
                m_Chargeamount2 = Reader.GetValue(Reader.GetOrdinal("Chargeamount2"))
            End If


            ' Setting Chargepercentage2
            If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) Then
                m_Chargepercentage2 = Reader.GetValue(Reader.GetOrdinal("Chargepercentage2"))
            End If


            ' Setting Servicechargepercentage
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) Then
                m_Servicechargepercentage = Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage"))
            End If


            ' Setting Servicechargeamount
            If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) Then
                m_Servicechargeamount = Reader.GetValue(Reader.GetOrdinal("Servicechargeamount"))
            End If


            ' Setting Lastsaledate
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) Then
                ' A datetime2 column with fractional seconds keeps them here, because Date holds
                ' ticks of 100 nanoseconds.
                m_Lastsaledate = Reader.GetValue(Reader.GetOrdinal("Lastsaledate"))
            End If


            ' Setting Totalitems
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                m_Totalitems = Reader.GetValue(Reader.GetOrdinal("Totalitems"))
            End If


            ' Setting Totalquantity
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = Reader.GetValue(Reader.GetOrdinal("Totalquantity"))
            End If


            ' Setting Locationid
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If


            ' Setting ROD
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
                ' Narrowing to Single happens in this conversion, so a column value of
                ' 16777217 loads as 16777216.
                m_ROD = Reader.GetValue(Reader.GetOrdinal("ROD"))
            End If


            ' Setting Splitcashamt
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) Then
                m_Splitcashamt = Reader.GetValue(Reader.GetOrdinal("Splitcashamt"))
            End If


            ' Setting Splitcardamt
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) Then
                m_Splitcardamt = Reader.GetValue(Reader.GetOrdinal("Splitcardamt"))
            End If


            ' Setting Splitcouponamt
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) Then
                m_Splitcouponamt = Reader.GetValue(Reader.GetOrdinal("Splitcouponamt"))
            End If


            ' Setting Splitcreditamt
            If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) Then
                m_Splitcreditamt = Reader.GetValue(Reader.GetOrdinal("Splitcreditamt"))
            End If


            ' Setting AdjustedReturnValue
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) Then
                m_AdjustedReturnValue = Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue"))
            End If


            ' Setting Totalsavings
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) Then
                m_Totalsavings = Reader.GetValue(Reader.GetOrdinal("Totalsavings"))
            End If


            ' Setting GrossAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                ' A money column arrives as Decimal with four decimal places and is turned into
                ' the nearest Double here.
                m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            End If


            ' Setting TaxAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If


            ' Setting DueDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then
                m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            End If


            ' Setting OrderNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
                m_OrderNumber = Reader.GetValue(Reader.GetOrdinal("OrderNumber"))
            End If


            ' Setting OrderDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
            End If


            ' Setting BankCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = Reader.GetValue(Reader.GetOrdinal("BankCode"))
            End If


            ' Setting OtherCredit
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) Then
                m_OtherCredit = Reader.GetValue(Reader.GetOrdinal("OtherCredit"))
            End If


            ' Setting OtherDebit
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) Then
                m_OtherDebit = Reader.GetValue(Reader.GetOrdinal("OtherDebit"))
            End If


            ' Setting TotalFreeQty
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = Reader.GetValue(Reader.GetOrdinal("TotalFreeQty"))
            End If


            ' Setting FirstSalesAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) Then
                m_FirstSalesAmount = Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount"))
            End If


            ' Setting FirstSalesTax
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) Then
                m_FirstSalesTax = Reader.GetValue(Reader.GetOrdinal("FirstSalesTax"))
            End If


            ' Setting SecondSalesAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) Then
                m_SecondSalesAmount = Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount"))
            End If


            ' Setting SecondSalesTax
            If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) Then
                m_SecondSalesTax = Reader.GetValue(Reader.GetOrdinal("SecondSalesTax"))
            End If


            ' Setting DivisionCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If


            ' Setting DCProcessedTag
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")) Then
                ' A bit column arrives as Boolean. A numeric column would convert with 0 as
                ' False and any other value as True.
                m_DCProcessedTag = Reader.GetValue(Reader.GetOrdinal("DCProcessedTag"))
            End If


            ' Setting ProductDiscountAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) Then
                m_ProductDiscountAmount = Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount"))
            End If


            ' Setting IsPickListGen
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) Then
                ' A text column holding "True" or "False" converts to the matching Boolean, while
                ' other text such as "Y" throws InvalidCastException.
                m_IsPickListGen = Reader.GetValue(Reader.GetOrdinal("IsPickListGen"))
            End If


            ' Setting CreditNoteAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) Then
                m_CreditNoteAmount = Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount"))
            End If


            ' Setting DebitNoteAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) Then
                m_DebitNoteAmount = Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount"))
            End If


            ' Setting StoreCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
                m_StoreCode = Reader.GetValue(Reader.GetOrdinal("StoreCode"))
            End If


            ' Setting CSTType
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then
                m_CSTType = Reader.GetValue(Reader.GetOrdinal("CSTType"))
            End If


            ' Setting PrintCount
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                ' The count is loaded as stored; loading does not increment it, so a further print
                ' has to be recorded through the property.
                m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            End If


            ' Setting DeliverySalesRep
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) Then
                m_DeliverySalesRep = Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep"))
            End If


            ' Setting IsBatchLocked
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then
                m_IsBatchLocked = Reader.GetValue(Reader.GetOrdinal("IsBatchLocked"))
            End If


            ' Setting Remarks
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If


            ' Setting CheckFreeStockInBill
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) Then
                m_CheckFreeStockInBill = Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill"))
            End If


            ' Setting CheckBatchFreeStock
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) Then
                m_CheckBatchFreeStock = Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock"))
            End If


            ' Setting AreaCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
                m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            End If


            ' Setting ExciseDutyPercentage
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) Then
                ' Integer conversion rounds halves to the even number: a column value of 12.5
                ' loads as 12 and 13.5 loads as 14.
                m_ExciseDutyPercentage = Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage"))
            End If


            ' Setting AckConfirmationdate
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) Then
                m_AckConfirmationdate = Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate"))
            End If


            ' Setting AckConfirmationUser
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) Then
                m_AckConfirmationUser = Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser"))
            End If


            ' Setting BatchReleasedDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                m_BatchReleasedDate = Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate"))
            End If


            ' Setting BatchReleasedUser
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                m_BatchReleasedUser = Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser"))
            End If


            ' Setting FAUpdatedStatus
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
                m_FAUpdatedStatus = Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus"))
            End If


            ' Setting FACancelledStatus
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
                m_FACancelledStatus = Reader.GetValue(Reader.GetOrdinal("FACancelledStatus"))
            End If


            ' Setting IssuedDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
                m_IssuedDate = Reader.GetValue(Reader.GetOrdinal("IssuedDate"))
            End If


            ' Setting IssuedUser
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) Then
                m_IssuedUser = Reader.GetValue(Reader.GetOrdinal("IssuedUser"))
            End If


            ' Setting ShiftNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
                m_ShiftNumber = Reader.GetValue(Reader.GetOrdinal("ShiftNumber"))
            End If


            ' Setting SplitChequeAmt
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) Then
                m_SplitChequeAmt = Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt"))
            End If


            ' Setting BillMode
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMode")) Then
                ' Byte conversion throws OverflowException for any value outside 0 to 255,
                ' negatives included. The columns after this one are then left unread.
                m_BillMode = Reader.GetValue(Reader.GetOrdinal("BillMode"))
            End If


            ' Setting CancelRemark
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
                m_CancelRemark = Reader.GetValue(Reader.GetOrdinal("CancelRemark"))
            End If


            ' Setting IsSplitPayment
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) Then
                ' Loaded as stored, not worked out from the split amounts read earlier in this
                ' method, so a row whose flag and amounts disagree loads that way.
                m_IsSplitPayment = Reader.GetValue(Reader.GetOrdinal("IsSplitPayment"))
            End If


            ' Setting SalesRepCustomerCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) Then
                m_SalesRepCustomerCode = Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode"))
            End If


            ' Setting ShiftDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
                m_ShiftDate = Reader.GetValue(Reader.GetOrdinal("ShiftDate"))
            End If


            ' Setting CustomerPoint
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerPoint")) Then
                m_CustomerPoint = Reader.GetValue(Reader.GetOrdinal("CustomerPoint"))
            End If


            ' Setting BillAckNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillAckNumber")) Then
                m_BillAckNumber = Reader.GetValue(Reader.GetOrdinal("BillAckNumber"))
            End If


            ' Setting TableSeries
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) Then
                m_TableSeries = Reader.GetValue(Reader.GetOrdinal("TableSeries"))
            End If


            ' Setting CustomerPhone
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerPhone")) Then
                m_CustomerPhone = Reader.GetValue(Reader.GetOrdinal("CustomerPhone"))
            End If


            ' Setting Advance
            If Not Reader.IsDBNull(Reader.GetOrdinal("Advance")) Then
                m_Advance = Reader.GetValue(Reader.GetOrdinal("Advance"))
            End If


            ' Setting NoOfGuest
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) Then
                m_NoOfGuest = Reader.GetValue(Reader.GetOrdinal("NoOfGuest"))
            End If


            ' Setting HallCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) Then
                m_HallCode = Reader.GetValue(Reader.GetOrdinal("HallCode"))
            End If


            ' Setting PayStatus
            If Not Reader.IsDBNull(Reader.GetOrdinal("PayStatus")) Then
                m_PayStatus = Reader.GetValue(Reader.GetOrdinal("PayStatus"))
            End If


            ' Setting Cashier
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cashier")) Then
                m_Cashier = Reader.GetValue(Reader.GetOrdinal("Cashier"))
            End If


            ' Setting SystemName
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If


            ' Setting SplitGVAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGVAmount")) Then
                m_SplitGVAmount = Reader.GetValue(Reader.GetOrdinal("SplitGVAmount"))
            End If


            ' Setting SplitCCNAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitCCNAmount")) Then
                m_SplitCCNAmount = Reader.GetValue(Reader.GetOrdinal("SplitCCNAmount"))
            End If


            ' Setting ProductionCentreCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
                m_ProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode"))
            End If


            ' Setting RefBillNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then
                m_RefBillNumber = Reader.GetValue(Reader.GetOrdinal("RefBillNumber"))
            End If


            ' Setting RefBillDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then
                m_RefBillDate = Reader.GetValue(Reader.GetOrdinal("RefBillDate"))
            End If


            ' Setting IsCCN
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsCCN")) Then
                m_IsCCN = Reader.GetValue(Reader.GetOrdinal("IsCCN"))
            End If


            ' Setting IsPartiallyDelivered
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPartiallyDelivered")) Then
                m_IsPartiallyDelivered = Reader.GetValue(Reader.GetOrdinal("IsPartiallyDelivered"))
            End If


            ' Setting SplitPointsAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitPointsAmount")) Then
                m_SplitPointsAmount = Reader.GetValue(Reader.GetOrdinal("SplitPointsAmount"))
            End If


            ' Setting SplitGCAmount
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGCAmount")) Then
                m_SplitGCAmount = Reader.GetValue(Reader.GetOrdinal("SplitGCAmount"))
            End If


            ' Setting SettlementDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementDate")) Then
                m_SettlementDate = Reader.GetValue(Reader.GetOrdinal("SettlementDate"))
            End If


            ' Setting SettlementShiftNumber
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftNumber")) Then
                m_SettlementShiftNumber = Reader.GetValue(Reader.GetOrdinal("SettlementShiftNumber"))
            End If


            ' Setting SettlementShiftDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftDate")) Then
                m_SettlementShiftDate = Reader.GetValue(Reader.GetOrdinal("SettlementShiftDate"))
            End If


            ' Setting CompanyCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyCode")) Then
                m_CompanyCode = Reader.GetValue(Reader.GetOrdinal("CompanyCode"))
            End If


            ' Setting IsTaxBeforeDiscount
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
                ' The flag loads as stored; TaxAmount and Discountamount, read earlier in this
                ' method, are not recomputed after it.
                m_IsTaxBeforeDiscount = Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount"))
            End If


            ' Setting DiscountId
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountId")) Then
                m_DiscountId = Reader.GetValue(Reader.GetOrdinal("DiscountId"))
            End If


            ' Setting CenVat
            If Not Reader.IsDBNull(Reader.GetOrdinal("CenVat")) Then
                m_CenVat = Reader.GetValue(Reader.GetOrdinal("CenVat"))
            End If


            ' Setting EduCess
            If Not Reader.IsDBNull(Reader.GetOrdinal("EduCess")) Then
                m_EduCess = Reader.GetValue(Reader.GetOrdinal("EduCess"))
            End If


            ' Setting SheduCess
            If Not Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) Then
                m_SheduCess = Reader.GetValue(Reader.GetOrdinal("SheduCess"))
            End If


            ' Setting InsuranceCompanyCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyCode")) Then
                m_InsuranceCompanyCode = Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyCode"))
            End If


            ' Setting SwipeInfo
            If Not Reader.IsDBNull(Reader.GetOrdinal("SwipeInfo")) Then
                ' Any String value, even one of whitespace only, loads as given; only a database
                ' NULL leaves the member untouched.
                m_SwipeInfo = Reader.GetValue(Reader.GetOrdinal("SwipeInfo"))
            End If


            ' Setting AlternateCode
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateCode")) Then
                m_AlternateCode = Reader.GetValue(Reader.GetOrdinal("AlternateCode"))
            End If

            ' Setting PoGroupID
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoGroupID")) Then
                ' Long takes a bigint without loss, and an int column widens to Long.
                m_PoGroupID = Reader.GetValue(Reader.GetOrdinal("PoGroupID"))
            End If
        Catch ex As Exception
            ' Rethrows the same exception object, with its stack trace now starting in this
            ' method. Members assigned before the failing column keep their new values and
            ' those after it keep their old ones. A failed load therefore leaves the object
            ' partly updated rather than as it was before the call.
            Throw ex
        End Try

    End Sub

End Class
