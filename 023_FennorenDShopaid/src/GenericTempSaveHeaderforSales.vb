Imports Fennoren
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Serializable lets the runtime's formatters write out the m_ fields of a derived instance, and
''' that only succeeds if every base type, GenericWrapper included, is serializable too. The class
''' is MustInherit and both constructors are Protected, so it is only ever used through a subclass.
''' Each column handled here has three parts that share one name string: a private field, a guarded
''' property, and a read in SetFieldValuesToFieldMembers. Adding or renaming a column means changing
''' all three, plus the key literals inside the property.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempSaveHeaderforSales
    Inherits GenericWrapper

#Region " Public Class Members"

#Region " Field "


                        ''' <summary>
                        ''' These fields change only through SetFieldValuesToFieldMembers or the
                        ''' property setters. A column that reads as NULL leaves its field
                        ''' unchanged, so on a fresh instance the field keeps its type default: 0
                        ''' for numbers, Nothing for String, False for Boolean and Date.MinValue for
                        ''' Date. Code reading these values cannot tell a NULL column from a stored
                        ''' zero, False or minimum date.
                        ''' </summary>
                        Private m_SeriesTransID as integer
                ''' <summary>
                ''' Terminalnumber is an Integer, so it holds whole numbers from -2147483648 to
                ''' 2147483647. Nothing in this class narrows that range or checks the value against
                ''' any other field.
                ''' </summary>
                Private m_Terminalnumber as integer
                ''' <summary>
                ''' Billdate and Billtime are separate Date fields, and each holds a full Date.
                ''' Billdate keeps whatever time part the column returned, and Billtime keeps
                ''' whatever date part it returned.
                ''' </summary>
                Private m_Billdate as date
                ''' <summary>
                ''' Billnumber is an Integer and BNumber below is a String. They are separate
                ''' columns, so setting one never changes the other, and a value that contains
                ''' letters, such as "A12", can only go into BNumber.
                ''' </summary>
                Private m_Billnumber as integer
                Private m_BNumber as string
                ''' <summary>
                ''' SeriesName is a String and SeriesTransID is an Integer. This class stores them
                ''' as separate columns and never looks one up from the other.
                ''' </summary>
                Private m_SeriesName as string
                ''' <summary>
                ''' Setting both Billdate and Billtime from the same moment takes two assignments.
                ''' Writing one property copies nothing into the other, and each gets its own
                ''' DirtyFields entry.
                ''' </summary>
                Private m_Billtime as date
                ''' <summary>
                ''' Amounts and percentages are stored side by side with no link between them.
                ''' Setting Discountamount does not recompute Discountpercentage, and setting
                ''' Discountpercentage does not recompute Discountamount. Both are Double, so they
                ''' carry binary rounding: 0.1 + 0.2 gives 0.30000000000000004, not 0.3.
                ''' </summary>
                Private m_Discountamount as double
                Private m_Discountpercentage as double
                ''' <summary>
                ''' Billamount may be negative, zero or any other Double. Neither the field nor its
                ''' setter limits the sign or the number of decimal places.
                ''' </summary>
                Private m_Billamount as double
                ''' <summary>
                ''' Salesmancode and Doctorcode are Integers, but Customercode is a String. A code
                ''' written as 007 therefore reads back as 7 from Salesmancode, while "007" stays
                ''' "007" in Customercode. Comparing codes across these fields needs an explicit
                ''' conversion, which this class never does.
                ''' </summary>
                Private m_Salesmancode as integer
                Private m_Username as string
                Private m_Customercode as string
                Private m_Customername as string
                Private m_Doctorcode as integer
                Private m_Doctorname as string
                Private m_Additionalinformation as string
                ''' <summary>
                ''' Creditcardnumber is a String, so its digits are kept as text and leading zeros
                ''' survive. The class applies no formatting to it and handles it like any other
                ''' text column.
                ''' </summary>
                Private m_Creditcardnumber as string
                Private m_Creditcardinformation as string
                ''' <summary>
                ''' Transactionvalidity is an Integer, not a Boolean, so values other than 0 and 1
                ''' are stored unchanged. No value has a special meaning inside this class.
                ''' </summary>
                Private m_Transactionvalidity as integer
                ''' <summary>
                ''' Cancelleddate, Usercancelled and Cancelledtime are independent fields. Nothing
                ''' here requires them to be set together or left empty together.
                ''' </summary>
                Private m_Cancelleddate as date
                Private m_Address as string
                ''' <summary>
                ''' Amounttendered is never compared with Billamount. Tendering 500 on a bill of
                ''' 437.5 leaves both values as set, and this class neither computes nor stores the
                ''' difference of 62.5.
                ''' </summary>
                Private m_Amounttendered as double
                ''' <summary>
                ''' OrderID is an Integer, OrderNumber a String and OrderDate a Date. They are three
                ''' separate columns, and none is derived from the others here.
                ''' </summary>
                Private m_OrderID as integer
                ''' <summary>
                ''' Cardtype is a plain Integer. This class attaches no list of allowed values to
                ''' it.
                ''' </summary>
                Private m_Cardtype as integer
                Private m_Couponvalue as double
                Private m_Margin as double
                Private m_Usercancelled as string
                Private m_Cancelledtime as date
                ''' <summary>
                ''' Namemodified is an Integer rather than a Boolean, so any whole number can be
                ''' stored, not only 0 or 1.
                ''' </summary>
                Private m_Namemodified as integer
                ''' <summary>
                ''' Rstpercentage and Rstamount are kept independently. Neither is derived from the
                ''' other or from Billamount in this class.
                ''' </summary>
                Private m_Rstpercentage as double
                Private m_Rstamount as double
                Private m_Deliverytype as integer
                Private m_Patientname as string
                Private m_Deliveryperson as string
                ''' <summary>
                ''' Returnbillnumber is a String while Billnumber is an Integer. Comparing the two
                ''' needs a conversion, for example Billnumber.ToString(), and this class never
                ''' performs one.
                ''' </summary>
                Private m_Returnbillnumber as string
                ''' <summary>
                ''' Returnbilldate has no link to Returnbillnumber, so either can be set without the
                ''' other.
                ''' </summary>
                Private m_Returnbilldate as date
                ''' <summary>
                ''' Each charge has its own code, amount and percentage field. This class never
                ''' computes one of them from another.
                ''' </summary>
                Private m_Chargecode1 as string
                Private m_Chargeamount1 as double
                Private m_Chargepercentage1 as double
                Private m_Chargecode2 as string
                Private m_Chargeamount2 as double
                Private m_Chargepercentage2 as double
                ''' <summary>
                ''' Servicechargepercentage and Servicechargeamount are stored independently. The
                ''' class does not check them against each other.
                ''' </summary>
                Private m_Servicechargepercentage as double
                Private m_Servicechargeamount as double
                ''' <summary>
                ''' Lastsaledate is stored as given. Nothing here compares it with Billdate or with
                ''' any other date field.
                ''' </summary>
                Private m_Lastsaledate as date
                ''' <summary>
                ''' Totalitems is Integer, while Totalquantity and TotalFreeQty are Double.
                ''' Quantities may therefore be fractional, but the item count may not.
                ''' </summary>
                Private m_Totalitems as integer
                Private m_Totalquantity as Double
                ''' <summary>
                ''' Locationid is a plain Integer and is not checked against any other field.
                ''' </summary>
                Private m_Locationid as integer
                ''' <summary>
                ''' ROD is the only Single field, and a Single keeps about 7 significant digits. A
                ''' value of 16777217 stored here becomes 16777216, and 0.1 is held as about
                ''' 0.100000001.
                ''' </summary>
                Private m_ROD as Single
                ''' <summary>
                ''' The Split amounts are separate Doubles. Nothing in this class checks that they
                ''' add up to Billamount or to Amounttendered.
                ''' </summary>
                Private m_Splitcashamt as double
                Private m_Splitcardamt as double
                Private m_Splitcouponamt as double
                Private m_Splitcreditamt as double
                ''' <summary>
                ''' Totalsavings is stored as given. It is not derived from Discountamount,
                ''' ProductDiscountAmount or any other amount in this class.
                ''' </summary>
                Private m_Totalsavings as double
                ''' <summary>
                ''' GrossAmount, TaxAmount and Billamount are stored as given. This class does not
                ''' compute or check any of them from the others.
                ''' </summary>
                Private m_GrossAmount as double
                Private m_TaxAmount as double
                ''' <summary>
                ''' AdjustedReturnValue is a Double like the other amounts. It is not computed from
                ''' Returnbillnumber, Returnbilldate or any amount here.
                ''' </summary>
                Private m_AdjustedReturnValue as double
                ''' <summary>
                ''' DueDate is not checked against Billdate, so a due date earlier than the bill
                ''' date is stored as readily as a later one.
                ''' </summary>
                Private m_DueDate as date
                Private m_OrderNumber as string
                Private m_OrderDate as date
                Private m_BankCode as integer
                ''' <summary>
                ''' OtherCredit and OtherDebit are separate Doubles. The class never nets one
                ''' against the other, so a credit of 50 and a debit of 50 are both kept rather than
                ''' cancelling to zero.
                ''' </summary>
                Private m_OtherCredit as double
                Private m_OtherDebit as double
                Private m_TotalFreeQty as Double
                ''' <summary>
                ''' The first and second sales amount and tax fields are stored independently. They
                ''' are not checked against GrossAmount or TaxAmount here.
                ''' </summary>
                Private m_FirstSalesAmount as double
                Private m_FirstSalesTax as double
                Private m_SecondSalesAmount as double
                Private m_SecondSalesTax as double
                Private m_DivisionCode  as string
                ''' <summary>
                ''' SaveTag and ModificationCount are plain stored values. Nothing in this class
                ''' sets or increments them on its own.
                ''' </summary>
                Private m_SaveTag  as integer
                ''' <summary>
                ''' ModificationCount is an Integer. If a caller adds 1 when it holds 2147483647,
                ''' Visual Basic's default checked integer arithmetic throws OverflowException
                ''' before any setter is reached.
                ''' </summary>
                Private m_ModificationCount as integer
                ''' <summary>
                ''' ProductDiscountAmount is separate from Discountamount. Neither is added to the
                ''' other or to Totalsavings in this class.
                ''' </summary>
                Private m_ProductDiscountAmount as double
                ''' <summary>
                ''' CreditNoteAmount and DebitNoteAmount are independent Doubles, like OtherCredit
                ''' and OtherDebit, and nothing here nets them.
                ''' </summary>
                Private m_CreditNoteAmount as double
                Private m_DebitNoteAmount as double
                ''' <summary>
                ''' CSTType is a plain Integer with no list of allowed values in this class.
                ''' </summary>
                Private m_CSTType as integer
                ''' <summary>
                ''' The Boolean fields take whatever the column returns. When a column holds a
                ''' number rather than a bit, the Visual Basic conversion turns any non-zero value
                ''' into True and zero into False.
                ''' </summary>
                Private m_IsBatchLocked as boolean
                ''' <summary>
                ''' Remarks is free text. The class sets no length limit and does no trimming.
                ''' </summary>
                Private m_Remarks as string
                ''' <summary>
                ''' CheckFreeStockInBill and CheckBatchFreeStock are independent Booleans. Setting
                ''' one changes neither the other nor IsBatchLocked.
                ''' </summary>
                Private m_CheckFreeStockInBill as boolean
                Private m_CheckBatchFreeStock as boolean
                Private m_AreaCode as integer
                ''' <summary>
                ''' ExciseDutyPercentage is Integer, while every other percentage in this class is
                ''' Double. It cannot hold a fractional percentage.
                ''' </summary>
                Private m_ExciseDutyPercentage as integer
                ''' <summary>
                ''' AckConfirmationdate with AckConfirmationUser, BatchReleasedDate with
                ''' BatchReleasedUser, and IssuedDate with IssuedUser each pair a Date with a
                ''' String. Like the cancelled fields, the two halves of each pair are independent:
                ''' a date can be set with no user, a user with no date, and each half has its own
                ''' DirtyFields entry.
                ''' </summary>
                Private m_AckConfirmationdate as date
                Private m_AckConfirmationUser as string
                Private m_BatchReleasedDate as date
                Private m_BatchReleasedUser as string
                ''' <summary>
                ''' FAUpdatedStatus and FACancelledStatus are separate Booleans, so both can be True
                ''' at once. No rule in this class keeps them exclusive.
                ''' </summary>
                Private m_FAUpdatedStatus as boolean
                Private m_FACancelledStatus as boolean
                Private m_IssuedDate as date
                Private m_IssuedUser as string
                ''' <summary>
                ''' TableSeries is a String, independent of SeriesName and SeriesTransID.
                ''' </summary>
                Private m_TableSeries as string
                ''' <summary>
                ''' CustomerPhone is text, so a leading plus sign or zero is kept exactly as
                ''' written.
                ''' </summary>
                Private m_CustomerPhone as string
                ''' <summary>
                ''' Advance is a Double that is neither subtracted from Billamount nor added to
                ''' Amounttendered here.
                ''' </summary>
                Private m_Advance as double
                ''' <summary>
                ''' NoOfGuest is an Integer with no lower bound in this class, so 0 and negative
                ''' counts are accepted.
                ''' </summary>
                Private m_NoOfGuest as integer
                Private m_HallCode as integer
                ''' <summary>
                ''' PayStatus is a plain Integer. This class attaches no meaning to any particular
                ''' value.
                ''' </summary>
                Private m_PayStatus as integer
                ''' <summary>
                ''' Cashier and SystemName are free text, kept apart from Username and
                ''' Usercancelled. Any of them may hold the same text as another.
                ''' </summary>
                Private m_Cashier as string
                Private m_SystemName as string
                ''' <summary>
                ''' SplitGVAmount, SplitCCNAmount, SplitPointsAmount and SplitGCAmount are further
                ''' Doubles declared apart from the first Split group. They are not summed with that
                ''' group, and nothing compares their combined total with Billamount.
                ''' </summary>
                Private m_SplitGVAmount as double
                Private m_SplitCCNAmount as double
                Private m_ProductionCentreCode as integer
                ''' <summary>
                ''' IsCCN is a Boolean and is independent of SplitCCNAmount. Either can be set
                ''' without the other.
                ''' </summary>
                Private m_IsCCN as boolean
                Private m_SplitPointsAmount as double
                Private m_SplitGCAmount as double
                ''' <summary>
                ''' CompanyCode and InsuranceCompanyCode are separate Integers. Neither is looked up
                ''' or checked here.
                ''' </summary>
                Private m_CompanyCode as integer
                Private m_InsuranceCompanyCode as integer


