Imports Fennoren.Data.DBUtils
Imports mssql = System.Data.SqlClient

''' <summary>
''' Abstract base for one row of the SaleInformation table. Each property keeps its value in a
''' private member and records every write for saving. The members are filled from a data row by
''' SetFieldValuesToFieldMembers. Derived classes supply the concrete record and can extend the
''' load.
''' </summary>
<Serializable()> Public MustInherit Class GenericSaleInformation
    Inherits GenericWrapper
#Region " Properties "
    ' Read-write property
    Private m_SeriesTransID As Integer
    Public Property SeriesTransID() As Integer
        Get
            ' Reads are refused as well as writes once IsAffected is True, so callers must
            ' check IsAffected before showing any field. A cached value left in the member is
            ' never returned in that state.
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' The Integer member starts at 0, so a new object that was never loaded and never set
            ' returns 0 here. That looks the same as a row that stored 0.
            Return Me.m_SeriesTransID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A field already bound to an expression in ExpressionParams cannot also take
                ' a plain value under the same key. The throw comes before any state changes,
                ' so the member, DirtyFields and AssignmentParams keep what they held.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                ' These three writes belong together. The member feeds the getter, DirtyFields
                ' marks the column for saving, and AssignmentParams carries the value under
                ' its parameter name. If one is dropped, the object and what gets saved
                ' disagree.
                Me.m_SeriesTransID = Value
                ' Keyed by field name, so setting the property twice reuses the same entry
                ' instead of adding a second one.
                DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                ' The last value written wins. Setting 5 and then 7 leaves 7 here and in the
                ' member.
                AssignmentParams.Item("@param_SeriesTransID") = Value
            Else
                ' A write attempted while IsAffected is True changes nothing before throwing.
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' Like the other Integer fields, the getter and setter share one IsAffected guard. Setting
    ''' TerminalNumber to 3 and reading it back gives 3 without going to the database, because the
    ''' getter reads only m_TerminalNumber.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            ' The check runs on every read, not once per object. A caller that reads in a loop
            ' throws at the first read after IsAffected becomes True, even if earlier reads in the
            ' same loop worked.
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_TerminalNumber
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' The exception gets the plain property name "TerminalNumber", not the
                ' "@param_TerminalNumber" key it tested. A handler therefore sees the name the
                ' caller wrote.
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                Me.m_TerminalNumber = Value
                DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                ' Only this field's parameter entry is written. Setting TerminalNumber leaves the
                ' entries of every other field as they were, whether they are missing or hold
                ' earlier values.
                AssignmentParams.Item("@param_TerminalNumber") = Value
            Else
                ' Nothing was assigned when this throw runs. A caller that catches it can read
                ' DirtyFields and AssignmentParams and find them exactly as before the failed
                ' write.
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BillDate As Date
    ''' <summary>
    ''' BillDate and Billtime are separate Date members. Neither setter copies into the other,
    ''' so each must be set on its own to be saved.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' A Date member starts at Date.MinValue. If BillDate is never loaded or set, this
            ' returns that value rather than any real bill date.
            Return Me.m_BillDate
        End Get
        Set(ByVal Value As Date)
            ' The guard compares IsAffected with False instead of testing it directly. The effect
            ' is the same: only False lets the write through, and every other case reaches the
            ' Else branch and throws.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                ' The Date is stored with whatever time part it has. A value taken from Now keeps
                ' its hours and minutes, because nothing here cuts it back to midnight.
                Me.m_BillDate = Value
                DirtyFields.Item("BillDate") = "BillDate"
                AssignmentParams.Item("@param_BillDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BillNumber As Integer
    ''' <summary>
    ''' BillNumber is an Integer, while BNumber below is a String. The two are stored
    ''' independently and never synchronised here.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_BillNumber
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                ' Zero and negative numbers are accepted and marked dirty like any other value.
                ' Once 0 has been written on purpose, 0 cannot stand for "not set".
                Me.m_BillNumber = Value
                DirtyFields.Item("BillNumber") = "BillNumber"
                AssignmentParams.Item("@param_BillNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BNumber As String
    ''' <summary>
    ''' A string member starts as Nothing and stays Nothing if the loaded column is NULL. Code
    ''' that reads it must allow for Nothing as well as an empty string.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' The member is returned as held. It can be Nothing if it was never set or if the
            ' loaded column was NULL on a new object.
            Return Me.m_BNumber
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                ' Nothing and the empty string are both accepted and stored as given. Neither is
                ' turned into the other, so the two stay different values in the member.
                Me.m_BNumber = Value
                DirtyFields.Item("BNumber") = "BNumber"
                ' If Value is Nothing, the entry under "@param_BNumber" holds Nothing rather than
                ' an empty string.
                AssignmentParams.Item("@param_BNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_SeriesName As String
    ''' <summary>
    ''' SeriesName is a free String with no link to SeriesTransID. Changing one does not look up or
    ''' change the other.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_SeriesName
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                ' There is no trimming and no length check. Leading or trailing spaces and very
                ' long text reach the member and the parameter unchanged.
                Me.m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Billtime As Date
    ''' <summary>
    ''' The whole Date is stored, date part included. Nothing here strips the date to keep only
    ''' the time of day.
    ''' </summary>
    Public Property Billtime() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' Reading Billtime returns the full stored Date. To show only the time of day, the
            ' caller must format or cut the value itself.
            Return Me.m_Billtime
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billtime") Then Throw New ExpressionFoundException("Billtime")
                Me.m_Billtime = Value
                DirtyFields.Item("Billtime") = "Billtime"
                ' This writes only the Billtime entry. After setting Billtime alone,
                ' "@param_BillDate" is still missing or still holds what an earlier write put
                ' there.
                AssignmentParams.Item("@param_Billtime") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Discountamount As Double
    ''' <summary>
    ''' Discountamount and Discountpercentage are not derived from each other in this class.
    ''' Changing one leaves the other untouched, so both must be set when both should change.
    ''' For example, setting a percentage of 10 on a bill of 200 does not put 20 into
    ''' Discountamount.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' The Double member starts at 0, so an unloaded object reports a discount of 0, the
            ' same as a row with no discount.
            Return Me.m_Discountamount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New ExpressionFoundException("Discountamount")
                ' Any Double is accepted, including negative values, NaN and infinity. No check
                ' rejects them before they are stored and marked for saving.
                Me.m_Discountamount = Value
                DirtyFields.Item("Discountamount") = "Discountamount"
                AssignmentParams.Item("@param_Discountamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Discountpercentage As Double
    ''' <summary>
    ''' Stored exactly as given. No range check stops a value below 0 or above 100.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Discountpercentage
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then Throw New ExpressionFoundException("Discountpercentage")
                ' Because the member is a Double, a rate such as 12.5 is kept as 12.5.
                ' ExciseDutyPercentage is an Integer and could not hold it.
                Me.m_Discountpercentage = Value
                DirtyFields.Item("Discountpercentage") = "Discountpercentage"
                AssignmentParams.Item("@param_Discountpercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Billamount As Double
    ''' <summary>
    ''' Billamount is stored as given. Nothing here recomputes it from GrossAmount, TaxAmount,
    ''' discounts or charges.
    ''' </summary>
    Public Property Billamount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Billamount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billamount") Then Throw New ExpressionFoundException("Billamount")
                ' Negative amounts are stored like positive ones. A return bill with an amount of
                ' -150 is accepted here without any sign check.
                Me.m_Billamount = Value
                DirtyFields.Item("Billamount") = "Billamount"
                AssignmentParams.Item("@param_Billamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Salesmancode As Integer
    ''' <summary>
    ''' Salesmancode is an Integer, so a code can only be a whole number. Text codes belong in
    ''' String fields such as Customercode.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Salesmancode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then Throw New ExpressionFoundException("Salesmancode")
                ' Value is not compared with the current member first. Writing 5 over a loaded 5
                ' still marks Salesmancode dirty and fills its parameter, so the column is
                ' included in the next save.
                Me.m_Salesmancode = Value
                DirtyFields.Item("Salesmancode") = "Salesmancode"
                AssignmentParams.Item("@param_Salesmancode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Username As String
    ''' <summary>
    ''' Username is a String stored as given. Case and spacing are kept exactly as the caller passed
    ''' them.
    ''' </summary>
    Public Property Username() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Username
        End Get
        Set(ByVal Value As String)
            ' The IsAffected test comes first. When it is True, the ExpressionParams check never
            ' runs, so NoCurrentSaleInformationException is thrown even if an expression is also
            ' bound to this field.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
                Me.m_Username = Value
                DirtyFields.Item("Username") = "Username"
                AssignmentParams.Item("@param_Username") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Customercode As String
    ''' <summary>
    ''' Customercode is a String here, while Doctorcode and Salesmancode are Integers. A numeric
    ''' column value loaded into it becomes its text form, for example 1001 becomes "1001".
    ''' </summary>
    Public Property Customercode() As String
        Get
            ' The read returns the text as held. A code such as "007" comes back with its leading
            ' zeros.
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Customercode
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
                ' Because the member is a String, "007" keeps its leading zeros. An Integer member
                ' like Doctorcode would hold 7.
                Me.m_Customercode = Value
                DirtyFields.Item("Customercode") = "Customercode"
                AssignmentParams.Item("@param_Customercode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Customername As String
    Public Property Customername() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Customername
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customername") Then Throw New ExpressionFoundException("Customername")
                ' Case is kept, so "Smith" and "SMITH" are stored as different values. Nothing
                ' here makes them the same.
                Me.m_Customername = Value
                DirtyFields.Item("Customername") = "Customername"
                AssignmentParams.Item("@param_Customername") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Doctorcode As Integer
    ''' <summary>
    ''' An Integer member cannot hold "no doctor" as a separate state. Any such meaning has to use a
    ''' number, and 0 is also what an unloaded object returns.
    ''' </summary>
    Public Property Doctorcode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Doctorcode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then Throw New ExpressionFoundException("Doctorcode")
                ' The assignment keeps whatever Integer the caller gives, including 0 and negative
                ' numbers. No lookup checks that the code exists anywhere.
                Me.m_Doctorcode = Value
                DirtyFields.Item("Doctorcode") = "Doctorcode"
                AssignmentParams.Item("@param_Doctorcode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Doctorname As String
    Public Property Doctorname() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Doctorname
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Doctorname") Then Throw New ExpressionFoundException("Doctorname")
                ' Doctorname is not filled from Doctorcode, or the reverse. Changing the code
                ' leaves the old name in place until Doctorname is set as well.
                Me.m_Doctorname = Value
                DirtyFields.Item("Doctorname") = "Doctorname"
                AssignmentParams.Item("@param_Doctorname") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Additionalinformation As String
    Public Property Additionalinformation() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Additionalinformation
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The ExpressionParams check runs before the assignment. If it throws, the earlier
                ' value of Additionalinformation stays in the member and in AssignmentParams.
                If ExpressionParams.ContainsKey("@param_Additionalinformation") Then Throw New ExpressionFoundException("Additionalinformation")
                Me.m_Additionalinformation = Value
                DirtyFields.Item("Additionalinformation") = "Additionalinformation"
                AssignmentParams.Item("@param_Additionalinformation") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Creditcardnumber As String
    ''' <summary>
    ''' Held and saved as plain text in the member and in AssignmentParams like every other
    ''' field.
    ''' </summary>
    Public Property Creditcardnumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Creditcardnumber
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then Throw New ExpressionFoundException("Creditcardnumber")
                ' The value is stored as given. Spaces, dashes and leading zeros all stay in
                ' place, because nothing here removes or checks separators or digits.
                Me.m_Creditcardnumber = Value
                DirtyFields.Item("Creditcardnumber") = "Creditcardnumber"
                AssignmentParams.Item("@param_Creditcardnumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Creditcardinformation As String
    Public Property Creditcardinformation() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Creditcardinformation
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Creditcardinformation is separate from Creditcardnumber. Setting one does not
                ' fill or clear the other.
                If ExpressionParams.ContainsKey("@param_Creditcardinformation") Then Throw New ExpressionFoundException("Creditcardinformation")
                Me.m_Creditcardinformation = Value
                DirtyFields.Item("Creditcardinformation") = "Creditcardinformation"
                AssignmentParams.Item("@param_Creditcardinformation") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Transactionvalidity As Integer
    Public Property Transactionvalidity() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Transactionvalidity
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then Throw New ExpressionFoundException("Transactionvalidity")
                ' Any Integer is accepted. The setter has no list of allowed values.
                Me.m_Transactionvalidity = Value
                DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
                AssignmentParams.Item("@param_Transactionvalidity") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Cancelleddate As Date
    ''' <summary>
    ''' Cancelleddate and Cancelledtime are separate members. Marking a bill cancelled through
    ''' one does not set the other, nor Usercancelled or CancelRemark.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Cancelleddate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then Throw New ExpressionFoundException("Cancelleddate")
                ' The stored Date includes its time part. Setting Cancelleddate from Now also
                ' records the hours and minutes, even though Cancelledtime is a separate field.
                Me.m_Cancelleddate = Value
                DirtyFields.Item("Cancelleddate") = "Cancelleddate"
                AssignmentParams.Item("@param_Cancelleddate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Address As String
    Public Property Address() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Address
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Line breaks inside the text are kept as they are. The setter does not join or
                ' split address lines.
                If ExpressionParams.ContainsKey("@param_Address") Then Throw New ExpressionFoundException("Address")
                Me.m_Address = Value
                DirtyFields.Item("Address") = "Address"
                AssignmentParams.Item("@param_Address") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Amounttendered As Double
    ''' <summary>
    ''' Amounttendered is not compared with Billamount here, so any change due is not derived in
    ''' this class.
    ''' </summary>
    Public Property Amounttendered() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Amounttendered
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Amounttendered") Then Throw New ExpressionFoundException("Amounttendered")
                ' The tendered amount is stored whatever it is, even if it is smaller than
                ' Billamount.
                Me.m_Amounttendered = Value
                DirtyFields.Item("Amounttendered") = "Amounttendered"
                AssignmentParams.Item("@param_Amounttendered") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_OrderID As Integer
    ''' <summary>
    ''' OrderID is an Integer, OrderNumber a String and OrderDate a Date. They are three separate
    ''' fields, and setting one fills none of the others.
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_OrderID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderID") Then Throw New ExpressionFoundException("OrderID")
                Me.m_OrderID = Value
                DirtyFields.Item("OrderID") = "OrderID"
                AssignmentParams.Item("@param_OrderID") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Cardtype As Integer
    Public Property Cardtype() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Cardtype
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cardtype") Then Throw New ExpressionFoundException("Cardtype")
                ' The card type is a number. The setter accepts any Integer and does not check it
                ' against a list.
                Me.m_Cardtype = Value
                DirtyFields.Item("Cardtype") = "Cardtype"
                AssignmentParams.Item("@param_Cardtype") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Couponvalue As Double
    Public Property Couponvalue() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Couponvalue
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Couponvalue") Then Throw New ExpressionFoundException("Couponvalue")
                ' A coupon value is stored as given. It is not added to Splitcouponamt or compared
                ' with it.
                Me.m_Couponvalue = Value
                DirtyFields.Item("Couponvalue") = "Couponvalue"
                AssignmentParams.Item("@param_Couponvalue") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Margin As Double
    ''' <summary>
    ''' Margin is stored as given and not computed from any other member.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Margin
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                Me.m_Margin = Value
                DirtyFields.Item("Margin") = "Margin"
                AssignmentParams.Item("@param_Margin") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Usercancelled As String
    Public Property Usercancelled() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Usercancelled
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then Throw New ExpressionFoundException("Usercancelled")
                ' Setting Usercancelled does not mark the bill cancelled in any other field.
                ' Cancelleddate, Cancelledtime and CancelRemark keep their values until they are
                ' set as well.
                Me.m_Usercancelled = Value
                DirtyFields.Item("Usercancelled") = "Usercancelled"
                AssignmentParams.Item("@param_Usercancelled") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Cancelledtime As Date
    Public Property Cancelledtime() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Cancelledtime
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then Throw New ExpressionFoundException("Cancelledtime")
                ' Cancelledtime is a full Date, date part included, like Billtime. A value taken
                ' from Now keeps both.
                Me.m_Cancelledtime = Value
                DirtyFields.Item("Cancelledtime") = "Cancelledtime"
                AssignmentParams.Item("@param_Cancelledtime") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Namemodified As Integer
    ''' <summary>
    ''' Namemodified is an Integer, not a Boolean, so any whole number can be stored. The setter
    ''' does not limit it to 0 or 1.
    ''' </summary>
    Public Property Namemodified() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Namemodified
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Namemodified") Then Throw New ExpressionFoundException("Namemodified")
                Me.m_Namemodified = Value
                DirtyFields.Item("Namemodified") = "Namemodified"
                AssignmentParams.Item("@param_Namemodified") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Rstpercentage As Double
    ''' <summary>
    ''' Rstpercentage and Rstamount are independent members, and neither setter derives the
    ''' other.
    ''' </summary>
    Public Property Rstpercentage() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Rstpercentage
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rstpercentage") Then Throw New ExpressionFoundException("Rstpercentage")
                ' A rate of 5 and an amount of 40 can both be stored even if they do not agree
                ' with each other or with any bill total.
                Me.m_Rstpercentage = Value
                DirtyFields.Item("Rstpercentage") = "Rstpercentage"
                AssignmentParams.Item("@param_Rstpercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Rstamount As Double
    Public Property Rstamount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Rstamount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rstamount") Then Throw New ExpressionFoundException("Rstamount")
                Me.m_Rstamount = Value
                DirtyFields.Item("Rstamount") = "Rstamount"
                AssignmentParams.Item("@param_Rstamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Deliverytype As Integer
    ''' <summary>
    ''' The delivery type is a plain Integer code with no range check in the setter.
    ''' </summary>
    Public Property Deliverytype() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Deliverytype
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Deliverytype") Then Throw New ExpressionFoundException("Deliverytype")
                Me.m_Deliverytype = Value
                DirtyFields.Item("Deliverytype") = "Deliverytype"
                AssignmentParams.Item("@param_Deliverytype") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Patientname As String
    Public Property Patientname() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Patientname
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Patientname") Then Throw New ExpressionFoundException("Patientname")
                ' Patientname is independent of Customername. Setting one leaves the other
                ' unchanged.
                Me.m_Patientname = Value
                DirtyFields.Item("Patientname") = "Patientname"
                AssignmentParams.Item("@param_Patientname") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Deliveryperson As String
    Public Property Deliveryperson() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Deliveryperson
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Deliveryperson") Then Throw New ExpressionFoundException("Deliveryperson")
                ' The name is stored as text. No link to DeliverySalesRep, which is an Integer, is
                ' made here.
                Me.m_Deliveryperson = Value
                DirtyFields.Item("Deliveryperson") = "Deliveryperson"
                AssignmentParams.Item("@param_Deliveryperson") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Returnbillnumber As String
    ''' <summary>
    ''' Returnbillnumber is a String, while BillNumber is an Integer. Copying a bill number into it
    ''' needs a conversion, for example 105 becomes "105".
    ''' </summary>
    Public Property Returnbillnumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Returnbillnumber
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Returnbillnumber") Then Throw New ExpressionFoundException("Returnbillnumber")
                Me.m_Returnbillnumber = Value
                DirtyFields.Item("Returnbillnumber") = "Returnbillnumber"
                AssignmentParams.Item("@param_Returnbillnumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Returnbilldate As Date
    ''' <summary>
    ''' A Date member that is never set and never loaded holds Date.MinValue (1 January of year
    ''' 1). Code that reads it must treat that value as "not present".
    ''' </summary>
    Public Property Returnbilldate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Returnbilldate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Returnbilldate") Then Throw New ExpressionFoundException("Returnbilldate")
                ' Returnbilldate is stored on its own. Setting Returnbillnumber does not set it,
                ' and its Date.MinValue default can still be there.
                Me.m_Returnbilldate = Value
                DirtyFields.Item("Returnbilldate") = "Returnbilldate"
                AssignmentParams.Item("@param_Returnbilldate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargecode1 As String
    ''' <summary>
    ''' Charge slots 1 and 2 each keep a code, an amount and a percentage as separate members.
    ''' Filling one part of a slot does not fill the others.
    ''' </summary>
    Public Property Chargecode1() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargecode1
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargecode1") Then Throw New ExpressionFoundException("Chargecode1")
                ' Chargecode1 stores any text, including Nothing. The setter does not check it
                ' against Chargecode2 for duplicates.
                Me.m_Chargecode1 = Value
                DirtyFields.Item("Chargecode1") = "Chargecode1"
                AssignmentParams.Item("@param_Chargecode1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargeamount1 As Double
    ''' <summary>
    ''' Chargeamount1 and Chargepercentage1 are not linked here. A percentage of 5 on a bill of
    ''' 400 does not put 20 into Chargeamount1.
    ''' </summary>
    Public Property Chargeamount1() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargeamount1
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargeamount1") Then Throw New ExpressionFoundException("Chargeamount1")
                ' The amount is stored as given, even when Chargepercentage1 is also set and the
                ' two disagree.
                Me.m_Chargeamount1 = Value
                DirtyFields.Item("Chargeamount1") = "Chargeamount1"
                AssignmentParams.Item("@param_Chargeamount1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargepercentage1 As Double
    Public Property Chargepercentage1() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargepercentage1
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage1") Then Throw New ExpressionFoundException("Chargepercentage1")
                ' The percentage is not limited to 0 to 100, so 150 or -5 is stored as given.
                Me.m_Chargepercentage1 = Value
                DirtyFields.Item("Chargepercentage1") = "Chargepercentage1"
                AssignmentParams.Item("@param_Chargepercentage1") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargecode2 As String
    Public Property Chargecode2() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargecode2
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargecode2") Then Throw New ExpressionFoundException("Chargecode2")
                ' The second charge slot uses its own keys, such as "@param_Chargecode2". Writing
                ' slot 2 never changes the entries of slot 1.
                Me.m_Chargecode2 = Value
                DirtyFields.Item("Chargecode2") = "Chargecode2"
                AssignmentParams.Item("@param_Chargecode2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargeamount2 As Double
    Public Property Chargeamount2() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargeamount2
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargeamount2") Then Throw New ExpressionFoundException("Chargeamount2")
                ' Chargeamount2 is kept apart from Chargeamount1. Totals across the two slots are
                ' not worked out here.
                Me.m_Chargeamount2 = Value
                DirtyFields.Item("Chargeamount2") = "Chargeamount2"
                AssignmentParams.Item("@param_Chargeamount2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Chargepercentage2 As Double
    Public Property Chargepercentage2() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Chargepercentage2
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage2") Then Throw New ExpressionFoundException("Chargepercentage2")
                Me.m_Chargepercentage2 = Value
                DirtyFields.Item("Chargepercentage2") = "Chargepercentage2"
                AssignmentParams.Item("@param_Chargepercentage2") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Servicechargepercentage As Double
    ''' <summary>
    ''' Servicechargepercentage and Servicechargeamount are independent, with no calculation
    ''' between them in this class.
    ''' </summary>
    Public Property Servicechargepercentage() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Servicechargepercentage
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then Throw New ExpressionFoundException("Servicechargepercentage")
                ' The percentage is stored as given. Servicechargeamount keeps its old value until
                ' it is written as well.
                Me.m_Servicechargepercentage = Value
                DirtyFields.Item("Servicechargepercentage") = "Servicechargepercentage"
                AssignmentParams.Item("@param_Servicechargepercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Servicechargeamount As Double
    Public Property Servicechargeamount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Servicechargeamount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Servicechargeamount") Then Throw New ExpressionFoundException("Servicechargeamount")
                ' The amount is stored as given, whatever the percentage.
                Me.m_Servicechargeamount = Value
                DirtyFields.Item("Servicechargeamount") = "Servicechargeamount"
                AssignmentParams.Item("@param_Servicechargeamount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Lastsaledate As Date
    Public Property Lastsaledate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Lastsaledate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastsaledate") Then Throw New ExpressionFoundException("Lastsaledate")
                ' Lastsaledate is stored with its time part. An unset value stays at
                ' Date.MinValue.
                Me.m_Lastsaledate = Value
                DirtyFields.Item("Lastsaledate") = "Lastsaledate"
                AssignmentParams.Item("@param_Lastsaledate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Totalitems As Integer
    ''' <summary>
    ''' Totalitems is an Integer count while Totalquantity is a Double. Fractional quantities
    ''' fit only in Totalquantity.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Totalitems
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then Throw New ExpressionFoundException("Totalitems")
                ' A negative count is accepted, because the Integer has no range check here.
                Me.m_Totalitems = Value
                DirtyFields.Item("Totalitems") = "Totalitems"
                AssignmentParams.Item("@param_Totalitems") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Totalquantity As Double
    Public Property Totalquantity() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Totalquantity
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then Throw New ExpressionFoundException("Totalquantity")
                ' Fractional values such as 2.5 fit here because the member is a Double.
                Me.m_Totalquantity = Value
                DirtyFields.Item("Totalquantity") = "Totalquantity"
                AssignmentParams.Item("@param_Totalquantity") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Locationid As Integer
    Public Property Locationid() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Locationid
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                ' Any Integer is stored. The setter does not check that the location exists.
                Me.m_Locationid = Value
                DirtyFields.Item("Locationid") = "Locationid"
                AssignmentParams.Item("@param_Locationid") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_ROD As Single
    ''' <summary>
    ''' ROD is a Single, so it holds about seven significant digits. A value such as 1234567.89
    ''' is kept as roughly 1234568.
    ''' </summary>
    Public Property ROD() As Single
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            ' The getter returns the Single as held. A caller that widens it to Double sees the
            ' narrowed value, not the original decimal figure.
            Return Me.m_ROD
        End Get
        Set(ByVal Value As Single)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ROD") Then Throw New ExpressionFoundException("ROD")
                Me.m_ROD = Value
                DirtyFields.Item("ROD") = "ROD"
                ' The Single goes into AssignmentParams, so the precision lost in the member
                ' applies to what is saved as well.
                AssignmentParams.Item("@param_ROD") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Splitcashamt As Double
    ''' <summary>
    ''' The split payment amounts (cash, card, coupon, credit, cheque) are stored independently.
    ''' Nothing here checks that they add up to Billamount or that IsSplitPayment is True.
    ''' </summary>
    Public Property Splitcashamt() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Splitcashamt
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcashamt") Then Throw New ExpressionFoundException("Splitcashamt")
                ' Writing the cash part does not change any other split amount. A 300 bill paid
                ' 100 in cash and 200 by card needs both Splitcashamt and Splitcardamt set.
                Me.m_Splitcashamt = Value
                DirtyFields.Item("Splitcashamt") = "Splitcashamt"
                AssignmentParams.Item("@param_Splitcashamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Splitcardamt As Double
    Public Property Splitcardamt() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Splitcardamt
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcardamt") Then Throw New ExpressionFoundException("Splitcardamt")
                ' The card part is stored alone, with no check against Splitcashamt or Billamount.
                Me.m_Splitcardamt = Value
                DirtyFields.Item("Splitcardamt") = "Splitcardamt"
                AssignmentParams.Item("@param_Splitcardamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Splitcouponamt As Double
    Public Property Splitcouponamt() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Splitcouponamt
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcouponamt") Then Throw New ExpressionFoundException("Splitcouponamt")
                Me.m_Splitcouponamt = Value
                DirtyFields.Item("Splitcouponamt") = "Splitcouponamt"
                AssignmentParams.Item("@param_Splitcouponamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Splitcreditamt As Double
    Public Property Splitcreditamt() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Splitcreditamt
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcreditamt") Then Throw New ExpressionFoundException("Splitcreditamt")
                ' The credit part is stored as given. It is not added to OtherCredit or compared
                ' with it.
                Me.m_Splitcreditamt = Value
                DirtyFields.Item("Splitcreditamt") = "Splitcreditamt"
                AssignmentParams.Item("@param_Splitcreditamt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_AdjustedReturnValue As Double
    Public Property AdjustedReturnValue() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_AdjustedReturnValue
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then Throw New ExpressionFoundException("AdjustedReturnValue")
                ' The adjusted value is stored as given and not derived from Returnbillnumber or
                ' any amount.
                Me.m_AdjustedReturnValue = Value
                DirtyFields.Item("AdjustedReturnValue") = "AdjustedReturnValue"
                AssignmentParams.Item("@param_AdjustedReturnValue") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Totalsavings As Double
    Public Property Totalsavings() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Totalsavings
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalsavings") Then Throw New ExpressionFoundException("Totalsavings")
                ' Totalsavings is a plain stored figure. It is not summed from discounts here.
                Me.m_Totalsavings = Value
                DirtyFields.Item("Totalsavings") = "Totalsavings"
                AssignmentParams.Item("@param_Totalsavings") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_GrossAmount As Double
    ''' <summary>
    ''' GrossAmount and TaxAmount are not summed into Billamount here, and no setter in this
    ''' class recomputes any of the three.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_GrossAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                ' GrossAmount is stored as given. Setting it does not change Billamount or
                ' TaxAmount.
                Me.m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                AssignmentParams.Item("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_TaxAmount As Double
    Public Property TaxAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_TaxAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                ' TaxAmount does not follow from FirstSalesTax and SecondSalesTax. Each one is
                ' written separately.
                Me.m_TaxAmount = Value
                DirtyFields.Item("TaxAmount") = "TaxAmount"
                AssignmentParams.Item("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_DueDate As Date
    Public Property DueDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_DueDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then Throw New ExpressionFoundException("DueDate")
                ' DueDate is not worked out from BillDate. An unset value stays at Date.MinValue.
                Me.m_DueDate = Value
                DirtyFields.Item("DueDate") = "DueDate"
                AssignmentParams.Item("@param_DueDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_OrderNumber As String
    Public Property OrderNumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_OrderNumber
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then Throw New ExpressionFoundException("OrderNumber")
                ' OrderNumber keeps any text, including leading zeros, because it is a String.
                Me.m_OrderNumber = Value
                DirtyFields.Item("OrderNumber") = "OrderNumber"
                AssignmentParams.Item("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_OrderDate As Date
    Public Property OrderDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_OrderDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then Throw New ExpressionFoundException("OrderDate")
                ' OrderDate keeps its time part, like the other Date fields.
                Me.m_OrderDate = Value
                DirtyFields.Item("OrderDate") = "OrderDate"
                AssignmentParams.Item("@param_OrderDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BankCode As Integer
    Public Property BankCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_BankCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then Throw New ExpressionFoundException("BankCode")
                ' Any Integer is accepted. The bank is not looked up here.
                Me.m_BankCode = Value
                DirtyFields.Item("BankCode") = "BankCode"
                AssignmentParams.Item("@param_BankCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_OtherCredit As Double
    Public Property OtherCredit() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_OtherCredit
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OtherCredit") Then Throw New ExpressionFoundException("OtherCredit")
                ' OtherCredit and OtherDebit are separate fields. A net figure is not computed
                ' here.
                Me.m_OtherCredit = Value
                DirtyFields.Item("OtherCredit") = "OtherCredit"
                AssignmentParams.Item("@param_OtherCredit") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_OtherDebit As Double
    Public Property OtherDebit() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_OtherDebit
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OtherDebit") Then Throw New ExpressionFoundException("OtherDebit")
                Me.m_OtherDebit = Value
                DirtyFields.Item("OtherDebit") = "OtherDebit"
                AssignmentParams.Item("@param_OtherDebit") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_TotalFreeQty As Double
    Public Property TotalFreeQty() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_TotalFreeQty
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then Throw New ExpressionFoundException("TotalFreeQty")
                ' Fractional free quantities fit because the member is a Double.
                Me.m_TotalFreeQty = Value
                DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams.Item("@param_TotalFreeQty") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_FirstSalesAmount As Double
    ''' <summary>
    ''' The first and second sales amount and tax pairs are plain members with no calculation
    ''' between them or against TaxAmount.
    ''' </summary>
    Public Property FirstSalesAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_FirstSalesAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then Throw New ExpressionFoundException("FirstSalesAmount")
                ' The sales amount is stored alone and is not checked against GrossAmount.
                Me.m_FirstSalesAmount = Value
                DirtyFields.Item("FirstSalesAmount") = "FirstSalesAmount"
                AssignmentParams.Item("@param_FirstSalesAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_FirstSalesTax As Double
    Public Property FirstSalesTax() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_FirstSalesTax
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FirstSalesTax") Then Throw New ExpressionFoundException("FirstSalesTax")
                Me.m_FirstSalesTax = Value
                DirtyFields.Item("FirstSalesTax") = "FirstSalesTax"
                AssignmentParams.Item("@param_FirstSalesTax") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_SecondSalesAmount As Double
    Public Property SecondSalesAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_SecondSalesAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then Throw New ExpressionFoundException("SecondSalesAmount")
                ' The second pair uses its own keys, such as "@param_SecondSalesAmount". Writing
                ' it leaves the first pair untouched.
                Me.m_SecondSalesAmount = Value
                DirtyFields.Item("SecondSalesAmount") = "SecondSalesAmount"
                AssignmentParams.Item("@param_SecondSalesAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_SecondSalesTax As Double
    Public Property SecondSalesTax() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_SecondSalesTax
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SecondSalesTax") Then Throw New ExpressionFoundException("SecondSalesTax")
                Me.m_SecondSalesTax = Value
                DirtyFields.Item("SecondSalesTax") = "SecondSalesTax"
                AssignmentParams.Item("@param_SecondSalesTax") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_DivisionCode As String
    Public Property DivisionCode() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_DivisionCode
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                ' DivisionCode is a String, so a code such as "D01" is kept as text.
                Me.m_DivisionCode = Value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_DCProcessedTag As Boolean
    ''' <summary>
    ''' A Boolean member starts False and stays False if the loaded column is NULL. So "not
    ''' loaded" and "loaded as False" look the same.
    ''' </summary>
    Public Property DCProcessedTag() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_DCProcessedTag
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DCProcessedTag") Then Throw New ExpressionFoundException("DCProcessedTag")
                ' Writing False still marks the field dirty. Setting False on an object that
                ' already holds False includes DCProcessedTag in the next save.
                Me.m_DCProcessedTag = Value
                DirtyFields.Item("DCProcessedTag") = "DCProcessedTag"
                AssignmentParams.Item("@param_DCProcessedTag") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_ProductDiscountAmount As Double
    Public Property ProductDiscountAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_ProductDiscountAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then Throw New ExpressionFoundException("ProductDiscountAmount")
                ' ProductDiscountAmount is separate from Discountamount. Changing one leaves the
                ' other as it was.
                Me.m_ProductDiscountAmount = Value
                DirtyFields.Item("ProductDiscountAmount") = "ProductDiscountAmount"
                AssignmentParams.Item("@param_ProductDiscountAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_IsPickListGen As Boolean
    Public Property IsPickListGen() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_IsPickListGen
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsPickListGen") Then Throw New ExpressionFoundException("IsPickListGen")
                ' The flag is stored as given. Setting it does not depend on, or change,
                ' IsBatchLocked.
                Me.m_IsPickListGen = Value
                DirtyFields.Item("IsPickListGen") = "IsPickListGen"
                AssignmentParams.Item("@param_IsPickListGen") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_CreditNoteAmount As Double
    Public Property CreditNoteAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_CreditNoteAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then Throw New ExpressionFoundException("CreditNoteAmount")
                ' The credit note amount is stored alone and not netted against DebitNoteAmount.
                Me.m_CreditNoteAmount = Value
                DirtyFields.Item("CreditNoteAmount") = "CreditNoteAmount"
                AssignmentParams.Item("@param_CreditNoteAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_DebitNoteAmount As Double
    Public Property DebitNoteAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_DebitNoteAmount
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then Throw New ExpressionFoundException("DebitNoteAmount")
                Me.m_DebitNoteAmount = Value
                DirtyFields.Item("DebitNoteAmount") = "DebitNoteAmount"
                AssignmentParams.Item("@param_DebitNoteAmount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_StoreCode As Integer
    Public Property StoreCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_StoreCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_StoreCode") Then Throw New ExpressionFoundException("StoreCode")
                ' Any Integer is accepted for the store code.
                Me.m_StoreCode = Value
                DirtyFields.Item("StoreCode") = "StoreCode"
                AssignmentParams.Item("@param_StoreCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_CSTType As Integer
    Public Property CSTType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_CSTType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CSTType") Then Throw New ExpressionFoundException("CSTType")
                ' CSTType is a plain Integer with no range check.
                Me.m_CSTType = Value
                DirtyFields.Item("CSTType") = "CSTType"
                AssignmentParams.Item("@param_CSTType") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_PrintCount As Integer
    Public Property PrintCount() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_PrintCount
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                ' The count is not raised automatically. To record a print, a caller reads it and
                ' writes it back plus one, for example reading 2 and writing 3. Both the read and
                ' the write throw if IsAffected is True.
                Me.m_PrintCount = Value
                DirtyFields.Item("PrintCount") = "PrintCount"
                AssignmentParams.Item("@param_PrintCount") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_DeliverySalesRep As Integer
    Public Property DeliverySalesRep() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_DeliverySalesRep
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then Throw New ExpressionFoundException("DeliverySalesRep")
                ' DeliverySalesRep is an Integer code. It is separate from Salesmancode and from
                ' the Deliveryperson text.
                Me.m_DeliverySalesRep = Value
                DirtyFields.Item("DeliverySalesRep") = "DeliverySalesRep"
                AssignmentParams.Item("@param_DeliverySalesRep") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_IsBatchLocked As Boolean
    Public Property IsBatchLocked() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_IsBatchLocked
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then Throw New ExpressionFoundException("IsBatchLocked")
                ' The lock flag is only a stored Boolean here. Setting it does not stop later
                ' writes to any other property.
                Me.m_IsBatchLocked = Value
                DirtyFields.Item("IsBatchLocked") = "IsBatchLocked"
                AssignmentParams.Item("@param_IsBatchLocked") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_Remarks
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                ' Remarks is separate from CancelRemark. Writing one never fills the other.
                Me.m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_CheckFreeStockInBill As Boolean
    Public Property CheckFreeStockInBill() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_CheckFreeStockInBill
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then Throw New ExpressionFoundException("CheckFreeStockInBill")
                ' A Boolean stored as given. CheckBatchFreeStock is a separate field and is not
                ' set with it.
                Me.m_CheckFreeStockInBill = Value
                DirtyFields.Item("CheckFreeStockInBill") = "CheckFreeStockInBill"
                AssignmentParams.Item("@param_CheckFreeStockInBill") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_CheckBatchFreeStock As Boolean
    Public Property CheckBatchFreeStock() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_CheckBatchFreeStock
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then Throw New ExpressionFoundException("CheckBatchFreeStock")
                Me.m_CheckBatchFreeStock = Value
                DirtyFields.Item("CheckBatchFreeStock") = "CheckBatchFreeStock"
                AssignmentParams.Item("@param_CheckBatchFreeStock") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_AreaCode As Integer
    Public Property AreaCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_AreaCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then Throw New ExpressionFoundException("AreaCode")
                ' AreaCode is stored as any Integer, with no lookup.
                Me.m_AreaCode = Value
                DirtyFields.Item("AreaCode") = "AreaCode"
                AssignmentParams.Item("@param_AreaCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_ExciseDutyPercentage As Integer
    ''' <summary>
    ''' ExciseDutyPercentage is an Integer, so it cannot hold a fractional rate such as 12.5.
    ''' See the note in the loader for how such a value is converted.
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_ExciseDutyPercentage
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then Throw New ExpressionFoundException("ExciseDutyPercentage")
                ' Any conversion of a fractional rate happens before the setter runs. The member
                ' and the parameter only ever receive a whole number.
                Me.m_ExciseDutyPercentage = Value
                DirtyFields.Item("ExciseDutyPercentage") = "ExciseDutyPercentage"
                AssignmentParams.Item("@param_ExciseDutyPercentage") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_AckConfirmationdate As Date
    Public Property AckConfirmationdate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_AckConfirmationdate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then Throw New ExpressionFoundException("AckConfirmationdate")
                ' The confirmation date and AckConfirmationUser are independent fields. Each has
                ' to be written on its own.
                Me.m_AckConfirmationdate = Value
                DirtyFields.Item("AckConfirmationdate") = "AckConfirmationdate"
                AssignmentParams.Item("@param_AckConfirmationdate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_AckConfirmationUser As String
    Public Property AckConfirmationUser() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_AckConfirmationUser
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then Throw New ExpressionFoundException("AckConfirmationUser")
                Me.m_AckConfirmationUser = Value
                DirtyFields.Item("AckConfirmationUser") = "AckConfirmationUser"
                AssignmentParams.Item("@param_AckConfirmationUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BatchReleasedDate As Date
    Public Property BatchReleasedDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_BatchReleasedDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then Throw New ExpressionFoundException("BatchReleasedDate")
                ' The release date is stored with its time part. BatchReleasedUser is not set with
                ' it.
                Me.m_BatchReleasedDate = Value
                DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams.Item("@param_BatchReleasedDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BatchReleasedUser As String
    Public Property BatchReleasedUser() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_BatchReleasedUser
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then Throw New ExpressionFoundException("BatchReleasedUser")
                Me.m_BatchReleasedUser = Value
                DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams.Item("@param_BatchReleasedUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_FAUpdatedStatus As Boolean
    Public Property FAUpdatedStatus() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_FAUpdatedStatus
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then Throw New ExpressionFoundException("FAUpdatedStatus")
                ' FAUpdatedStatus and FACancelledStatus are separate flags. Both can be True at
                ' the same time, because nothing here makes them exclude each other.
                Me.m_FAUpdatedStatus = Value
                DirtyFields.Item("FAUpdatedStatus") = "FAUpdatedStatus"
                AssignmentParams.Item("@param_FAUpdatedStatus") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_FACancelledStatus As Boolean
    Public Property FACancelledStatus() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_FACancelledStatus
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then Throw New ExpressionFoundException("FACancelledStatus")
                Me.m_FACancelledStatus = Value
                DirtyFields.Item("FACancelledStatus") = "FACancelledStatus"
                AssignmentParams.Item("@param_FACancelledStatus") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_IssuedDate As Date
    Public Property IssuedDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_IssuedDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then Throw New ExpressionFoundException("IssuedDate")
                ' IssuedDate and IssuedUser are written independently, like the other date and
                ' user pairs.
                Me.m_IssuedDate = Value
                DirtyFields.Item("IssuedDate") = "IssuedDate"
                AssignmentParams.Item("@param_IssuedDate") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_IssuedUser As String
    Public Property IssuedUser() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_IssuedUser
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuedUser") Then Throw New ExpressionFoundException("IssuedUser")
                Me.m_IssuedUser = Value
                DirtyFields.Item("IssuedUser") = "IssuedUser"
                AssignmentParams.Item("@param_IssuedUser") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_ShiftNumber As Integer
    Public Property ShiftNumber() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_ShiftNumber
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then Throw New ExpressionFoundException("ShiftNumber")
                ' The shift number is any Integer. No check is made against a list of shifts.
                Me.m_ShiftNumber = Value
                DirtyFields.Item("ShiftNumber") = "ShiftNumber"
                AssignmentParams.Item("@param_ShiftNumber") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_SplitChequeAmt As Double
    Public Property SplitChequeAmt() As Double
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_SplitChequeAmt
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then Throw New ExpressionFoundException("SplitChequeAmt")
                ' The cheque part joins the other split amounts. Like them, it is not summed or
                ' compared with Billamount.
                Me.m_SplitChequeAmt = Value
                DirtyFields.Item("SplitChequeAmt") = "SplitChequeAmt"
                AssignmentParams.Item("@param_SplitChequeAmt") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_BillMode As Byte
    ''' <summary>
    ''' BillMode is a Byte, so only 0 to 255 fit. Assigning a larger Integer expression to it
    ''' fails at conversion before the setter runs.
    ''' </summary>
    Public Property BillMode() As Byte
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_BillMode
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillMode") Then Throw New ExpressionFoundException("BillMode")
                Me.m_BillMode = Value
                DirtyFields.Item("BillMode") = "BillMode"
                ' The Byte is stored under "@param_BillMode", so the 0 to 255 range also limits
                ' what is saved.
                AssignmentParams.Item("@param_BillMode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_CancelRemark As String
    Public Property CancelRemark() As String
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_CancelRemark
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then Throw New ExpressionFoundException("CancelRemark")
                ' CancelRemark is stored as given. It is not required to match Usercancelled or
                ' any cancel date.
                Me.m_CancelRemark = Value
                DirtyFields.Item("CancelRemark") = "CancelRemark"
                AssignmentParams.Item("@param_CancelRemark") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_IsSplitPayment As Boolean
    ''' <summary>
    ''' IsSplitPayment is not set automatically when a Split amount is non-zero. It must be set
    ''' on its own.
    ''' </summary>
    Public Property IsSplitPayment() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_IsSplitPayment
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsSplitPayment") Then Throw New ExpressionFoundException("IsSplitPayment")
                ' Writing False still marks the field dirty, even when every split amount is
                ' non-zero.
                Me.m_IsSplitPayment = Value
                DirtyFields.Item("IsSplitPayment") = "IsSplitPayment"
                AssignmentParams.Item("@param_IsSplitPayment") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

    ' Read-write property
    Private m_SalesRepCustomerCode As Integer
    Public Property SalesRepCustomerCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSaleInformationException
            Return Me.m_SalesRepCustomerCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then Throw New ExpressionFoundException("SalesRepCustomerCode")
                ' SalesRepCustomerCode is an Integer, while Customercode is a String. A code read
                ' from one needs a conversion before it can go into the other.
                Me.m_SalesRepCustomerCode = Value
                DirtyFields.Item("SalesRepCustomerCode") = "SalesRepCustomerCode"
                AssignmentParams.Item("@param_SalesRepCustomerCode") = Value
            Else
                Throw New NoCurrentSaleInformationException
            End If
        End Set
    End Property

#End Region

#Region " Query Functionalities "
    ''' <summary>
    ''' Builds the record on the given connection, with no row condition. Transaction is
    ''' optional; when it is Nothing, it is passed to the base as Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor must run first; Visual Basic requires MyBase.New to be the
        ' first statement.
        MyBase.New(Connection, Transaction)
        ' Assigned only after the base constructor returns. Anything the base constructor
        ' itself does runs before Table holds "SaleInformation".
        Table = "SaleInformation"
    End Sub

    ''' <summary>
    ''' Builds the record for the rows that match Condition. IsLockRequired defaults to False
    ''' and, like Condition, is handed to the base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This overload passes Condition and IsLockRequired to the base. The other passes only the
        ' connection and transaction, so which base constructor runs depends on which of the two a
        ' derived class calls.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Again set after the base constructor has returned, so the base constructor runs
        ' before this name is in place.
        Table = "SaleInformation"
    End Sub

    ''' <summary>
    ''' Copies one row from Reader straight into the private members. It bypasses the property
    ''' setters, so loading marks nothing in DirtyFields or AssignmentParams and skips the
    ''' IsAffected and ExpressionParams checks. The reader must already be positioned on a row,
    ''' because this method never calls Read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Members are filled in order. If a conversion fails partway, the members before it
        ' already hold the new row and those after it keep their old values.
        Try
            ' Every column named below must be present in the reader. GetOrdinal throws for an
            ' unknown name, so a query that leaves out even one column fails the whole load.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                ' A NULL column is skipped, not reset. On a reused object the member keeps the
                ' value from the previous row; on a new object it keeps the type default (0,
                ' Nothing, False or Date.MinValue).
                Me.m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            ' IsDBNull and GetValue each look up the ordinal by name. The column's position in the
            ' query does not matter, only its name.
            If Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False Then
                ' The Integer conversion throws OverflowException for a stored value outside
                ' -2,147,483,648 to 2,147,483,647.
                Me.m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If
            ' For a Date member a NULL is skipped, so a new object keeps Date.MinValue here rather
            ' than any real date.
            If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then
                ' The column must hold a date or a value convertible to Date; anything else
                ' throws InvalidCastException here.
                Me.m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            End If
            ' A text column holding "105" converts to 105, while "10A" throws InvalidCastException
            ' and stops the load at this column.
            If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
                Me.m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then
                ' The String conversion also accepts numeric columns and turns them into text,
                ' for example 42 becomes "42".
                Me.m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            ' The String conversion does not trim. A fixed-width column padded with spaces loads
            ' with those spaces still in the member.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            ' Billtime receives the full value the reader returns, date part included. Nothing
            ' here removes the date.
            If Reader.IsDBNull(Reader.GetOrdinal("Billtime")) = False Then
                Me.m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False Then
                ' A decimal column converted to Double can lose digits past about fifteen
                ' significant figures.
                Me.m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If
            ' A decimal 12.50 arrives as the Double 12.5. Many decimal fractions, such as 0.1,
            ' have no exact Double form and load as the nearest Double.
            If Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) = False Then
                Me.m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Billamount")) = False Then
                Me.m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")), Double)
            End If
            ' A fractional value is rounded to the nearest integer, with ties going to the even
            ' number: 7.5 becomes 8 and 6.5 becomes 6.
            If Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) = False Then
                Me.m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Username")) = False Then
                Me.m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            End If
            ' A numeric column loads as its text form, so any leading zeros it had as text are
            ' lost if the column is numeric.
            If Reader.IsDBNull(Reader.GetOrdinal("Customercode")) = False Then
                Me.m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Customername")) = False Then
                Me.m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
            End If
            ' A NULL Doctorcode on a new object leaves 0, which cannot be told apart from a stored
            ' 0.
            If Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) = False Then
                Me.m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) = False Then
                Me.m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) = False Then
                Me.m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) = False Then
                Me.m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) = False Then
                Me.m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")), String)
            End If
            ' An Integer member receives the value after conversion. A value outside the Integer
            ' range stops the load with OverflowException, and every member read before this one
            ' keeps the new row.
            If Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) = False Then
                Me.m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) = False Then
                Me.m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Address")) = False Then
                Me.m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) = False Then
                Me.m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")), Double)
            End If
            ' Because loading bypasses the setters, OrderID is filled even when IsAffected is True
            ' and even when an expression is bound to "@param_OrderID".
            If Reader.IsDBNull(Reader.GetOrdinal("OrderID")) = False Then
                Me.m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) = False Then
                Me.m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) = False Then
                Me.m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Margin")) = False Then
                Me.m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) = False Then
                Me.m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) = False Then
                Me.m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
            End If
            ' If this column holds a bit value, True converts to -1, not 1, and False converts to
            ' 0.
            If Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) = False Then
                Me.m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) = False Then
                Me.m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) = False Then
                Me.m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) = False Then
                Me.m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Patientname")) = False Then
                Me.m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) = False Then
                Me.m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) = False Then
                Me.m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")), String)
            End If
            ' A NULL Returnbilldate on a reused object keeps the previous row's date. A bill
            ' without a return can then show an earlier bill's return date.
            If Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) = False Then
                Me.m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) = False Then
                Me.m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")), String)
            End If
            ' The amount and the percentage of a charge slot load separately. A NULL in one keeps
            ' the old value while the other takes the new one.
            If Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) = False Then
                Me.m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) = False Then
                Me.m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) = False Then
                Me.m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) = False Then
                Me.m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) = False Then
                Me.m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) = False Then
                Me.m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) = False Then
                Me.m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) = False Then
                Me.m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")), Date)
            End If
            ' Totalitems converts to Integer, so a stored 3.5 rounds to 4. Totalquantity keeps the
            ' fraction.
            If Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) = False Then
                Me.m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) = False Then
                Me.m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then
                Me.m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ROD")) = False Then
                ' Narrowed to Single, so a stored 1234567.89 arrives as about 1234568.
                Me.m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) = False Then
                Me.m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) = False Then
                Me.m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) = False Then
                Me.m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) = False Then
                Me.m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) = False Then
                Me.m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) = False Then
                Me.m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")), Double)
            End If
            ' GrossAmount, TaxAmount and Billamount load as stored. No total is checked or
            ' recomputed during the load.
            If Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False Then
                Me.m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) = False Then
                Me.m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DueDate")) = False Then
                Me.m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) = False Then
                Me.m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) = False Then
                Me.m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BankCode")) = False Then
                Me.m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) = False Then
                Me.m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) = False Then
                Me.m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) = False Then
                Me.m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) = False Then
                Me.m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) = False Then
                Me.m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) = False Then
                Me.m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) = False Then
                Me.m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then
                Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")) = False Then
                ' A bit column arrives as Boolean. A numeric column also converts, with any
                ' non-zero value becoming True.
                Me.m_DCProcessedTag = CType(Reader.GetValue(Reader.GetOrdinal("DCProcessedTag")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) = False Then
                Me.m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")), Double)
            End If
            ' A text column has to hold text the Boolean conversion accepts, such as "True". Other
            ' text throws InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) = False Then
                Me.m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) = False Then
                Me.m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) = False Then
                Me.m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) = False Then
                Me.m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CSTType")) = False Then
                Me.m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
            End If
            ' PrintCount loads as stored. Loading does not raise the count.
            If Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) = False Then
                Me.m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) = False Then
                Me.m_DeliverySalesRep = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) = False Then
                Me.m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) = False Then
                Me.m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) = False Then
                Me.m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) = False Then
                Me.m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) = False Then
                ' If this column holds a non-integer value, the Integer conversion rounds to
                ' the nearest even integer on a tie. For example, 12.5 becomes 12 and 13.5
                ' becomes 14.
                Me.m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")), Integer)
            End If
            ' A Date loaded from text is parsed during the conversion, so the text's format
            ' decides whether it loads or throws InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) = False Then
                Me.m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) = False Then
                Me.m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) = False Then
                Me.m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) = False Then
                Me.m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) = False Then
                Me.m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) = False Then
                Me.m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) = False Then
                Me.m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) = False Then
                Me.m_IssuedUser = CType(Reader.GetValue(Reader.GetOrdinal("IssuedUser")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) = False Then
                Me.m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) = False Then
                Me.m_SplitChequeAmt = CType(Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillMode")) = False Then
                ' The Byte conversion throws OverflowException for a stored value below 0 or
                ' above 255, for example 300.
                Me.m_BillMode = CType(Reader.GetValue(Reader.GetOrdinal("BillMode")), Byte)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) = False Then
                Me.m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            End If
            ' IsSplitPayment loads on its own, whatever the split amounts hold.
            If Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) = False Then
                Me.m_IsSplitPayment = CType(Reader.GetValue(Reader.GetOrdinal("IsSplitPayment")), Boolean)
            End If
            ' This is the last column read. An override that calls the base version first reads
            ' its own columns only after every column here has loaded without error.
            If Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) = False Then
                Me.m_SalesRepCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode")), Integer)
            End If
        Catch ex As System.Exception
            ' Every failure in the load, whether a missing column, a bad cast or an overflow,
            ' reaches the caller. No partial-load flag is set first.
            Throw ex
        End Try
    End Sub
#End Region

End Class