#End Region

#Region " Field Properties "

        ''' <summary>
        ''' Every property in this region has this shape. Both Get and Set check IsAffected first. A
        ''' write then checks ExpressionParams, stores the field, and records the column in
        ''' DirtyFields and AssignmentParams. Only the column name and the type change from one
        ''' property to the next, so the name must be spelled the same in the property, both key
        ''' literals, the exception argument and the reader call in SetFieldValuesToFieldMembers.
        ''' </summary>
        Public Property SeriesTransID() as integer
            Get
                ' The field is returned only while IsAffected is False. Otherwise control falls
                ' through to the throw, so no value is handed out in that state.
                If Not IsAffected Then
                    Return m_SeriesTransID
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    ' Once ExpressionParams holds an entry for this column, a plain value can no
                    ' longer be set for it. The attempt throws ExpressionFoundException, which
                    ' carries the column name.
                    If ExpressionParams.ContainsKey("@param_" + "SeriesTransID") Then
                        Throw New ExpressionFoundException("SeriesTransID")
                    End If
                    ' Nothing is stored until the expression check has passed. A refused write
                    ' therefore leaves the field, DirtyFields and AssignmentParams exactly as they
                    ' were.
                    m_SeriesTransID = Value
                    ' DirtyFields is keyed by the bare column name, and AssignmentParams by the
                    ' same name with the "@param_" prefix. Both must match the name read in
                    ' SetFieldValuesToFieldMembers. The setter does not compare against the old
                    ' value, so writing an unchanged value still marks the column dirty.
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    ' AssignmentParams receives the same Value that was just stored in the field,
                    ' so after a successful write the field and this entry agree.
                    AssignmentParams.Item("@param_" + "SeriesTransID") = Value

                ELSE
                    ' A write is refused in the same IsAffected state that makes reads throw.
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Terminalnumber follows the same guarded pattern. Its parameter is Integer, so a caller
        ''' relying on implicit conversion that passes 3000000000 gets an OverflowException while
        ''' the argument is converted, before the setter body or the IsAffected check runs.
        ''' </summary>
        Public Property Terminalnumber() as integer
            Get
                ' IsAffected is read again on every access and never cached. A value that was
                ' readable a moment ago throws on the next read as soon as IsAffected becomes
                ' True.
                If Not IsAffected Then
                    Return m_Terminalnumber
                End If
                ' This exception is created with no arguments, so unlike ExpressionFoundException
                ' it carries no column name. A caller that catches it cannot tell from the
                ' exception which property was touched.
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    ' The key is built by concatenation: "@param_" + "Terminalnumber" gives
                    ' "@param_Terminalnumber". The AssignmentParams line below uses the same
                    ' literal pieces, so the check and the write target the same key.
                    If ExpressionParams.ContainsKey("@param_" + "Terminalnumber") Then
                        ' The argument is the same text as the suffix of the key just tested, so
                        ' the name handed to the exception matches the dictionary entry that
                        ' caused it.
                        Throw New ExpressionFoundException("Terminalnumber")
                    End If
                    m_Terminalnumber = Value
                    ' In DirtyFields both the key and the value are the bare column name, so the
                    ' stored value just repeats its key.
                    DirtyFields.Item("Terminalnumber") = "Terminalnumber"
                    ' The new value goes under the same prefixed key that ExpressionParams was
                    ' searched for above. Because that key is fixed for this column, a second
                    ' write lands on the same key as the first.
                    AssignmentParams.Item("@param_" + "Terminalnumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Billdate returns the whole stored Date, time of day included. Two bill dates on the same
        ''' day compare as different unless the caller takes .Date of each first.
        ''' </summary>
        Public Property Billdate() as date
            Get
                If Not IsAffected Then
                    Return m_Billdate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Billdate") Then
                        Throw New ExpressionFoundException("Billdate")
                    End If
                    ' Date is a value type, so this setter never receives Nothing. A caller
                    ' passing Nothing delivers Date.MinValue, which is then stored and marked
                    ' dirty like any other date.
                    m_Billdate = Value
                    DirtyFields.Item("Billdate") = "Billdate"
                    AssignmentParams.Item("@param_" + "Billdate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Billnumber has no uniqueness check. This class keeps no record of other instances, so
        ''' two instances can hold the same number.
        ''' </summary>
        Public Property Billnumber() as integer
            Get
                If Not IsAffected Then
                    Return m_Billnumber
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Billnumber") Then
                        Throw New ExpressionFoundException("Billnumber")
                    End If
                    m_Billnumber = Value
                    DirtyFields.Item("Billnumber") = "Billnumber"
                    AssignmentParams.Item("@param_" + "Billnumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property BNumber() as string
            Get
                If Not IsAffected Then
                    ' The getter returns the stored String object itself. .NET strings cannot be
                    ' changed in place, so a caller holding it cannot alter the field except
                    ' through the setter.
                    Return m_BNumber
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "BNumber") Then
                        Throw New ExpressionFoundException("BNumber")
                    End If
                    ' Strings are stored exactly as given. Nothing, an empty string or text with
                    ' extra spaces passes into the field and into AssignmentParams without any
                    ' check or trimming.
                    m_BNumber = Value
                    DirtyFields.Item("BNumber") = "BNumber"
                    AssignmentParams.Item("@param_" + "BNumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SeriesName() as string
            Get
                If Not IsAffected Then
                    Return m_SeriesName
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SeriesName") Then
                        Throw New ExpressionFoundException("SeriesName")
                    End If
                    m_SeriesName = Value
                    DirtyFields.Item("SeriesName") = "SeriesName"
                    AssignmentParams.Item("@param_" + "SeriesName") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The Billtime setter keeps the full Date it receives. A value that carries a date part
        ''' stores that date part as well, because nothing here strips it down to a time of day.
        ''' </summary>
        Public Property Billtime() as date
            Get
                If Not IsAffected Then
                    Return m_Billtime
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Billtime") Then
                        Throw New ExpressionFoundException("Billtime")
                    End If
                    m_Billtime = Value
                    DirtyFields.Item("Billtime") = "Billtime"
                    AssignmentParams.Item("@param_" + "Billtime") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Discountamount accepts any Double, including negative values, Double.NaN and the
        ''' infinities. The setter compares the value against nothing before storing it.
        ''' </summary>
        Public Property Discountamount() as double
            Get
                If Not IsAffected Then
                    ' A stored NaN comes back as NaN, and NaN = NaN is False in Visual Basic. An
                    ' equality test against this property therefore never detects it; use
                    ' Double.IsNaN instead.
                    Return m_Discountamount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Discountamount") Then
                        Throw New ExpressionFoundException("Discountamount")
                    End If
                    m_Discountamount = Value
                    DirtyFields.Item("Discountamount") = "Discountamount"
                    AssignmentParams.Item("@param_" + "Discountamount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' No range check is made, so a Discountpercentage of 150 or -5 is stored exactly as given.
        ''' </summary>
        Public Property Discountpercentage() as double
            Get
                If Not IsAffected Then
                    Return m_Discountpercentage
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Discountpercentage") Then
                        Throw New ExpressionFoundException("Discountpercentage")
                    End If
                    m_Discountpercentage = Value
                    DirtyFields.Item("Discountpercentage") = "Discountpercentage"
                    AssignmentParams.Item("@param_" + "Discountpercentage") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The Billamount setter does no rounding. Setting 10.005 stores the Double nearest to
        ''' 10.005, so any rounding to two places has to happen before the call.
        ''' </summary>
        Public Property Billamount() as double
            Get
                If Not IsAffected Then
                    Return m_Billamount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Billamount") Then
                        Throw New ExpressionFoundException("Billamount")
                    End If
                    m_Billamount = Value
                    DirtyFields.Item("Billamount") = "Billamount"
                    AssignmentParams.Item("@param_" + "Billamount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Salesmancode() as integer
            Get
                If Not IsAffected Then
                    Return m_Salesmancode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Salesmancode") Then
                        Throw New ExpressionFoundException("Salesmancode")
                    End If
                    m_Salesmancode = Value
                    DirtyFields.Item("Salesmancode") = "Salesmancode"
                    AssignmentParams.Item("@param_" + "Salesmancode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Username() as string
            Get
                If Not IsAffected Then
                    Return m_Username
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Username") Then
                        Throw New ExpressionFoundException("Username")
                    End If
                    m_Username = Value
                    DirtyFields.Item("Username") = "Username"
                    AssignmentParams.Item("@param_" + "Username") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Customercode is text, so "007" and "7" are different values. The setter neither trims
        ''' nor normalises them, and "7 " with a trailing space is a third distinct value.
        ''' </summary>
        Public Property Customercode() as string
            Get
                If Not IsAffected Then
                    Return m_Customercode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Customercode") Then
                        Throw New ExpressionFoundException("Customercode")
                    End If
                    m_Customercode = Value
                    DirtyFields.Item("Customercode") = "Customercode"
                    AssignmentParams.Item("@param_" + "Customercode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Customername() as string
            Get
                If Not IsAffected Then
                    Return m_Customername
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Customername") Then
                        Throw New ExpressionFoundException("Customername")
                    End If
                    m_Customername = Value
                    DirtyFields.Item("Customername") = "Customername"
                    AssignmentParams.Item("@param_" + "Customername") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Setting Doctorcode does not update Doctorname. Each has its own DirtyFields entry, so
        ''' writing only the code leaves the name column out of DirtyFields.
        ''' </summary>
        Public Property Doctorcode() as integer
            Get
                If Not IsAffected Then
                    Return m_Doctorcode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Doctorcode") Then
                        Throw New ExpressionFoundException("Doctorcode")
                    End If
                    m_Doctorcode = Value
                    DirtyFields.Item("Doctorcode") = "Doctorcode"
                    AssignmentParams.Item("@param_" + "Doctorcode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Doctorname() as string
            Get
                If Not IsAffected Then
                    Return m_Doctorname
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Doctorname") Then
                        Throw New ExpressionFoundException("Doctorname")
                    End If
                    m_Doctorname = Value
                    DirtyFields.Item("Doctorname") = "Doctorname"
                    AssignmentParams.Item("@param_" + "Doctorname") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Additionalinformation() as string
            Get
                If Not IsAffected Then
                    Return m_Additionalinformation
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Additionalinformation") Then
                        Throw New ExpressionFoundException("Additionalinformation")
                    End If
                    m_Additionalinformation = Value
                    DirtyFields.Item("Additionalinformation") = "Additionalinformation"
                    AssignmentParams.Item("@param_" + "Additionalinformation") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Creditcardnumber() as string
            Get
                If Not IsAffected Then
                    Return m_Creditcardnumber
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Creditcardnumber") Then
                        Throw New ExpressionFoundException("Creditcardnumber")
                    End If
                    m_Creditcardnumber = Value
                    DirtyFields.Item("Creditcardnumber") = "Creditcardnumber"
                    AssignmentParams.Item("@param_" + "Creditcardnumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Creditcardinformation() as string
            Get
                If Not IsAffected Then
                    Return m_Creditcardinformation
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Creditcardinformation") Then
                        Throw New ExpressionFoundException("Creditcardinformation")
                    End If
                    m_Creditcardinformation = Value
                    DirtyFields.Item("Creditcardinformation") = "Creditcardinformation"
                    AssignmentParams.Item("@param_" + "Creditcardinformation") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Transactionvalidity() as integer
            Get
                If Not IsAffected Then
                    Return m_Transactionvalidity
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Transactionvalidity") Then
                        Throw New ExpressionFoundException("Transactionvalidity")
                    End If
                    m_Transactionvalidity = Value
                    DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams.Item("@param_" + "Transactionvalidity") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Writing Cancelleddate alone marks only that column. Usercancelled and Cancelledtime stay
        ''' out of DirtyFields until their own setters run.
        ''' </summary>
        Public Property Cancelleddate() as date
            Get
                If Not IsAffected Then
                    Return m_Cancelleddate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Cancelleddate") Then
                        Throw New ExpressionFoundException("Cancelleddate")
                    End If
                    m_Cancelleddate = Value
                    DirtyFields.Item("Cancelleddate") = "Cancelleddate"
                    AssignmentParams.Item("@param_" + "Cancelleddate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Address() as string
            Get
                If Not IsAffected Then
                    Return m_Address
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Address") Then
                        Throw New ExpressionFoundException("Address")
                    End If
                    m_Address = Value
                    DirtyFields.Item("Address") = "Address"
                    AssignmentParams.Item("@param_" + "Address") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The setter never looks at Billamount, so a tender smaller than the bill is accepted and
        ''' stored.
        ''' </summary>
        Public Property Amounttendered() as double
            Get
                If Not IsAffected Then
                    Return m_Amounttendered
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Amounttendered") Then
                        Throw New ExpressionFoundException("Amounttendered")
                    End If
                    m_Amounttendered = Value
                    DirtyFields.Item("Amounttendered") = "Amounttendered"
                    AssignmentParams.Item("@param_" + "Amounttendered") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property OrderID() as integer
            Get
                If Not IsAffected Then
                    Return m_OrderID
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "OrderID") Then
                        Throw New ExpressionFoundException("OrderID")
                    End If
                    m_OrderID = Value
                    DirtyFields.Item("OrderID") = "OrderID"
                    AssignmentParams.Item("@param_" + "OrderID") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Cardtype() as integer
            Get
                If Not IsAffected Then
                    Return m_Cardtype
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Cardtype") Then
                        Throw New ExpressionFoundException("Cardtype")
                    End If
                    m_Cardtype = Value
                    DirtyFields.Item("Cardtype") = "Cardtype"
                    AssignmentParams.Item("@param_" + "Cardtype") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Couponvalue is independent of Splitcouponamt. Setting one leaves the other, and its
        ''' DirtyFields entry, untouched.
        ''' </summary>
        Public Property Couponvalue() as double
            Get
                If Not IsAffected Then
                    Return m_Couponvalue
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Couponvalue") Then
                        Throw New ExpressionFoundException("Couponvalue")
                    End If
                    m_Couponvalue = Value
                    DirtyFields.Item("Couponvalue") = "Couponvalue"
                    AssignmentParams.Item("@param_" + "Couponvalue") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Margin is stored as given and may be negative. This class never derives it from the
        ''' amounts it holds.
        ''' </summary>
        Public Property Margin() as double
            Get
                If Not IsAffected Then
                    Return m_Margin
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Margin") Then
                        Throw New ExpressionFoundException("Margin")
                    End If
                    m_Margin = Value
                    DirtyFields.Item("Margin") = "Margin"
                    AssignmentParams.Item("@param_" + "Margin") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Usercancelled() as string
            Get
                If Not IsAffected Then
                    Return m_Usercancelled
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Usercancelled") Then
                        Throw New ExpressionFoundException("Usercancelled")
                    End If
                    m_Usercancelled = Value
                    DirtyFields.Item("Usercancelled") = "Usercancelled"
                    AssignmentParams.Item("@param_" + "Usercancelled") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Cancelledtime() as date
            Get
                If Not IsAffected Then
                    Return m_Cancelledtime
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Cancelledtime") Then
                        Throw New ExpressionFoundException("Cancelledtime")
                    End If
                    m_Cancelledtime = Value
                    DirtyFields.Item("Cancelledtime") = "Cancelledtime"
                    AssignmentParams.Item("@param_" + "Cancelledtime") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Namemodified() as integer
            Get
                If Not IsAffected Then
                    Return m_Namemodified
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Namemodified") Then
                        Throw New ExpressionFoundException("Namemodified")
                    End If
                    m_Namemodified = Value
                    DirtyFields.Item("Namemodified") = "Namemodified"
                    AssignmentParams.Item("@param_" + "Namemodified") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' As with the discount pair, setting Rstpercentage to 5 on a Billamount of 200 does not
        ''' set Rstamount to 10. The caller has to write Rstamount itself if the two must agree.
        ''' </summary>
        Public Property Rstpercentage() as double
            Get
                If Not IsAffected Then
                    Return m_Rstpercentage
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Rstpercentage") Then
                        Throw New ExpressionFoundException("Rstpercentage")
                    End If
                    m_Rstpercentage = Value
                    DirtyFields.Item("Rstpercentage") = "Rstpercentage"
                    AssignmentParams.Item("@param_" + "Rstpercentage") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Rstamount() as double
            Get
                If Not IsAffected Then
                    Return m_Rstamount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Rstamount") Then
                        Throw New ExpressionFoundException("Rstamount")
                    End If
                    m_Rstamount = Value
                    DirtyFields.Item("Rstamount") = "Rstamount"
                    AssignmentParams.Item("@param_" + "Rstamount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Deliverytype() as integer
            Get
                If Not IsAffected Then
                    Return m_Deliverytype
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Deliverytype") Then
                        Throw New ExpressionFoundException("Deliverytype")
                    End If
                    m_Deliverytype = Value
                    DirtyFields.Item("Deliverytype") = "Deliverytype"
                    AssignmentParams.Item("@param_" + "Deliverytype") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Patientname() as string
            Get
                If Not IsAffected Then
                    Return m_Patientname
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Patientname") Then
                        Throw New ExpressionFoundException("Patientname")
                    End If
                    m_Patientname = Value
                    DirtyFields.Item("Patientname") = "Patientname"
                    AssignmentParams.Item("@param_" + "Patientname") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Deliveryperson() as string
            Get
                If Not IsAffected Then
                    Return m_Deliveryperson
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Deliveryperson") Then
                        Throw New ExpressionFoundException("Deliveryperson")
                    End If
                    m_Deliveryperson = Value
                    DirtyFields.Item("Deliveryperson") = "Deliveryperson"
                    AssignmentParams.Item("@param_" + "Deliveryperson") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Returnbillnumber() as string
            Get
                If Not IsAffected Then
                    Return m_Returnbillnumber
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Returnbillnumber") Then
                        Throw New ExpressionFoundException("Returnbillnumber")
                    End If
                    m_Returnbillnumber = Value
                    DirtyFields.Item("Returnbillnumber") = "Returnbillnumber"
                    AssignmentParams.Item("@param_" + "Returnbillnumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Returnbilldate() as date
            Get
                If Not IsAffected Then
                    Return m_Returnbilldate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Returnbilldate") Then
                        Throw New ExpressionFoundException("Returnbilldate")
                    End If
                    m_Returnbilldate = Value
                    DirtyFields.Item("Returnbilldate") = "Returnbilldate"
                    AssignmentParams.Item("@param_" + "Returnbilldate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Chargecode1 can be set without Chargeamount1 or Chargepercentage1, and the reverse is
        ''' also true. Setting the code to Nothing does not clear the amount.
        ''' </summary>
        Public Property Chargecode1() as string
            Get
                If Not IsAffected Then
                    Return m_Chargecode1
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargecode1") Then
                        Throw New ExpressionFoundException("Chargecode1")
                    End If
                    m_Chargecode1 = Value
                    DirtyFields.Item("Chargecode1") = "Chargecode1"
                    AssignmentParams.Item("@param_" + "Chargecode1") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Chargeamount1 has no link to Chargepercentage1. For example, 10 percent of a Billamount
        ''' of 300 is 30, but setting Chargepercentage1 to 10 leaves Chargeamount1 holding whatever
        ''' it held before.
        ''' </summary>
        Public Property Chargeamount1() as double
            Get
                If Not IsAffected Then
                    Return m_Chargeamount1
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargeamount1") Then
                        Throw New ExpressionFoundException("Chargeamount1")
                    End If
                    m_Chargeamount1 = Value
                    DirtyFields.Item("Chargeamount1") = "Chargeamount1"
                    AssignmentParams.Item("@param_" + "Chargeamount1") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Chargepercentage1() as double
            Get
                If Not IsAffected Then
                    Return m_Chargepercentage1
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargepercentage1") Then
                        Throw New ExpressionFoundException("Chargepercentage1")
                    End If
                    m_Chargepercentage1 = Value
                    DirtyFields.Item("Chargepercentage1") = "Chargepercentage1"
                    AssignmentParams.Item("@param_" + "Chargepercentage1") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The second charge slot mirrors the first. The two slots are never compared, so both may
        ''' carry the same code.
        ''' </summary>
        Public Property Chargecode2() as string
            Get
                If Not IsAffected Then
                    Return m_Chargecode2
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargecode2") Then
                        Throw New ExpressionFoundException("Chargecode2")
                    End If
                    m_Chargecode2 = Value
                    DirtyFields.Item("Chargecode2") = "Chargecode2"
                    AssignmentParams.Item("@param_" + "Chargecode2") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Chargeamount2() as double
            Get
                If Not IsAffected Then
                    Return m_Chargeamount2
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargeamount2") Then
                        Throw New ExpressionFoundException("Chargeamount2")
                    End If
                    m_Chargeamount2 = Value
                    DirtyFields.Item("Chargeamount2") = "Chargeamount2"
                    AssignmentParams.Item("@param_" + "Chargeamount2") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Chargepercentage2() as double
            Get
                If Not IsAffected Then
                    Return m_Chargepercentage2
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Chargepercentage2") Then
                        Throw New ExpressionFoundException("Chargepercentage2")
                    End If
                    m_Chargepercentage2 = Value
                    DirtyFields.Item("Chargepercentage2") = "Chargepercentage2"
                    AssignmentParams.Item("@param_" + "Chargepercentage2") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' A Servicechargepercentage of 10 and a Servicechargeamount of 50 can sit together on a
        ''' Billamount of 100. Neither value is checked against the other or against the bill.
        ''' </summary>
        Public Property Servicechargepercentage() as double
            Get
                If Not IsAffected Then
                    Return m_Servicechargepercentage
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Servicechargepercentage") Then
                        Throw New ExpressionFoundException("Servicechargepercentage")
                    End If
                    m_Servicechargepercentage = Value
                    DirtyFields.Item("Servicechargepercentage") = "Servicechargepercentage"
                    AssignmentParams.Item("@param_" + "Servicechargepercentage") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Servicechargeamount() as double
            Get
                If Not IsAffected Then
                    Return m_Servicechargeamount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Servicechargeamount") Then
                        Throw New ExpressionFoundException("Servicechargeamount")
                    End If
                    m_Servicechargeamount = Value
                    DirtyFields.Item("Servicechargeamount") = "Servicechargeamount"
                    AssignmentParams.Item("@param_" + "Servicechargeamount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Lastsaledate() as date
            Get
                If Not IsAffected Then
                    Return m_Lastsaledate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Lastsaledate") Then
                        Throw New ExpressionFoundException("Lastsaledate")
                    End If
                    m_Lastsaledate = Value
                    DirtyFields.Item("Lastsaledate") = "Lastsaledate"
                    AssignmentParams.Item("@param_" + "Lastsaledate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Totalitems is Integer, so a caller relying on implicit conversion that passes 2.5 stores
        ''' 2, because the conversion rounds to even. Totalquantity would keep 2.5.
        ''' </summary>
        Public Property Totalitems() as integer
            Get
                If Not IsAffected Then
                    Return m_Totalitems
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Totalitems") Then
                        Throw New ExpressionFoundException("Totalitems")
                    End If
                    m_Totalitems = Value
                    DirtyFields.Item("Totalitems") = "Totalitems"
                    AssignmentParams.Item("@param_" + "Totalitems") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Totalquantity keeps fractions with binary rounding: 1.1 + 2.2 reads back as
        ''' 3.3000000000000003, not 3.3. Compare such totals with a tolerance rather than with =.
        ''' </summary>
        Public Property Totalquantity() as Double
            Get
                If Not IsAffected Then
                    Return m_Totalquantity
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as Double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Totalquantity") Then
                        Throw New ExpressionFoundException("Totalquantity")
                    End If
                    m_Totalquantity = Value
                    DirtyFields.Item("Totalquantity") = "Totalquantity"
                    AssignmentParams.Item("@param_" + "Totalquantity") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Locationid() as integer
            Get
                If Not IsAffected Then
                    Return m_Locationid
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Locationid") Then
                        Throw New ExpressionFoundException("Locationid")
                    End If
                    m_Locationid = Value
                    DirtyFields.Item("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_" + "Locationid") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The getter returns a Single. Widening it to Double exposes the stored error: a ROD of
        ''' 0.1 reads back as 0.100000001490116 once converted to Double.
        ''' </summary>
        Public Property ROD() as Single
            Get
                If Not IsAffected Then
                    Return m_ROD
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as Single)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "ROD") Then
                        Throw New ExpressionFoundException("ROD")
                    End If
                    ' A Double passed by a caller is narrowed to Single before it reaches this
                    ' setter. AssignmentParams therefore holds the narrowed value, not the
                    ' caller's original.
                    m_ROD = Value
                    DirtyFields.Item("ROD") = "ROD"
                    AssignmentParams.Item("@param_" + "ROD") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Each Split setter marks only its own column. Changing the cash part without touching the
        ''' card or credit part leaves those columns unchanged and not dirty.
        ''' </summary>
        Public Property Splitcashamt() as double
            Get
                If Not IsAffected Then
                    Return m_Splitcashamt
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Splitcashamt") Then
                        Throw New ExpressionFoundException("Splitcashamt")
                    End If
                    m_Splitcashamt = Value
                    DirtyFields.Item("Splitcashamt") = "Splitcashamt"
                    AssignmentParams.Item("@param_" + "Splitcashamt") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Splitcardamt() as double
            Get
                If Not IsAffected Then
                    Return m_Splitcardamt
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Splitcardamt") Then
                        Throw New ExpressionFoundException("Splitcardamt")
                    End If
                    m_Splitcardamt = Value
                    DirtyFields.Item("Splitcardamt") = "Splitcardamt"
                    AssignmentParams.Item("@param_" + "Splitcardamt") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Splitcouponamt() as double
            Get
                If Not IsAffected Then
                    Return m_Splitcouponamt
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Splitcouponamt") Then
                        Throw New ExpressionFoundException("Splitcouponamt")
                    End If
                    m_Splitcouponamt = Value
                    DirtyFields.Item("Splitcouponamt") = "Splitcouponamt"
                    AssignmentParams.Item("@param_" + "Splitcouponamt") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: a Billamount of 1000 split as Splitcashamt 600 and Splitcardamt 300 leaves 100
        ''' unassigned. No setter here objects, and none fills Splitcreditamt with the remainder.
        ''' </summary>
        Public Property Splitcreditamt() as double
            Get
                If Not IsAffected Then
                    Return m_Splitcreditamt
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Splitcreditamt") Then
                        Throw New ExpressionFoundException("Splitcreditamt")
                    End If
                    m_Splitcreditamt = Value
                    DirtyFields.Item("Splitcreditamt") = "Splitcreditamt"
                    AssignmentParams.Item("@param_" + "Splitcreditamt") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Totalsavings() as double
            Get
                If Not IsAffected Then
                    Return m_Totalsavings
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Totalsavings") Then
                        Throw New ExpressionFoundException("Totalsavings")
                    End If
                    m_Totalsavings = Value
                    DirtyFields.Item("Totalsavings") = "Totalsavings"
                    AssignmentParams.Item("@param_" + "Totalsavings") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Setting GrossAmount to 100 and TaxAmount to 5 does not set Billamount to 105. Each of
        ''' the three is written only by its own setter.
        ''' </summary>
        Public Property GrossAmount() as double
            Get
                If Not IsAffected Then
                    Return m_GrossAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "GrossAmount") Then
                        Throw New ExpressionFoundException("GrossAmount")
                    End If
                    m_GrossAmount = Value
                    DirtyFields.Item("GrossAmount") = "GrossAmount"
                    AssignmentParams.Item("@param_" + "GrossAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property TaxAmount() as double
            Get
                If Not IsAffected Then
                    Return m_TaxAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "TaxAmount") Then
                        Throw New ExpressionFoundException("TaxAmount")
                    End If
                    m_TaxAmount = Value
                    DirtyFields.Item("TaxAmount") = "TaxAmount"
                    AssignmentParams.Item("@param_" + "TaxAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property AdjustedReturnValue() as double
            Get
                If Not IsAffected Then
                    Return m_AdjustedReturnValue
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "AdjustedReturnValue") Then
                        Throw New ExpressionFoundException("AdjustedReturnValue")
                    End If
                    m_AdjustedReturnValue = Value
                    DirtyFields.Item("AdjustedReturnValue") = "AdjustedReturnValue"
                    AssignmentParams.Item("@param_" + "AdjustedReturnValue") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property DueDate() as date
            Get
                If Not IsAffected Then
                    Return m_DueDate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "DueDate") Then
                        Throw New ExpressionFoundException("DueDate")
                    End If
                    m_DueDate = Value
                    DirtyFields.Item("DueDate") = "DueDate"
                    AssignmentParams.Item("@param_" + "DueDate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property OrderNumber() as string
            Get
                If Not IsAffected Then
                    Return m_OrderNumber
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "OrderNumber") Then
                        Throw New ExpressionFoundException("OrderNumber")
                    End If
                    m_OrderNumber = Value
                    DirtyFields.Item("OrderNumber") = "OrderNumber"
                    AssignmentParams.Item("@param_" + "OrderNumber") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property OrderDate() as date
            Get
                If Not IsAffected Then
                    Return m_OrderDate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "OrderDate") Then
                        Throw New ExpressionFoundException("OrderDate")
                    End If
                    m_OrderDate = Value
                    DirtyFields.Item("OrderDate") = "OrderDate"
                    AssignmentParams.Item("@param_" + "OrderDate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' BankCode is not tied to Cardtype or Splitcardamt. Setting one leaves the others as they
        ''' were.
        ''' </summary>
        Public Property BankCode() as integer
            Get
                If Not IsAffected Then
                    Return m_BankCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "BankCode") Then
                        Throw New ExpressionFoundException("BankCode")
                    End If
                    m_BankCode = Value
                    DirtyFields.Item("BankCode") = "BankCode"
                    AssignmentParams.Item("@param_" + "BankCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property OtherCredit() as double
            Get
                If Not IsAffected Then
                    Return m_OtherCredit
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "OtherCredit") Then
                        Throw New ExpressionFoundException("OtherCredit")
                    End If
                    m_OtherCredit = Value
                    DirtyFields.Item("OtherCredit") = "OtherCredit"
                    AssignmentParams.Item("@param_" + "OtherCredit") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property OtherDebit() as double
            Get
                If Not IsAffected Then
                    Return m_OtherDebit
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "OtherDebit") Then
                        Throw New ExpressionFoundException("OtherDebit")
                    End If
                    m_OtherDebit = Value
                    DirtyFields.Item("OtherDebit") = "OtherDebit"
                    AssignmentParams.Item("@param_" + "OtherDebit") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' TotalFreeQty is separate from Totalquantity. Nothing adds one into the other or
        ''' subtracts one from the other.
        ''' </summary>
        Public Property TotalFreeQty() as Double
            Get
                If Not IsAffected Then
                    Return m_TotalFreeQty
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as Double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "TotalFreeQty") Then
                        Throw New ExpressionFoundException("TotalFreeQty")
                    End If
                    m_TotalFreeQty = Value
                    DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams.Item("@param_" + "TotalFreeQty") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Example: FirstSalesAmount 100 with FirstSalesTax 5, and SecondSalesAmount 50 with
        ''' SecondSalesTax 2.5, are stored as four separate values. These setters do not set
        ''' GrossAmount to 150 or TaxAmount to 7.5.
        ''' </summary>
        Public Property FirstSalesAmount() as double
            Get
                If Not IsAffected Then
                    Return m_FirstSalesAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "FirstSalesAmount") Then
                        Throw New ExpressionFoundException("FirstSalesAmount")
                    End If
                    m_FirstSalesAmount = Value
                    DirtyFields.Item("FirstSalesAmount") = "FirstSalesAmount"
                    AssignmentParams.Item("@param_" + "FirstSalesAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property FirstSalesTax() as double
            Get
                If Not IsAffected Then
                    Return m_FirstSalesTax
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "FirstSalesTax") Then
                        Throw New ExpressionFoundException("FirstSalesTax")
                    End If
                    m_FirstSalesTax = Value
                    DirtyFields.Item("FirstSalesTax") = "FirstSalesTax"
                    AssignmentParams.Item("@param_" + "FirstSalesTax") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SecondSalesAmount() as double
            Get
                If Not IsAffected Then
                    Return m_SecondSalesAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SecondSalesAmount") Then
                        Throw New ExpressionFoundException("SecondSalesAmount")
                    End If
                    m_SecondSalesAmount = Value
                    DirtyFields.Item("SecondSalesAmount") = "SecondSalesAmount"
                    AssignmentParams.Item("@param_" + "SecondSalesAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SecondSalesTax() as double
            Get
                If Not IsAffected Then
                    Return m_SecondSalesTax
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SecondSalesTax") Then
                        Throw New ExpressionFoundException("SecondSalesTax")
                    End If
                    m_SecondSalesTax = Value
                    DirtyFields.Item("SecondSalesTax") = "SecondSalesTax"
                    AssignmentParams.Item("@param_" + "SecondSalesTax") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property DivisionCode() as string
            Get
                If Not IsAffected Then
                    Return m_DivisionCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "DivisionCode") Then
                        Throw New ExpressionFoundException("DivisionCode")
                    End If
                    m_DivisionCode = Value
                    DirtyFields.Item("DivisionCode") = "DivisionCode"
                    AssignmentParams.Item("@param_" + "DivisionCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SaveTag() as integer
            Get
                If Not IsAffected Then
                    Return m_SaveTag
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SaveTag") Then
                        Throw New ExpressionFoundException("SaveTag")
                    End If
                    m_SaveTag = Value
                    DirtyFields.Item("SaveTag") = "SaveTag"
                    AssignmentParams.Item("@param_" + "SaveTag") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' A compound write such as record.ModificationCount += 1 calls the getter and then the
        ''' setter. It therefore throws NoCurrentTempSaveHeaderforSalesException when IsAffected is
        ''' True, and otherwise marks the column dirty like any direct write.
        ''' </summary>
        Public Property ModificationCount() as integer
            Get
                If Not IsAffected Then
                    Return m_ModificationCount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "ModificationCount") Then
                        Throw New ExpressionFoundException("ModificationCount")
                    End If
                    m_ModificationCount = Value
                    DirtyFields.Item("ModificationCount") = "ModificationCount"
                    AssignmentParams.Item("@param_" + "ModificationCount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property ProductDiscountAmount() as double
            Get
                If Not IsAffected Then
                    Return m_ProductDiscountAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "ProductDiscountAmount") Then
                        Throw New ExpressionFoundException("ProductDiscountAmount")
                    End If
                    m_ProductDiscountAmount = Value
                    DirtyFields.Item("ProductDiscountAmount") = "ProductDiscountAmount"
                    AssignmentParams.Item("@param_" + "ProductDiscountAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CreditNoteAmount() as double
            Get
                If Not IsAffected Then
                    Return m_CreditNoteAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CreditNoteAmount") Then
                        Throw New ExpressionFoundException("CreditNoteAmount")
                    End If
                    m_CreditNoteAmount = Value
                    DirtyFields.Item("CreditNoteAmount") = "CreditNoteAmount"
                    AssignmentParams.Item("@param_" + "CreditNoteAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property DebitNoteAmount() as double
            Get
                If Not IsAffected Then
                    Return m_DebitNoteAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "DebitNoteAmount") Then
                        Throw New ExpressionFoundException("DebitNoteAmount")
                    End If
                    m_DebitNoteAmount = Value
                    DirtyFields.Item("DebitNoteAmount") = "DebitNoteAmount"
                    AssignmentParams.Item("@param_" + "DebitNoteAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CSTType() as integer
            Get
                If Not IsAffected Then
                    Return m_CSTType
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CSTType") Then
                        Throw New ExpressionFoundException("CSTType")
                    End If
                    m_CSTType = Value
                    DirtyFields.Item("CSTType") = "CSTType"
                    AssignmentParams.Item("@param_" + "CSTType") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' A toggle such as record.IsBatchLocked = Not record.IsBatchLocked reads and then writes,
        ''' so it passes both IsAffected checks. It marks the column dirty each time, even when a
        ''' second toggle restores the original value.
        ''' </summary>
        Public Property IsBatchLocked() as boolean
            Get
                If Not IsAffected Then
                    Return m_IsBatchLocked
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "IsBatchLocked") Then
                        Throw New ExpressionFoundException("IsBatchLocked")
                    End If
                    m_IsBatchLocked = Value
                    DirtyFields.Item("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams.Item("@param_" + "IsBatchLocked") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Remarks() as string
            Get
                If Not IsAffected Then
                    ' Remarks is returned as stored, including Nothing when it was never set or
                    ' loaded. A caller that calls .Length on it without a check gets a
                    ' NullReferenceException.
                    Return m_Remarks
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Remarks") Then
                        Throw New ExpressionFoundException("Remarks")
                    End If
                    m_Remarks = Value
                    DirtyFields.Item("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_" + "Remarks") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CheckFreeStockInBill() as boolean
            Get
                If Not IsAffected Then
                    Return m_CheckFreeStockInBill
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CheckFreeStockInBill") Then
                        Throw New ExpressionFoundException("CheckFreeStockInBill")
                    End If
                    m_CheckFreeStockInBill = Value
                    DirtyFields.Item("CheckFreeStockInBill") = "CheckFreeStockInBill"
                    AssignmentParams.Item("@param_" + "CheckFreeStockInBill") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CheckBatchFreeStock() as boolean
            Get
                If Not IsAffected Then
                    Return m_CheckBatchFreeStock
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CheckBatchFreeStock") Then
                        Throw New ExpressionFoundException("CheckBatchFreeStock")
                    End If
                    m_CheckBatchFreeStock = Value
                    DirtyFields.Item("CheckBatchFreeStock") = "CheckBatchFreeStock"
                    AssignmentParams.Item("@param_" + "CheckBatchFreeStock") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property AreaCode() as integer
            Get
                If Not IsAffected Then
                    Return m_AreaCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "AreaCode") Then
                        Throw New ExpressionFoundException("AreaCode")
                    End If
                    m_AreaCode = Value
                    DirtyFields.Item("AreaCode") = "AreaCode"
                    AssignmentParams.Item("@param_" + "AreaCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The getter returns the stored Integer, so a fractional rate can never be read from this
        ''' property.
        ''' </summary>
        Public Property ExciseDutyPercentage() as integer
            Get
                If Not IsAffected Then
                    Return m_ExciseDutyPercentage
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "ExciseDutyPercentage") Then
                        Throw New ExpressionFoundException("ExciseDutyPercentage")
                    End If
                    ' The parameter is Integer, so a fractional value from a caller with implicit
                    ' conversion is already rounded to even on the way in. For example, 7.5
                    ' arrives as 8 and 8.5 arrives as 8.
                    m_ExciseDutyPercentage = Value
                    DirtyFields.Item("ExciseDutyPercentage") = "ExciseDutyPercentage"
                    AssignmentParams.Item("@param_" + "ExciseDutyPercentage") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property AckConfirmationdate() as date
            Get
                If Not IsAffected Then
                    Return m_AckConfirmationdate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "AckConfirmationdate") Then
                        Throw New ExpressionFoundException("AckConfirmationdate")
                    End If
                    ' A Date keeps its Kind (Utc, Local or Unspecified), and the setter stores it
                    ' unchanged. Nothing here converts the value to local time or to UTC.
                    m_AckConfirmationdate = Value
                    DirtyFields.Item("AckConfirmationdate") = "AckConfirmationdate"
                    AssignmentParams.Item("@param_" + "AckConfirmationdate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property AckConfirmationUser() as string
            Get
                If Not IsAffected Then
                    Return m_AckConfirmationUser
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "AckConfirmationUser") Then
                        Throw New ExpressionFoundException("AckConfirmationUser")
                    End If
                    m_AckConfirmationUser = Value
                    DirtyFields.Item("AckConfirmationUser") = "AckConfirmationUser"
                    AssignmentParams.Item("@param_" + "AckConfirmationUser") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property BatchReleasedDate() as date
            Get
                If Not IsAffected Then
                    Return m_BatchReleasedDate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "BatchReleasedDate") Then
                        Throw New ExpressionFoundException("BatchReleasedDate")
                    End If
                    m_BatchReleasedDate = Value
                    DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams.Item("@param_" + "BatchReleasedDate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property BatchReleasedUser() as string
            Get
                If Not IsAffected Then
                    Return m_BatchReleasedUser
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "BatchReleasedUser") Then
                        Throw New ExpressionFoundException("BatchReleasedUser")
                    End If
                    m_BatchReleasedUser = Value
                    DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams.Item("@param_" + "BatchReleasedUser") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property FAUpdatedStatus() as boolean
            Get
                If Not IsAffected Then
                    Return m_FAUpdatedStatus
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "FAUpdatedStatus") Then
                        Throw New ExpressionFoundException("FAUpdatedStatus")
                    End If
                    m_FAUpdatedStatus = Value
                    DirtyFields.Item("FAUpdatedStatus") = "FAUpdatedStatus"
                    AssignmentParams.Item("@param_" + "FAUpdatedStatus") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property FACancelledStatus() as boolean
            Get
                If Not IsAffected Then
                    Return m_FACancelledStatus
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "FACancelledStatus") Then
                        Throw New ExpressionFoundException("FACancelledStatus")
                    End If
                    m_FACancelledStatus = Value
                    DirtyFields.Item("FACancelledStatus") = "FACancelledStatus"
                    AssignmentParams.Item("@param_" + "FACancelledStatus") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property IssuedDate() as date
            Get
                If Not IsAffected Then
                    Return m_IssuedDate
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as date)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "IssuedDate") Then
                        Throw New ExpressionFoundException("IssuedDate")
                    End If
                    m_IssuedDate = Value
                    DirtyFields.Item("IssuedDate") = "IssuedDate"
                    AssignmentParams.Item("@param_" + "IssuedDate") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property IssuedUser() as string
            Get
                If Not IsAffected Then
                    Return m_IssuedUser
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "IssuedUser") Then
                        Throw New ExpressionFoundException("IssuedUser")
                    End If
                    m_IssuedUser = Value
                    DirtyFields.Item("IssuedUser") = "IssuedUser"
                    AssignmentParams.Item("@param_" + "IssuedUser") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property TableSeries() as string
            Get
                If Not IsAffected Then
                    Return m_TableSeries
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "TableSeries") Then
                        Throw New ExpressionFoundException("TableSeries")
                    End If
                    m_TableSeries = Value
                    DirtyFields.Item("TableSeries") = "TableSeries"
                    AssignmentParams.Item("@param_" + "TableSeries") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CustomerPhone() as string
            Get
                If Not IsAffected Then
                    Return m_CustomerPhone
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CustomerPhone") Then
                        Throw New ExpressionFoundException("CustomerPhone")
                    End If
                    m_CustomerPhone = Value
                    DirtyFields.Item("CustomerPhone") = "CustomerPhone"
                    AssignmentParams.Item("@param_" + "CustomerPhone") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property Advance() as double
            Get
                If Not IsAffected Then
                    Return m_Advance
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Advance") Then
                        Throw New ExpressionFoundException("Advance")
                    End If
                    m_Advance = Value
                    DirtyFields.Item("Advance") = "Advance"
                    AssignmentParams.Item("@param_" + "Advance") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property NoOfGuest() as integer
            Get
                If Not IsAffected Then
                    Return m_NoOfGuest
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "NoOfGuest") Then
                        Throw New ExpressionFoundException("NoOfGuest")
                    End If
                    m_NoOfGuest = Value
                    DirtyFields.Item("NoOfGuest") = "NoOfGuest"
                    AssignmentParams.Item("@param_" + "NoOfGuest") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' HallCode and NoOfGuest are independent Integers. Neither property reads or checks the
        ''' other.
        ''' </summary>
        Public Property HallCode() as integer
            Get
                If Not IsAffected Then
                    Return m_HallCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "HallCode") Then
                        Throw New ExpressionFoundException("HallCode")
                    End If
                    m_HallCode = Value
                    DirtyFields.Item("HallCode") = "HallCode"
                    AssignmentParams.Item("@param_" + "HallCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property PayStatus() as integer
            Get
                If Not IsAffected Then
                    Return m_PayStatus
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "PayStatus") Then
                        Throw New ExpressionFoundException("PayStatus")
                    End If
                    m_PayStatus = Value
                    DirtyFields.Item("PayStatus") = "PayStatus"
                    AssignmentParams.Item("@param_" + "PayStatus") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Cashier is set independently of Username. The two may hold different text or the same
        ''' text.
        ''' </summary>
        Public Property Cashier() as string
            Get
                If Not IsAffected Then
                    Return m_Cashier
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "Cashier") Then
                        Throw New ExpressionFoundException("Cashier")
                    End If
                    m_Cashier = Value
                    DirtyFields.Item("Cashier") = "Cashier"
                    AssignmentParams.Item("@param_" + "Cashier") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SystemName() as string
            Get
                If Not IsAffected Then
                    Return m_SystemName
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as string)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SystemName") Then
                        Throw New ExpressionFoundException("SystemName")
                    End If
                    m_SystemName = Value
                    DirtyFields.Item("SystemName") = "SystemName"
                    AssignmentParams.Item("@param_" + "SystemName") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SplitGVAmount() as double
            Get
                If Not IsAffected Then
                    Return m_SplitGVAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SplitGVAmount") Then
                        Throw New ExpressionFoundException("SplitGVAmount")
                    End If
                    m_SplitGVAmount = Value
                    DirtyFields.Item("SplitGVAmount") = "SplitGVAmount"
                    AssignmentParams.Item("@param_" + "SplitGVAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SplitCCNAmount() as double
            Get
                If Not IsAffected Then
                    Return m_SplitCCNAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SplitCCNAmount") Then
                        Throw New ExpressionFoundException("SplitCCNAmount")
                    End If
                    m_SplitCCNAmount = Value
                    DirtyFields.Item("SplitCCNAmount") = "SplitCCNAmount"
                    AssignmentParams.Item("@param_" + "SplitCCNAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property ProductionCentreCode() as integer
            Get
                If Not IsAffected Then
                    Return m_ProductionCentreCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "ProductionCentreCode") Then
                        Throw New ExpressionFoundException("ProductionCentreCode")
                    End If
                    m_ProductionCentreCode = Value
                    DirtyFields.Item("ProductionCentreCode") = "ProductionCentreCode"
                    AssignmentParams.Item("@param_" + "ProductionCentreCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property IsCCN() as boolean
            Get
                If Not IsAffected Then
                    Return m_IsCCN
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "IsCCN") Then
                        Throw New ExpressionFoundException("IsCCN")
                    End If
                    m_IsCCN = Value
                    DirtyFields.Item("IsCCN") = "IsCCN"
                    AssignmentParams.Item("@param_" + "IsCCN") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SplitPointsAmount() as double
            Get
                If Not IsAffected Then
                    Return m_SplitPointsAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SplitPointsAmount") Then
                        Throw New ExpressionFoundException("SplitPointsAmount")
                    End If
                    m_SplitPointsAmount = Value
                    DirtyFields.Item("SplitPointsAmount") = "SplitPointsAmount"
                    AssignmentParams.Item("@param_" + "SplitPointsAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property SplitGCAmount() as double
            Get
                If Not IsAffected Then
                    Return m_SplitGCAmount
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as double)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "SplitGCAmount") Then
                        Throw New ExpressionFoundException("SplitGCAmount")
                    End If
                    m_SplitGCAmount = Value
                    DirtyFields.Item("SplitGCAmount") = "SplitGCAmount"
                    AssignmentParams.Item("@param_" + "SplitGCAmount") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        Public Property CompanyCode() as integer
            Get
                If Not IsAffected Then
                    Return m_CompanyCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "CompanyCode") Then
                        Throw New ExpressionFoundException("CompanyCode")
                    End If
                    m_CompanyCode = Value
                    DirtyFields.Item("CompanyCode") = "CompanyCode"
                    AssignmentParams.Item("@param_" + "CompanyCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property
        ''' <summary>
        ''' InsuranceCompanyCode is the last column with a property. SetFieldValuesToFieldMembers
        ''' reads the same set of columns, and it reads this one last too.
        ''' </summary>
        Public Property InsuranceCompanyCode() as integer
            Get
                If Not IsAffected Then
                    Return m_InsuranceCompanyCode
                End If
                Throw New NoCurrentTempSaveHeaderforSalesException()
            End Get
            Set(ByVal Value as integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + "InsuranceCompanyCode") Then
                        Throw New ExpressionFoundException("InsuranceCompanyCode")
                    End If
                    m_InsuranceCompanyCode = Value
                    DirtyFields.Item("InsuranceCompanyCode") = "InsuranceCompanyCode"
                    AssignmentParams.Item("@param_" + "InsuranceCompanyCode") = Value

                ELSE
                    Throw New NoCurrentTempSaveHeaderforSalesException()
                End If
            End Set
        End Property

#End Region

#End Region

#Region " Public Shared Methods "

    ''' <summary>
    ''' Creates a record bound to Connection and, when given, to Transaction. This constructor reads
    ''' no row itself.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Visual Basic requires MyBase.New to be the first statement of a constructor, which is
        ' why Table can only be set afterwards. Connection and Transaction go straight to
        ' GenericWrapper and are not kept in this class.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns. SetFieldValuesToFieldMembers
        ' puts it in its missing-column message. It has to stay in step with the table name
        ' written into both DeleteAll statements.
        MyBase.Table = "TempSaveHeaderforSales"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are only passed on to GenericWrapper, which
    ''' decides what they select or lock. IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition reaches GenericWrapper unchanged. This class adds no WHERE keyword, quoting or
        ' table name to it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same table name as the other constructor, assigned after the base call.
        MyBase.Table = "TempSaveHeaderforSales"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the fields. The reader must already be positioned on a
    ''' row, because this method never calls Read. Columns are looked up by name, so their order in
    ''' the SELECT does not matter, but every column named here must be present. Values go straight
    ''' into the fields rather than through the properties. Loading therefore never marks a column
    ''' dirty, never fills AssignmentParams, and skips the IsAffected and expression checks. The
    ''' method is Overridable. An override that does not call this base version leaves all these
    ''' fields unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The fields are assigned one at a time, in order. If a failure happens part way, the
        ' fields before it hold the new row's values and the ones after it keep their old values.
        ' Nothing here restores them.
        Try
                    ' A NULL column is skipped rather than assigned, so its field keeps its
                    ' previous value. If the same instance loads a second row, a NULL in that row
                    ' leaves the first row's value in place. GetOrdinal is called twice for each
                    ' column, once for the NULL test and once for the read.
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) then
                        ' GetValue returns the provider's own type, and the assignment converts it
                        ' to the field's type. A value that does not fit throws
                        ' InvalidCastException or OverflowException. Examples are text in an
                        ' Integer field, or a number above Integer.MaxValue (2147483647). The
                        ' second Catch handles both.
                        m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
                    End If
                    ' Integer fields take the provider's value through Visual Basic's implicit
                    ' conversion. A 16-bit or 8-bit integer value widens into Integer without
                    ' loss. A 64-bit value loads only if it lies within the Integer range and
                    ' otherwise throws OverflowException.
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) then
                        m_Terminalnumber = Reader.GetValue(Reader.GetOrdinal("Terminalnumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) then
                        ' A DateTime column value converts directly. If the column returns text
                        ' instead, the conversion parses it with the current culture's date
                        ' format, so the same text can load differently on machines with different
                        ' regional settings.
                        m_Billdate = Reader.GetValue(Reader.GetOrdinal("Billdate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) then
                        ' A text column holding only digits, such as "125", converts to 125. Text
                        ' with letters, such as "A12", throws InvalidCastException and stops the
                        ' load at this column.
                        m_Billnumber = Reader.GetValue(Reader.GetOrdinal("Billnumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) then
                        ' String fields accept any non-NULL value: a numeric column value is
                        ' turned into its text, so 42 loads as "42". An empty string is not NULL,
                        ' so it does replace the field's previous value.
                        m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) then
                        m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Billtime")) then
                        m_Billtime = Reader.GetValue(Reader.GetOrdinal("Billtime"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) then
                        ' A Decimal column converts to Double and can lose digits beyond about 15
                        ' to 17 significant places. A column value of 0.1 becomes the Double
                        ' nearest to 0.1, not exactly 0.1.
                        m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) then
                        m_Discountpercentage = Reader.GetValue(Reader.GetOrdinal("Discountpercentage"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Billamount")) then
                        m_Billamount = Reader.GetValue(Reader.GetOrdinal("Billamount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) then
                        m_Salesmancode = Reader.GetValue(Reader.GetOrdinal("Salesmancode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) then
                        m_Username = Reader.GetValue(Reader.GetOrdinal("Username"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) then
                        m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) then
                        m_Customername = Reader.GetValue(Reader.GetOrdinal("Customername"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) then
                        m_Doctorcode = Reader.GetValue(Reader.GetOrdinal("Doctorcode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) then
                        m_Doctorname = Reader.GetValue(Reader.GetOrdinal("Doctorname"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) then
                        m_Additionalinformation = Reader.GetValue(Reader.GetOrdinal("Additionalinformation"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) then
                        m_Creditcardnumber = Reader.GetValue(Reader.GetOrdinal("Creditcardnumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) then
                        m_Creditcardinformation = Reader.GetValue(Reader.GetOrdinal("Creditcardinformation"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) then
                        m_Transactionvalidity = Reader.GetValue(Reader.GetOrdinal("Transactionvalidity"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) then
                        m_Cancelleddate = Reader.GetValue(Reader.GetOrdinal("Cancelleddate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) then
                        m_Address = Reader.GetValue(Reader.GetOrdinal("Address"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) then
                        m_Amounttendered = Reader.GetValue(Reader.GetOrdinal("Amounttendered"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("OrderID")) then
                        m_OrderID = Reader.GetValue(Reader.GetOrdinal("OrderID"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) then
                        m_Cardtype = Reader.GetValue(Reader.GetOrdinal("Cardtype"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) then
                        m_Couponvalue = Reader.GetValue(Reader.GetOrdinal("Couponvalue"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) then
                        m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) then
                        m_Usercancelled = Reader.GetValue(Reader.GetOrdinal("Usercancelled"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) then
                        m_Cancelledtime = Reader.GetValue(Reader.GetOrdinal("Cancelledtime"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) then
                        m_Namemodified = Reader.GetValue(Reader.GetOrdinal("Namemodified"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) then
                        m_Rstpercentage = Reader.GetValue(Reader.GetOrdinal("Rstpercentage"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) then
                        m_Rstamount = Reader.GetValue(Reader.GetOrdinal("Rstamount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) then
                        m_Deliverytype = Reader.GetValue(Reader.GetOrdinal("Deliverytype"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Patientname")) then
                        m_Patientname = Reader.GetValue(Reader.GetOrdinal("Patientname"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) then
                        m_Deliveryperson = Reader.GetValue(Reader.GetOrdinal("Deliveryperson"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) then
                        m_Returnbillnumber = Reader.GetValue(Reader.GetOrdinal("Returnbillnumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) then
                        m_Returnbilldate = Reader.GetValue(Reader.GetOrdinal("Returnbilldate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) then
                        m_Chargecode1 = Reader.GetValue(Reader.GetOrdinal("Chargecode1"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) then
                        m_Chargeamount1 = Reader.GetValue(Reader.GetOrdinal("Chargeamount1"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) then
                        m_Chargepercentage1 = Reader.GetValue(Reader.GetOrdinal("Chargepercentage1"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) then
                        m_Chargecode2 = Reader.GetValue(Reader.GetOrdinal("Chargecode2"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) then
                        m_Chargeamount2 = Reader.GetValue(Reader.GetOrdinal("Chargeamount2"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) then
                        m_Chargepercentage2 = Reader.GetValue(Reader.GetOrdinal("Chargepercentage2"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) then
                        m_Servicechargepercentage = Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) then
                        m_Servicechargeamount = Reader.GetValue(Reader.GetOrdinal("Servicechargeamount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) then
                        m_Lastsaledate = Reader.GetValue(Reader.GetOrdinal("Lastsaledate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) then
                        ' A fractional numeric value such as 3.5 loads as 4 through the
                        ' round-to-even conversion into Integer. Totalquantity, being Double,
                        ' would keep the fraction.
                        m_Totalitems = Reader.GetValue(Reader.GetOrdinal("Totalitems"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) then
                        m_Totalquantity = Reader.GetValue(Reader.GetOrdinal("Totalquantity"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) then
                        m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) then
                        ' The column value is narrowed to Single on assignment, so digits beyond
                        ' about 7 significant places are lost.
                        m_ROD = Reader.GetValue(Reader.GetOrdinal("ROD"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) then
                        m_Splitcashamt = Reader.GetValue(Reader.GetOrdinal("Splitcashamt"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) then
                        m_Splitcardamt = Reader.GetValue(Reader.GetOrdinal("Splitcardamt"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) then
                        m_Splitcouponamt = Reader.GetValue(Reader.GetOrdinal("Splitcouponamt"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) then
                        m_Splitcreditamt = Reader.GetValue(Reader.GetOrdinal("Splitcreditamt"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) then
                        m_Totalsavings = Reader.GetValue(Reader.GetOrdinal("Totalsavings"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) then
                        m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) then
                        m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) then
                        m_AdjustedReturnValue = Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) then
                        m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) then
                        m_OrderNumber = Reader.GetValue(Reader.GetOrdinal("OrderNumber"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) then
                        m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) then
                        m_BankCode = Reader.GetValue(Reader.GetOrdinal("BankCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) then
                        m_OtherCredit = Reader.GetValue(Reader.GetOrdinal("OtherCredit"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) then
                        m_OtherDebit = Reader.GetValue(Reader.GetOrdinal("OtherDebit"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) then
                        m_TotalFreeQty = Reader.GetValue(Reader.GetOrdinal("TotalFreeQty"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) then
                        m_FirstSalesAmount = Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) then
                        m_FirstSalesTax = Reader.GetValue(Reader.GetOrdinal("FirstSalesTax"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) then
                        m_SecondSalesAmount = Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) then
                        m_SecondSalesTax = Reader.GetValue(Reader.GetOrdinal("SecondSalesTax"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) then
                        m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) then
                        m_SaveTag = Reader.GetValue(Reader.GetOrdinal("SaveTag"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) then
                        m_ModificationCount = Reader.GetValue(Reader.GetOrdinal("ModificationCount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) then
                        m_ProductDiscountAmount = Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) then
                        m_CreditNoteAmount = Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) then
                        m_DebitNoteAmount = Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) then
                        m_CSTType = Reader.GetValue(Reader.GetOrdinal("CSTType"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) then
                        ' A text column holding "True" or "False" converts as expected. Text that
                        ' reads as a number, such as "1", converts like that number. Other text,
                        ' such as "yes", throws InvalidCastException.
                        m_IsBatchLocked = Reader.GetValue(Reader.GetOrdinal("IsBatchLocked"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) then
                        m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) then
                        m_CheckFreeStockInBill = Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) then
                        m_CheckBatchFreeStock = Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) then
                        m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) then
                        ' A fractional column value is rounded to even when converted into this
                        ' Integer field. For example, 12.5 becomes 12 and 13.5 becomes 14.
                        m_ExciseDutyPercentage = Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) then
                        m_AckConfirmationdate = Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) then
                        m_AckConfirmationUser = Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) then
                        m_BatchReleasedDate = Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) then
                        m_BatchReleasedUser = Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) then
                        m_FAUpdatedStatus = Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) then
                        m_FACancelledStatus = Reader.GetValue(Reader.GetOrdinal("FACancelledStatus"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) then
                        m_IssuedDate = Reader.GetValue(Reader.GetOrdinal("IssuedDate"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) then
                        m_IssuedUser = Reader.GetValue(Reader.GetOrdinal("IssuedUser"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) then
                        m_TableSeries = Reader.GetValue(Reader.GetOrdinal("TableSeries"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerPhone")) then
                        m_CustomerPhone = Reader.GetValue(Reader.GetOrdinal("CustomerPhone"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Advance")) then
                        m_Advance = Reader.GetValue(Reader.GetOrdinal("Advance"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) then
                        m_NoOfGuest = Reader.GetValue(Reader.GetOrdinal("NoOfGuest"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) then
                        m_HallCode = Reader.GetValue(Reader.GetOrdinal("HallCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("PayStatus")) then
                        m_PayStatus = Reader.GetValue(Reader.GetOrdinal("PayStatus"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Cashier")) then
                        m_Cashier = Reader.GetValue(Reader.GetOrdinal("Cashier"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) then
                        m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGVAmount")) then
                        m_SplitGVAmount = Reader.GetValue(Reader.GetOrdinal("SplitGVAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SplitCCNAmount")) then
                        m_SplitCCNAmount = Reader.GetValue(Reader.GetOrdinal("SplitCCNAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) then
                        m_ProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("IsCCN")) then
                        m_IsCCN = Reader.GetValue(Reader.GetOrdinal("IsCCN"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SplitPointsAmount")) then
                        m_SplitPointsAmount = Reader.GetValue(Reader.GetOrdinal("SplitPointsAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SplitGCAmount")) then
                        m_SplitGCAmount = Reader.GetValue(Reader.GetOrdinal("SplitGCAmount"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyCode")) then
                        m_CompanyCode = Reader.GetValue(Reader.GetOrdinal("CompanyCode"))
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyCode")) then
                        ' This is the last column read. When every column is present and converts,
                        ' control leaves the Try here with the reader still open and still on the
                        ' same row.
                        m_InsuranceCompanyCode = Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyCode"))
                    End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the error is turned into ApplicationException, so a
            ' failed load does not leave it open. After a successful load the reader stays open
            ' and remains the caller's to close.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
            ' name. The exception's Message is placed where a column name would go, so the wording
            ' depends on what the data provider puts in that message. Table names
            ' TempSaveHeaderforSales because the constructors set it.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before the exception is thrown again. This
            ' includes a conversion error from one of the assignments above.
            Reader.Close()
            ' The caught exception object is thrown again, so callers see its own type, such as
            ' InvalidCastException or OverflowException, not the ApplicationException used for a
            ' missing column.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of TempSaveHeaderforSales and returns the count that ExecuteNonQuery
    ''' reports, which is 0 when the table is already empty. It is Shared, so no instance is needed.
    ''' Con must already be open, because this method neither opens nor closes it.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        ' The Try only rethrows, so a caller sees the exception the command itself raised, for
        ' example when Con is not open.
        Try
            ' The table name here must match the one the constructors assign to Table and the one
            ' in the other overload. This statement has no WHERE clause.
            Dim SQLStmt As String = "DELETE FROM TempSaveHeaderforSales"
            ' The caller's Cmd is reused. Its Connection, CommandText and Transaction are
            ' overwritten and keep the new values after the call, so any earlier command text is
            ' lost.
            With Cmd
                ' When Trans is given, it must be a transaction begun on Con, because the command
                ' runs on Con and carries Trans along with it.
                .Connection = Con
                    ' CommandText is replaced on every call. Any Parameters already attached to
                    ' Cmd are not cleared by this method.
                    .CommandText = SQLStmt
                    ' Trans defaults to Nothing, which leaves the command without a transaction.
                    ' To have the delete commit or roll back with other work, pass the transaction
                    ' that is already open on Con.
                    .Transaction = Trans
                ' The count from ExecuteNonQuery is returned straight from inside the With and Try
                ' blocks, and that Return leaves both at once.
                Return .ExecuteNonQuery
            End With
        Catch ex As Exception
            ' Nothing is rolled back here. On failure, committing or rolling back Trans remains
            ' the caller's job.
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Deletes only the rows that match Condition and returns the count from ExecuteNonQuery, which
    ''' is 0 when nothing matches. Con must already be open. Cmd is reused and overwritten just as
    ''' in the other overload.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            ' Condition is pasted into the SQL text after WHERE rather than sent as a parameter.
            ' It must be a complete predicate, with any values already written as SQL literals. An
            ' empty or Nothing Condition leaves nothing after WHERE, so the statement is invalid
            ' and fails instead of deleting every row. Clearing the whole table goes through the
            ' other overload.
            Dim SQLStmt As String = "DELETE FROM TempSaveHeaderforSales WHERE " & Condition
                        
            ' Example: the Condition "Terminalnumber = 3" produces DELETE FROM
            ' TempSaveHeaderforSales WHERE Terminalnumber = 3. A text comparison needs its own
            ' quotes inside Condition, as in "Customercode = '007'".
            With Cmd
                .Connection = Con
                    .CommandText = SQLStmt
                    .Transaction = Trans
                ' The count covers only rows matched by Condition. A Condition that matches every
                ' row returns the same count as the overload that has no Condition.
                Return .ExecuteNonQuery
            End With
        Catch ex As Exception
            ' Nothing is rolled back here. A failed delete leaves Trans, if one was given, for the
            ' caller to commit or roll back.
            Throw ex
        End Try
    End Function


#End Region


End Class
