#Region "Generated Code Region - EntityFields"

''' <summary>
''' Class defining the H_SaleInformation Entity for the H_SaleInformation database table.
''' </summary>
<Serializable()> _
Public MustInherit Class Generich_SaleInformation

    Inherits Fennoren.GenericWrapper

#Region "Class Level Private Variables"

    'Private variables defining the Fields of the table
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Because the class is marked Serializable, these private member names are part of its
    ''' serialized form. Renaming one means data serialized under the old name no longer maps onto
    ''' the member. Apart from the strings, every member is a value type, so none can hold Nothing.
    ''' </summary>
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' A Date member that was never loaded or assigned holds 1/1/0001 00:00. A NULL BillDate read
    ''' into a fresh instance looks exactly the same.
    ''' </summary>
    Private m_BillDate As Date
    Private m_BillNumber As Integer
    ''' <summary>
    ''' String members start as Nothing, not as empty text, until a non-NULL value is loaded or a
    ''' value is assigned.
    ''' </summary>
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_Billtime As Date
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
    Private m_Cancelledtime As Date
    Private m_Namemodified As Integer
    Private m_Rstpercentage As Double
    Private m_Rstamount As Double
    Private m_Deliverytype As Integer
    Private m_Patientname As String
    Private m_Deliveryperson As String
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
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    ''' <summary>
    ''' ROD is the only Single member and keeps about seven significant digits. For example,
    ''' 1234567.89 is held as 1234568.
    ''' </summary>
    Private m_ROD As Single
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
    ''' Boolean members start as False. After a load into a fresh instance, a NULL flag and a stored
    ''' False cannot be told apart.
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
    ''' ExciseDutyPercentage is an Integer, so it holds only whole percentages.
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
    ''' BillMode is a Byte, so it holds only 0 through 255.
    ''' </summary>
    Private m_BillMode As Byte
    Private m_CancelRemark As String
    Private m_IsSplitPayment As Boolean
    Private m_SalesRepCustomerCode As Integer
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
    ''' POGroupID is the only Long member. Its range reaches about 9.22 × 10^18 either side of zero.
    ''' </summary>
    Private m_POGroupID As Long
#End Region

#Region "Class Property Declarations"

    ''' <summary>                  
    ''' Property that defines the table field SeriesTransID in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' Every getter and setter in this class starts with the same gate. While IsAffected is
            ' True, no value is returned, not even one loaded earlier.
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                ' This is the only way out of the getter while IsAffected is True. The member is
                ' not read.
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            ' The IsAffected check runs before the expression check. With IsAffected True, the
            ' caller gets NoCurrentH_SaleInformationException even if an expression is also
            ' registered for the field.
            If IsAffected = False Then
                ' The key here must be the exact text used for AssignmentParams below: "@param_"
                ' plus the field name. If the two differed, this check would miss a registered
                ' expression and the plain value would still be stored.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                Else
                    ' Nothing has changed before this line. A rejected set leaves the member,
                    ' DirtyFields and AssignmentParams exactly as they were.
                    m_SeriesTransID = value
                    ' The field is marked dirty even when value equals the current one. Key and
                    ' value are both the bare field name. Because the entry is assigned by key, a
                    ' repeated set leaves a single entry instead of failing on a duplicate.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' AssignmentParams receives the same value just stored in the member, so the
                    ' getter and the parameter agree. A later set replaces this entry's value.
                    AssignmentParams("@param_SeriesTransID") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field TerminalNumber in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            ' The getter has no side effects. It never marks a field dirty and never touches
            ' AssignmentParams.
            If IsAffected = False Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("TerminalNumber")
                Else
                    ' Setting TerminalNumber to 0 still marks it dirty. A NULL column loaded into
                    ' a fresh instance also reads as 0 here.
                    m_TerminalNumber = value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BillDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If IsAffected = False Then
                ' Returns 1/1/0001 if no non-NULL BillDate has been loaded or assigned.
                Return m_BillDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BillDate")
                Else
                    ' The Date is stored whole, time of day included. Nothing here strips the time
                    ' part.
                    m_BillDate = value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BillNumber in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_BillNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BillNumber")
                Else
                    ' No range or uniqueness check happens here. A negative or repeated BillNumber
                    ' is stored and passed to AssignmentParams unchanged.
                    m_BillNumber = value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BNumber in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property BNumber() As String
        Get
            If IsAffected = False Then
                ' May return Nothing when the column was NULL on load or Nothing was assigned.
                Return m_BNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BNumber")
                Else
                    ' Both Nothing and empty text are accepted. Nothing is placed into
                    ' AssignmentParams as it is.
                    m_BNumber = value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SeriesName in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                Else
                    ' No trimming or length check is applied. The text goes into AssignmentParams
                    ' exactly as given.
                    m_SeriesName = value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Billtime in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property Billtime() As Date
        Get
            If IsAffected = False Then
                Return m_Billtime
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billtime") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Billtime")
                Else
                    ' Billtime is a member separate from BillDate. Setting one changes neither the
                    ' other's member nor its dirty entry.
                    m_Billtime = value
                    DirtyFields("Billtime") = "Billtime"
                    AssignmentParams("@param_Billtime") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Discountamount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If IsAffected = False Then
                Return m_Discountamount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Discountamount")
                Else
                    ' No validation is applied to the Double. Negative values, zero and NaN are
                    ' all stored as given.
                    m_Discountamount = value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Discountpercentage in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If IsAffected = False Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Discountpercentage")
                Else
                    ' Discountpercentage is stored independently of Discountamount. Changing one
                    ' never recalculates the other in this class.
                    m_Discountpercentage = value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams("@param_Discountpercentage") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Billamount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Billamount() As Double
        Get
            If IsAffected = False Then
                Return m_Billamount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billamount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Billamount")
                Else
                    ' Billamount is not derived from any other member here. Whatever is assigned
                    ' is kept, even if the line amounts would total differently.
                    m_Billamount = value
                    DirtyFields("Billamount") = "Billamount"
                    AssignmentParams("@param_Billamount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Salesmancode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If IsAffected = False Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Salesmancode")
                Else
                    ' Salesmancode is an Integer, so a code like 00123 is held as 123.
                    m_Salesmancode = value
                    DirtyFields("Salesmancode") = "Salesmancode"
                    AssignmentParams("@param_Salesmancode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Username in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Username() As String
        Get
            If IsAffected = False Then
                Return m_Username
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Username")
                Else
                    ' If the Username column is renamed, three strings change together with the
                    ' property: the dirty entry uses the bare name, and the parameter key and the
                    ' expression check use the "@param_" form.
                    m_Username = value
                    DirtyFields("Username") = "Username"
                    AssignmentParams("@param_Username") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Customercode in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Customercode() As String
        Get
            If IsAffected = False Then
                Return m_Customercode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Customercode")
                Else
                    ' Customercode is text, unlike Salesmancode and Doctorcode, so leading zeros
                    ' in a value such as 00123 are kept.
                    m_Customercode = value
                    DirtyFields("Customercode") = "Customercode"
                    AssignmentParams("@param_Customercode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Customername in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Customername() As String
        Get
            If IsAffected = False Then
                Return m_Customername
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customername") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Customername")
                Else
                    ' A value that only differs in case or spacing from the current one still
                    ' counts as a change and is marked dirty.
                    m_Customername = value
                    DirtyFields("Customername") = "Customername"
                    AssignmentParams("@param_Customername") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Doctorcode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Doctorcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Doctorcode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Doctorcode")
                Else
                    ' Doctorcode is an Integer, unlike Customercode, so a code typed as 00123 is
                    ' held as 123.
                    m_Doctorcode = value
                    DirtyFields("Doctorcode") = "Doctorcode"
                    AssignmentParams("@param_Doctorcode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Doctorname in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Doctorname() As String
        Get
            If IsAffected = False Then
                Return m_Doctorname
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Doctorname") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Doctorname")
                Else
                    ' No lookup ties Doctorname to Doctorcode here. Either can be set without the
                    ' other.
                    m_Doctorname = value
                    DirtyFields("Doctorname") = "Doctorname"
                    AssignmentParams("@param_Doctorname") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Additionalinformation in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Additionalinformation() As String
        Get
            If IsAffected = False Then
                Return m_Additionalinformation
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Additionalinformation") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Additionalinformation")
                Else
                    ' Free text of any length is accepted at this point. Nothing here applies a
                    ' column-size limit.
                    m_Additionalinformation = value
                    DirtyFields("Additionalinformation") = "Additionalinformation"
                    AssignmentParams("@param_Additionalinformation") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Creditcardnumber in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Creditcardnumber() As String
        Get
            If IsAffected = False Then
                Return m_Creditcardnumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Creditcardnumber")
                Else
                    ' The value is kept as text, so spaces or separators inside it are stored as
                    ' given.
                    m_Creditcardnumber = value
                    DirtyFields("Creditcardnumber") = "Creditcardnumber"
                    AssignmentParams("@param_Creditcardnumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Creditcardinformation in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Creditcardinformation() As String
        Get
            If IsAffected = False Then
                Return m_Creditcardinformation
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Creditcardinformation") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Creditcardinformation")
                Else
                    ' Stored independently of Creditcardnumber. Setting one never clears or
                    ' changes the other.
                    m_Creditcardinformation = value
                    DirtyFields("Creditcardinformation") = "Creditcardinformation"
                    AssignmentParams("@param_Creditcardinformation") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Transactionvalidity in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If IsAffected = False Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
                Else
                    ' Transactionvalidity is a plain Integer. This setter enforces no set of
                    ' allowed values.
                    m_Transactionvalidity = value
                    DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams("@param_Transactionvalidity") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Cancelleddate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If IsAffected = False Then
                ' Returns 1/1/0001 for a record whose Cancelleddate column was NULL when loaded
                ' into a fresh instance, since a Date cannot be Nothing.
                Return m_Cancelleddate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Cancelleddate")
                Else
                    ' To clear a cancellation date, a caller can only assign some Date value. This
                    ' setter offers no way to store NULL.
                    m_Cancelleddate = value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams("@param_Cancelleddate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Address in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Address() As String
        Get
            If IsAffected = False Then
                Return m_Address
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Address")
                Else
                    ' Multi-line text is stored as given, line breaks included.
                    m_Address = value
                    DirtyFields("Address") = "Address"
                    AssignmentParams("@param_Address") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Amounttendered in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Amounttendered() As Double
        Get
            If IsAffected = False Then
                Return m_Amounttendered
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Amounttendered") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Amounttendered")
                Else
                    ' Amounttendered is not compared with Billamount here. A value lower, equal or
                    ' higher is accepted.
                    m_Amounttendered = value
                    DirtyFields("Amounttendered") = "Amounttendered"
                    AssignmentParams("@param_Amounttendered") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field OrderID in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            If IsAffected = False Then
                Return m_OrderID
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderID") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("OrderID")
                Else
                    ' OrderID is an Integer, while OrderNumber is a separate String member.
                    ' Setting one does not fill in the other.
                    m_OrderID = value
                    DirtyFields("OrderID") = "OrderID"
                    AssignmentParams("@param_OrderID") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Cardtype in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Cardtype() As Integer
        Get
            If IsAffected = False Then
                Return m_Cardtype
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cardtype") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Cardtype")
                Else
                    ' Cardtype is an Integer code, and no range is enforced here.
                    m_Cardtype = value
                    DirtyFields("Cardtype") = "Cardtype"
                    AssignmentParams("@param_Cardtype") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Couponvalue in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Couponvalue() As Double
        Get
            If IsAffected = False Then
                Return m_Couponvalue
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Couponvalue") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Couponvalue")
                Else
                    ' A coupon value of 0 is still a real assignment. It marks the field dirty
                    ' just like any other value.
                    m_Couponvalue = value
                    DirtyFields("Couponvalue") = "Couponvalue"
                    AssignmentParams("@param_Couponvalue") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Margin in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Margin() As Double
        Get
            If IsAffected = False Then
                Return m_Margin
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Margin")
                Else
                    ' Margin is stored as given. Nothing in this class computes it from cost or
                    ' sale amounts.
                    m_Margin = value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Usercancelled in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If IsAffected = False Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Usercancelled")
                Else
                    ' Stored independently of Cancelleddate and Cancelledtime. Setting the user
                    ' does not stamp either date.
                    m_Usercancelled = value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams("@param_Usercancelled") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Cancelledtime in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If IsAffected = False Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Cancelledtime")
                Else
                    ' Cancelledtime is its own Date member. Assigning it leaves Cancelleddate
                    ' untouched.
                    m_Cancelledtime = value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams("@param_Cancelledtime") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Namemodified in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Namemodified() As Integer
        Get
            If IsAffected = False Then
                Return m_Namemodified
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Namemodified") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Namemodified")
                Else
                    ' Namemodified is an Integer, not a Boolean, so values other than 0 and 1 are
                    ' accepted.
                    m_Namemodified = value
                    DirtyFields("Namemodified") = "Namemodified"
                    AssignmentParams("@param_Namemodified") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Rstpercentage in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Rstpercentage() As Double
        Get
            If IsAffected = False Then
                Return m_Rstpercentage
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rstpercentage") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Rstpercentage")
                Else
                    ' Rstpercentage is stored independently of Rstamount. Neither is recalculated
                    ' from the other.
                    m_Rstpercentage = value
                    DirtyFields("Rstpercentage") = "Rstpercentage"
                    AssignmentParams("@param_Rstpercentage") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Rstamount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Rstamount() As Double
        Get
            If IsAffected = False Then
                Return m_Rstamount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rstamount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Rstamount")
                Else
                    ' A negative Rstamount is accepted, since the Double is not range-checked.
                    m_Rstamount = value
                    DirtyFields("Rstamount") = "Rstamount"
                    AssignmentParams("@param_Rstamount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Deliverytype in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Deliverytype() As Integer
        Get
            If IsAffected = False Then
                Return m_Deliverytype
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Deliverytype") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Deliverytype")
                Else
                    ' Deliverytype is an Integer code. Any value in the Integer range is accepted.
                    m_Deliverytype = value
                    DirtyFields("Deliverytype") = "Deliverytype"
                    AssignmentParams("@param_Deliverytype") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Patientname in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Patientname() As String
        Get
            If IsAffected = False Then
                Return m_Patientname
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Patientname") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Patientname")
                Else
                    ' Stored independently of Customername. Setting one does not copy into the
                    ' other.
                    m_Patientname = value
                    DirtyFields("Patientname") = "Patientname"
                    AssignmentParams("@param_Patientname") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Deliveryperson in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Deliveryperson() As String
        Get
            If IsAffected = False Then
                Return m_Deliveryperson
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Deliveryperson") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Deliveryperson")
                Else
                    ' Deliveryperson is free text, distinct from the Integer DeliverySalesRep
                    ' member.
                    m_Deliveryperson = value
                    DirtyFields("Deliveryperson") = "Deliveryperson"
                    AssignmentParams("@param_Deliveryperson") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Returnbillnumber in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Returnbillnumber() As String
        Get
            If IsAffected = False Then
                Return m_Returnbillnumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Returnbillnumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Returnbillnumber")
                Else
                    ' Returnbillnumber is a String, while BillNumber is an Integer, so the two
                    ' hold different kinds of value.
                    m_Returnbillnumber = value
                    DirtyFields("Returnbillnumber") = "Returnbillnumber"
                    AssignmentParams("@param_Returnbillnumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Returnbilldate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property Returnbilldate() As Date
        Get
            If IsAffected = False Then
                Return m_Returnbilldate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Returnbilldate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Returnbilldate")
                Else
                    ' Assigning a Returnbilldate does not require Returnbillnumber to be set, and
                    ' neither is checked against the other.
                    m_Returnbilldate = value
                    DirtyFields("Returnbilldate") = "Returnbilldate"
                    AssignmentParams("@param_Returnbilldate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargecode1 in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Chargecode1() As String
        Get
            If IsAffected = False Then
                Return m_Chargecode1
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargecode1") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargecode1")
                Else
                    ' Chargecode1 pairs by name with Chargeamount1 and Chargepercentage1, but each
                    ' is set and tracked on its own.
                    m_Chargecode1 = value
                    DirtyFields("Chargecode1") = "Chargecode1"
                    AssignmentParams("@param_Chargecode1") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargeamount1 in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Chargeamount1() As Double
        Get
            If IsAffected = False Then
                Return m_Chargeamount1
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargeamount1") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargeamount1")
                Else
                    ' Chargeamount1 is not derived from Chargepercentage1 here. Both can be set to
                    ' values that do not agree.
                    m_Chargeamount1 = value
                    DirtyFields("Chargeamount1") = "Chargeamount1"
                    AssignmentParams("@param_Chargeamount1") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargepercentage1 in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Chargepercentage1() As Double
        Get
            If IsAffected = False Then
                Return m_Chargepercentage1
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage1") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargepercentage1")
                Else
                    ' A percentage of 12.5 is stored as 12.5. The Double keeps fractional
                    ' percentages.
                    m_Chargepercentage1 = value
                    DirtyFields("Chargepercentage1") = "Chargepercentage1"
                    AssignmentParams("@param_Chargepercentage1") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargecode2 in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Chargecode2() As String
        Get
            If IsAffected = False Then
                Return m_Chargecode2
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargecode2") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargecode2")
                Else
                    ' Chargecode2 is tracked separately from Chargecode1. The same code may be
                    ' assigned to both.
                    m_Chargecode2 = value
                    DirtyFields("Chargecode2") = "Chargecode2"
                    AssignmentParams("@param_Chargecode2") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargeamount2 in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Chargeamount2() As Double
        Get
            If IsAffected = False Then
                Return m_Chargeamount2
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargeamount2") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargeamount2")
                Else
                    ' Stored as given. Nothing here adds it to Billamount or GrossAmount.
                    m_Chargeamount2 = value
                    DirtyFields("Chargeamount2") = "Chargeamount2"
                    AssignmentParams("@param_Chargeamount2") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Chargepercentage2 in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Chargepercentage2() As Double
        Get
            If IsAffected = False Then
                Return m_Chargepercentage2
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Chargepercentage2") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Chargepercentage2")
                Else
                    ' Independent of Chargeamount2. Setting one leaves the other's member and
                    ' dirty entry unchanged.
                    m_Chargepercentage2 = value
                    DirtyFields("Chargepercentage2") = "Chargepercentage2"
                    AssignmentParams("@param_Chargepercentage2") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Servicechargepercentage in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Servicechargepercentage() As Double
        Get
            If IsAffected = False Then
                Return m_Servicechargepercentage
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Servicechargepercentage") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Servicechargepercentage")
                Else
                    ' Servicechargepercentage and Servicechargeamount are kept separately, with no
                    ' recalculation between them.
                    m_Servicechargepercentage = value
                    DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
                    AssignmentParams("@param_Servicechargepercentage") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Servicechargeamount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Servicechargeamount() As Double
        Get
            If IsAffected = False Then
                Return m_Servicechargeamount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Servicechargeamount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Servicechargeamount")
                Else
                    ' Zero, negative and fractional values are all accepted without checks.
                    m_Servicechargeamount = value
                    DirtyFields("Servicechargeamount") = "Servicechargeamount"
                    AssignmentParams("@param_Servicechargeamount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Lastsaledate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property Lastsaledate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastsaledate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastsaledate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Lastsaledate")
                Else
                    ' Lastsaledate holds a full Date. Assigning it does not relate it to BillDate
                    ' in any way here.
                    m_Lastsaledate = value
                    DirtyFields("Lastsaledate") = "Lastsaledate"
                    AssignmentParams("@param_Lastsaledate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Totalitems in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If IsAffected = False Then
                Return m_Totalitems
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Totalitems")
                Else
                    ' Totalitems is an Integer count, while Totalquantity is a Double. A quantity
                    ' of 2.5 fits only the latter.
                    m_Totalitems = value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams("@param_Totalitems") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Totalquantity in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If IsAffected = False Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Totalquantity")
                Else
                    ' Fractional quantities such as 2.5 are stored exactly as assigned.
                    m_Totalquantity = value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams("@param_Totalquantity") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Locationid in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Locationid")
                Else
                    ' Locationid is an Integer. No check ties it to StoreCode or CompanyCode.
                    m_Locationid = value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ROD in table H_SaleInformation, which is of type Single
    ''' </summary>
    Public Property ROD() As Single
        Get
            If IsAffected = False Then
                Return m_ROD
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Single)
            If IsAffected = False Then
                ' ROD follows the same expression check as the Double fields, but its value and
                ' parameter are a Single.
                If ExpressionParams.ContainsKey("@param_ROD") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ROD")
                Else
                    ' AssignmentParams receives a Single here, not a Double. A value like
                    ' 1234567.89 has already become 1234568 by this point.
                    m_ROD = value
                    DirtyFields("ROD") = "ROD"
                    AssignmentParams("@param_ROD") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Splitcashamt in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Splitcashamt() As Double
        Get
            If IsAffected = False Then
                Return m_Splitcashamt
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcashamt") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Splitcashamt")
                Else
                    ' The split amounts are not summed or compared with Billamount here. Each is
                    ' stored as assigned.
                    m_Splitcashamt = value
                    DirtyFields("Splitcashamt") = "Splitcashamt"
                    AssignmentParams("@param_Splitcashamt") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Splitcardamt in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Splitcardamt() As Double
        Get
            If IsAffected = False Then
                Return m_Splitcardamt
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcardamt") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Splitcardamt")
                Else
                    ' Stored independently of the other split amounts, and of IsSplitPayment.
                    m_Splitcardamt = value
                    DirtyFields("Splitcardamt") = "Splitcardamt"
                    AssignmentParams("@param_Splitcardamt") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Splitcouponamt in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Splitcouponamt() As Double
        Get
            If IsAffected = False Then
                Return m_Splitcouponamt
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcouponamt") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Splitcouponamt")
                Else
                    ' Stored independently of Couponvalue. Setting one does not copy into the
                    ' other.
                    m_Splitcouponamt = value
                    DirtyFields("Splitcouponamt") = "Splitcouponamt"
                    AssignmentParams("@param_Splitcouponamt") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Splitcreditamt in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Splitcreditamt() As Double
        Get
            If IsAffected = False Then
                Return m_Splitcreditamt
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Splitcreditamt") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Splitcreditamt")
                Else
                    ' Setting this amount does not change IsSplitPayment.
                    m_Splitcreditamt = value
                    DirtyFields("Splitcreditamt") = "Splitcreditamt"
                    AssignmentParams("@param_Splitcreditamt") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field AdjustedReturnValue in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property AdjustedReturnValue() As Double
        Get
            If IsAffected = False Then
                Return m_AdjustedReturnValue
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdjustedReturnValue") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("AdjustedReturnValue")
                Else
                    ' AdjustedReturnValue is not derived from Returnbillnumber or Returnbilldate.
                    ' Any Double is accepted.
                    m_AdjustedReturnValue = value
                    DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
                    AssignmentParams("@param_AdjustedReturnValue") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Totalsavings in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Totalsavings() As Double
        Get
            If IsAffected = False Then
                Return m_Totalsavings
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalsavings") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Totalsavings")
                Else
                    ' Totalsavings is stored as given. Nothing in this class sums it from the
                    ' discount members.
                    m_Totalsavings = value
                    DirtyFields("Totalsavings") = "Totalsavings"
                    AssignmentParams("@param_Totalsavings") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field GrossAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If IsAffected = False Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("GrossAmount")
                Else
                    ' GrossAmount is not computed from the line amounts, charges or tax here.
                    m_GrossAmount = value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    AssignmentParams("@param_GrossAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field TaxAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If IsAffected = False Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("TaxAmount")
                Else
                    ' TaxAmount is kept independently of FirstSalesTax and SecondSalesTax. No
                    ' total is checked.
                    m_TaxAmount = value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("@param_TaxAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DueDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property DueDate() As Date
        Get
            If IsAffected = False Then
                Return m_DueDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DueDate")
                Else
                    ' DueDate can be set earlier than BillDate, since nothing compares the two
                    ' here.
                    m_DueDate = value
                    DirtyFields("DueDate") = "DueDate"
                    AssignmentParams("@param_DueDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field OrderNumber in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            If IsAffected = False Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("OrderNumber")
                Else
                    ' OrderNumber is text, so leading zeros and letters in it are kept.
                    m_OrderNumber = value
                    DirtyFields("OrderNumber") = "OrderNumber"
                    AssignmentParams("@param_OrderNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field OrderDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property OrderDate() As Date
        Get
            If IsAffected = False Then
                Return m_OrderDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("OrderDate")
                Else
                    ' OrderDate is not checked against BillDate or DueDate.
                    m_OrderDate = value
                    DirtyFields("OrderDate") = "OrderDate"
                    AssignmentParams("@param_OrderDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BankCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If IsAffected = False Then
                Return m_BankCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BankCode")
                Else
                    ' BankCode is an Integer. Assigning it does not depend on SplitChequeAmt or
                    ' any card field.
                    m_BankCode = value
                    DirtyFields("BankCode") = "BankCode"
                    AssignmentParams("@param_BankCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field OtherCredit in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property OtherCredit() As Double
        Get
            If IsAffected = False Then
                Return m_OtherCredit
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OtherCredit") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("OtherCredit")
                Else
                    ' OtherCredit and OtherDebit are separate members. Setting one does not net it
                    ' against the other.
                    m_OtherCredit = value
                    DirtyFields("OtherCredit") = "OtherCredit"
                    AssignmentParams("@param_OtherCredit") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field OtherDebit in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property OtherDebit() As Double
        Get
            If IsAffected = False Then
                Return m_OtherDebit
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OtherDebit") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("OtherDebit")
                Else
                    ' A negative OtherDebit is accepted as given.
                    m_OtherDebit = value
                    DirtyFields("OtherDebit") = "OtherDebit"
                    AssignmentParams("@param_OtherDebit") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field TotalFreeQty in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If IsAffected = False Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("TotalFreeQty")
                Else
                    ' TotalFreeQty is a Double, so free quantities like 0.5 are kept exactly as
                    ' assigned.
                    m_TotalFreeQty = value
                    DirtyFields("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams("@param_TotalFreeQty") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field FirstSalesAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property FirstSalesAmount() As Double
        Get
            If IsAffected = False Then
                Return m_FirstSalesAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FirstSalesAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("FirstSalesAmount")
                Else
                    ' FirstSalesAmount is not checked against FirstSalesTax or GrossAmount.
                    m_FirstSalesAmount = value
                    DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
                    AssignmentParams("@param_FirstSalesAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field FirstSalesTax in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property FirstSalesTax() As Double
        Get
            If IsAffected = False Then
                Return m_FirstSalesTax
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FirstSalesTax") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("FirstSalesTax")
                Else
                    ' Stored as given. This class derives no tax from the amount.
                    m_FirstSalesTax = value
                    DirtyFields("FirstSalesTax") = "FirstSalesTax"
                    AssignmentParams("@param_FirstSalesTax") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SecondSalesAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SecondSalesAmount() As Double
        Get
            If IsAffected = False Then
                Return m_SecondSalesAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SecondSalesAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SecondSalesAmount")
                Else
                    ' SecondSalesAmount is tracked separately from FirstSalesAmount, with its own
                    ' dirty entry.
                    m_SecondSalesAmount = value
                    DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
                    AssignmentParams("@param_SecondSalesAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SecondSalesTax in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SecondSalesTax() As Double
        Get
            If IsAffected = False Then
                Return m_SecondSalesTax
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SecondSalesTax") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SecondSalesTax")
                Else
                    ' SecondSalesTax is not added into TaxAmount here.
                    m_SecondSalesTax = value
                    DirtyFields("SecondSalesTax") = "SecondSalesTax"
                    AssignmentParams("@param_SecondSalesTax") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DivisionCode in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                Else
                    ' DivisionCode is text, so codes with leading zeros or letters are kept
                    ' unchanged.
                    m_DivisionCode = value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DCProcessedTag in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property DCProcessedTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_DCProcessedTag
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DCProcessedTag") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DCProcessedTag")
                Else
                    ' Assigning False is a real change: it marks the field dirty even though a
                    ' fresh instance already reads False.
                    m_DCProcessedTag = value
                    DirtyFields("DCProcessedTag") = "DCProcessedTag"
                    AssignmentParams("@param_DCProcessedTag") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ProductDiscountAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property ProductDiscountAmount() As Double
        Get
            If IsAffected = False Then
                Return m_ProductDiscountAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ProductDiscountAmount")
                Else
                    ' ProductDiscountAmount is stored apart from Discountamount. Neither updates
                    ' the other.
                    m_ProductDiscountAmount = value
                    DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
                    AssignmentParams("@param_ProductDiscountAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsPickListGen in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsPickListGen() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsPickListGen
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsPickListGen") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsPickListGen")
                Else
                    ' IsPickListGen can be set to True or False at any time, and no other member
                    ' is consulted.
                    m_IsPickListGen = value
                    DirtyFields("IsPickListGen") = "IsPickListGen"
                    AssignmentParams("@param_IsPickListGen") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CreditNoteAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property CreditNoteAmount() As Double
        Get
            If IsAffected = False Then
                Return m_CreditNoteAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditNoteAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CreditNoteAmount")
                Else
                    ' CreditNoteAmount and DebitNoteAmount are independent. Neither is netted
                    ' against the other or against Billamount.
                    m_CreditNoteAmount = value
                    DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
                    AssignmentParams("@param_CreditNoteAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DebitNoteAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property DebitNoteAmount() As Double
        Get
            If IsAffected = False Then
                Return m_DebitNoteAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DebitNoteAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DebitNoteAmount")
                Else
                    ' A negative DebitNoteAmount is accepted as given.
                    m_DebitNoteAmount = value
                    DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
                    AssignmentParams("@param_DebitNoteAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field StoreCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            If IsAffected = False Then
                Return m_StoreCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_StoreCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("StoreCode")
                Else
                    ' StoreCode is an Integer. Nothing ties it to Locationid or CompanyCode here.
                    m_StoreCode = value
                    DirtyFields("StoreCode") = "StoreCode"
                    AssignmentParams("@param_StoreCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CSTType in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property CSTType() As Integer
        Get
            If IsAffected = False Then
                Return m_CSTType
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CSTType") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CSTType")
                Else
                    ' CSTType is a plain Integer code. No set of allowed values is enforced in
                    ' this setter.
                    m_CSTType = value
                    DirtyFields("CSTType") = "CSTType"
                    AssignmentParams("@param_CSTType") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field PrintCount in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If IsAffected = False Then
                Return m_PrintCount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("PrintCount")
                Else
                    ' The setter stores the count it is given and does not add to the current one.
                    ' An increment needs a read of PrintCount, an addition, then a set.
                    m_PrintCount = value
                    DirtyFields("PrintCount") = "PrintCount"
                    AssignmentParams("@param_PrintCount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DeliverySalesRep in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property DeliverySalesRep() As Integer
        Get
            If IsAffected = False Then
                Return m_DeliverySalesRep
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DeliverySalesRep")
                Else
                    ' DeliverySalesRep is an Integer, separate from the text member
                    ' Deliveryperson.
                    m_DeliverySalesRep = value
                    DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
                    AssignmentParams("@param_DeliverySalesRep") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsBatchLocked in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsBatchLocked")
                Else
                    ' This setter applies the same rules as every other field. Setting
                    ' IsBatchLocked to True does not stop later sets of other fields.
                    m_IsBatchLocked = value
                    DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams("@param_IsBatchLocked") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Remarks in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Remarks")
                Else
                    ' Stored independently of CancelRemark. Setting one never changes the other.
                    m_Remarks = value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CheckFreeStockInBill in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property CheckFreeStockInBill() As Boolean
        Get
            If IsAffected = False Then
                Return m_CheckFreeStockInBill
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CheckFreeStockInBill") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CheckFreeStockInBill")
                Else
                    ' CheckFreeStockInBill and CheckBatchFreeStock are independent flags. Setting
                    ' one does not change the other.
                    m_CheckFreeStockInBill = value
                    DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
                    AssignmentParams("@param_CheckFreeStockInBill") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CheckBatchFreeStock in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property CheckBatchFreeStock() As Boolean
        Get
            If IsAffected = False Then
                Return m_CheckBatchFreeStock
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CheckBatchFreeStock") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CheckBatchFreeStock")
                Else
                    ' A flag left unset after a NULL load reads False, just like an explicit
                    ' False.
                    m_CheckBatchFreeStock = value
                    DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
                    AssignmentParams("@param_CheckBatchFreeStock") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field AreaCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property AreaCode() As Integer
        Get
            If IsAffected = False Then
                Return m_AreaCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("AreaCode")
                Else
                    ' AreaCode is an Integer. No lookup or range check is made here.
                    m_AreaCode = value
                    DirtyFields("AreaCode") = "AreaCode"
                    AssignmentParams("@param_AreaCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ExciseDutyPercentage in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property ExciseDutyPercentage() As Integer
        Get
            If IsAffected = False Then
                Return m_ExciseDutyPercentage
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyPercentage") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ExciseDutyPercentage")
                Else
                    ' Only whole numbers fit here. A caller holding 12.5 must round it before
                    ' assigning, and the rounding rule is the caller's choice.
                    m_ExciseDutyPercentage = value
                    DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
                    AssignmentParams("@param_ExciseDutyPercentage") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field AckConfirmationdate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property AckConfirmationdate() As Date
        Get
            If IsAffected = False Then
                Return m_AckConfirmationdate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationdate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("AckConfirmationdate")
                Else
                    ' AckConfirmationdate is set independently of AckConfirmationUser. Either can
                    ' be set without the other.
                    m_AckConfirmationdate = value
                    DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
                    AssignmentParams("@param_AckConfirmationdate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field AckConfirmationUser in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property AckConfirmationUser() As String
        Get
            If IsAffected = False Then
                Return m_AckConfirmationUser
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AckConfirmationUser") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("AckConfirmationUser")
                Else
                    ' Stored as text exactly as given. No check is made against Username or
                    ' Cashier.
                    m_AckConfirmationUser = value
                    DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
                    AssignmentParams("@param_AckConfirmationUser") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BatchReleasedDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If IsAffected = False Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BatchReleasedDate")
                Else
                    ' BatchReleasedDate has no link to IsBatchLocked in this class.
                    m_BatchReleasedDate = value
                    DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams("@param_BatchReleasedDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BatchReleasedUser in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If IsAffected = False Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BatchReleasedUser")
                Else
                    ' Stored independently of BatchReleasedDate. Setting the user does not stamp
                    ' the date.
                    m_BatchReleasedUser = value
                    DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams("@param_BatchReleasedUser") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field FAUpdatedStatus in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            If IsAffected = False Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("FAUpdatedStatus")
                Else
                    ' FAUpdatedStatus and FACancelledStatus are separate flags. Both may be True
                    ' at once here.
                    m_FAUpdatedStatus = value
                    DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                    AssignmentParams("@param_FAUpdatedStatus") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field FACancelledStatus in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If IsAffected = False Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("FACancelledStatus")
                Else
                    ' Setting this flag does not touch Cancelleddate, Cancelledtime or
                    ' Usercancelled.
                    m_FACancelledStatus = value
                    DirtyFields("FACancelledStatus") = "FACancelledStatus"
                    AssignmentParams("@param_FACancelledStatus") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IssuedDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property IssuedDate() As Date
        Get
            If IsAffected = False Then
                Return m_IssuedDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IssuedDate")
                Else
                    ' IssuedDate is set independently of IssuedUser, and neither requires the
                    ' other.
                    m_IssuedDate = value
                    DirtyFields("IssuedDate") = "IssuedDate"
                    AssignmentParams("@param_IssuedDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IssuedUser in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property IssuedUser() As String
        Get
            If IsAffected = False Then
                Return m_IssuedUser
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuedUser") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IssuedUser")
                Else
                    ' Stored as given. Nothing here ties it to the other user fields.
                    m_IssuedUser = value
                    DirtyFields("IssuedUser") = "IssuedUser"
                    AssignmentParams("@param_IssuedUser") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ShiftNumber in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ShiftNumber")
                Else
                    ' ShiftNumber is an Integer, set independently of ShiftDate.
                    m_ShiftNumber = value
                    DirtyFields("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SplitChequeAmt in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SplitChequeAmt() As Double
        Get
            If IsAffected = False Then
                Return m_SplitChequeAmt
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitChequeAmt") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SplitChequeAmt")
                Else
                    ' SplitChequeAmt is not checked against BankCode or the other split amounts.
                    m_SplitChequeAmt = value
                    DirtyFields("SplitChequeAmt") = "SplitChequeAmt"
                    AssignmentParams("@param_SplitChequeAmt") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BillMode in table H_SaleInformation, which is of type Byte
    ''' </summary>
    Public Property BillMode() As Byte
        Get
            If IsAffected = False Then
                Return m_BillMode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillMode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BillMode")
                Else
                    ' A Byte value can only be 0 to 255, so a caller converting a larger number
                    ' must handle the overflow before calling.
                    m_BillMode = value
                    DirtyFields("BillMode") = "BillMode"
                    AssignmentParams("@param_BillMode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CancelRemark in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If IsAffected = False Then
                Return m_CancelRemark
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CancelRemark")
                Else
                    ' CancelRemark accepts Nothing, which is then placed in AssignmentParams as
                    ' Nothing.
                    m_CancelRemark = value
                    DirtyFields("CancelRemark") = "CancelRemark"
                    AssignmentParams("@param_CancelRemark") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsSplitPayment in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsSplitPayment() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsSplitPayment
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsSplitPayment") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsSplitPayment")
                Else
                    ' Setting IsSplitPayment does not clear or validate any of the split amount
                    ' members.
                    m_IsSplitPayment = value
                    DirtyFields("IsSplitPayment") = "IsSplitPayment"
                    AssignmentParams("@param_IsSplitPayment") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SalesRepCustomerCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property SalesRepCustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_SalesRepCustomerCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesRepCustomerCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SalesRepCustomerCode")
                Else
                    ' SalesRepCustomerCode is an Integer, unlike the text Customercode, so leading
                    ' zeros are lost.
                    m_SalesRepCustomerCode = value
                    DirtyFields("SalesRepCustomerCode") = "SalesRepCustomerCode"
                    AssignmentParams("@param_SalesRepCustomerCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ShiftDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property ShiftDate() As Date
        Get
            If IsAffected = False Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ShiftDate")
                Else
                    ' ShiftDate is a full Date, separate from BillDate and SettlementShiftDate.
                    m_ShiftDate = value
                    DirtyFields("ShiftDate") = "ShiftDate"
                    AssignmentParams("@param_ShiftDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CustomerPoint in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property CustomerPoint() As Double
        Get
            If IsAffected = False Then
                Return m_CustomerPoint
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerPoint") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CustomerPoint")
                Else
                    ' CustomerPoint is a Double, so fractional points such as 12.75 are kept as
                    ' assigned.
                    m_CustomerPoint = value
                    DirtyFields("CustomerPoint") = "CustomerPoint"
                    AssignmentParams("@param_CustomerPoint") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field BillAckNumber in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property BillAckNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_BillAckNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillAckNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("BillAckNumber")
                Else
                    ' BillAckNumber is an Integer. No uniqueness check is made here.
                    m_BillAckNumber = value
                    DirtyFields("BillAckNumber") = "BillAckNumber"
                    AssignmentParams("@param_BillAckNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field TableSeries in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property TableSeries() As String
        Get
            If IsAffected = False Then
                Return m_TableSeries
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TableSeries") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("TableSeries")
                Else
                    ' TableSeries is text, separate from SeriesName, and neither is derived from
                    ' the other.
                    m_TableSeries = value
                    DirtyFields("TableSeries") = "TableSeries"
                    AssignmentParams("@param_TableSeries") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CustomerPhone in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property CustomerPhone() As String
        Get
            If IsAffected = False Then
                Return m_CustomerPhone
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerPhone") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CustomerPhone")
                Else
                    ' Stored as text, so a leading plus sign or leading zeros, as in 0044, are
                    ' kept.
                    m_CustomerPhone = value
                    DirtyFields("CustomerPhone") = "CustomerPhone"
                    AssignmentParams("@param_CustomerPhone") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Advance in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property Advance() As Double
        Get
            If IsAffected = False Then
                Return m_Advance
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Advance") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Advance")
                Else
                    ' Advance is not deducted from Billamount or compared with Amounttendered in
                    ' this class.
                    m_Advance = value
                    DirtyFields("Advance") = "Advance"
                    AssignmentParams("@param_Advance") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field NoOfGuest in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property NoOfGuest() As Integer
        Get
            If IsAffected = False Then
                Return m_NoOfGuest
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_NoOfGuest") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("NoOfGuest")
                Else
                    ' NoOfGuest accepts zero and negative numbers, since the Integer is not
                    ' range-checked.
                    m_NoOfGuest = value
                    DirtyFields("NoOfGuest") = "NoOfGuest"
                    AssignmentParams("@param_NoOfGuest") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field HallCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property HallCode() As Integer
        Get
            If IsAffected = False Then
                Return m_HallCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_HallCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("HallCode")
                Else
                    ' HallCode is an Integer code, set independently of TableSeries.
                    m_HallCode = value
                    DirtyFields("HallCode") = "HallCode"
                    AssignmentParams("@param_HallCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field PayStatus in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property PayStatus() As Integer
        Get
            If IsAffected = False Then
                Return m_PayStatus
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PayStatus") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("PayStatus")
                Else
                    ' PayStatus is a plain Integer. No set of allowed values is enforced.
                    m_PayStatus = value
                    DirtyFields("PayStatus") = "PayStatus"
                    AssignmentParams("@param_PayStatus") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field Cashier in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property Cashier() As String
        Get
            If IsAffected = False Then
                Return m_Cashier
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cashier") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("Cashier")
                Else
                    ' Stored as given, independent of Username.
                    m_Cashier = value
                    DirtyFields("Cashier") = "Cashier"
                    AssignmentParams("@param_Cashier") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SystemName in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property SystemName() As String
        Get
            If IsAffected = False Then
                Return m_SystemName
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SystemName")
                Else
                    ' Text is stored unchanged. Nothing here fills it from the running machine.
                    m_SystemName = value
                    DirtyFields("SystemName") = "SystemName"
                    AssignmentParams("@param_SystemName") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SplitGVAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SplitGVAmount() As Double
        Get
            If IsAffected = False Then
                Return m_SplitGVAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitGVAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SplitGVAmount")
                Else
                    ' SplitGVAmount is tracked separately from SplitGCAmount, with its own dirty
                    ' entry.
                    m_SplitGVAmount = value
                    DirtyFields("SplitGVAmount") = "SplitGVAmount"
                    AssignmentParams("@param_SplitGVAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SplitCCNAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SplitCCNAmount() As Double
        Get
            If IsAffected = False Then
                Return m_SplitCCNAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitCCNAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SplitCCNAmount")
                Else
                    ' Setting SplitCCNAmount does not change IsCCN.
                    m_SplitCCNAmount = value
                    DirtyFields("SplitCCNAmount") = "SplitCCNAmount"
                    AssignmentParams("@param_SplitCCNAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field ProductionCentreCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property ProductionCentreCode() As Integer
        Get
            If IsAffected = False Then
                Return m_ProductionCentreCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("ProductionCentreCode")
                Else
                    ' ProductionCentreCode is an Integer, with no range or lookup check here.
                    m_ProductionCentreCode = value
                    DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                    AssignmentParams("@param_ProductionCentreCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field RefBillNumber in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If IsAffected = False Then
                Return m_RefBillNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("RefBillNumber")
                Else
                    ' RefBillNumber is text, separate from Returnbillnumber, and neither fills the
                    ' other.
                    m_RefBillNumber = value
                    DirtyFields("RefBillNumber") = "RefBillNumber"
                    AssignmentParams("@param_RefBillNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field RefBillDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If IsAffected = False Then
                Return m_RefBillDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("RefBillDate")
                Else
                    ' RefBillDate is not checked against BillDate or Returnbilldate.
                    m_RefBillDate = value
                    DirtyFields("RefBillDate") = "RefBillDate"
                    AssignmentParams("@param_RefBillDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsCCN in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsCCN() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsCCN
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsCCN") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsCCN")
                Else
                    ' IsCCN can be set whatever SplitCCNAmount holds. The two are not checked
                    ' against each other.
                    m_IsCCN = value
                    DirtyFields("IsCCN") = "IsCCN"
                    AssignmentParams("@param_IsCCN") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsPartiallyDelivered in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsPartiallyDelivered() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsPartiallyDelivered
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsPartiallyDelivered") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsPartiallyDelivered")
                Else
                    ' Setting this flag does not depend on any delivery member.
                    m_IsPartiallyDelivered = value
                    DirtyFields("IsPartiallyDelivered") = "IsPartiallyDelivered"
                    AssignmentParams("@param_IsPartiallyDelivered") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SplitPointsAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SplitPointsAmount() As Double
        Get
            If IsAffected = False Then
                Return m_SplitPointsAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitPointsAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SplitPointsAmount")
                Else
                    ' SplitPointsAmount is not derived from CustomerPoint in this class.
                    m_SplitPointsAmount = value
                    DirtyFields("SplitPointsAmount") = "SplitPointsAmount"
                    AssignmentParams("@param_SplitPointsAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SplitGCAmount in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SplitGCAmount() As Double
        Get
            If IsAffected = False Then
                Return m_SplitGCAmount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitGCAmount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SplitGCAmount")
                Else
                    ' Stored independently of the other split amounts.
                    m_SplitGCAmount = value
                    DirtyFields("SplitGCAmount") = "SplitGCAmount"
                    AssignmentParams("@param_SplitGCAmount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SettlementDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property SettlementDate() As Date
        Get
            If IsAffected = False Then
                Return m_SettlementDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SettlementDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SettlementDate")
                Else
                    ' SettlementDate is set separately from SettlementShiftDate and
                    ' SettlementShiftNumber.
                    m_SettlementDate = value
                    DirtyFields("SettlementDate") = "SettlementDate"
                    AssignmentParams("@param_SettlementDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SettlementShiftNumber in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property SettlementShiftNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_SettlementShiftNumber
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SettlementShiftNumber") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SettlementShiftNumber")
                Else
                    ' SettlementShiftNumber is an Integer, independent of ShiftNumber.
                    m_SettlementShiftNumber = value
                    DirtyFields("SettlementShiftNumber") = "SettlementShiftNumber"
                    AssignmentParams("@param_SettlementShiftNumber") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SettlementShiftDate in table H_SaleInformation, which is of type Date
    ''' </summary>
    Public Property SettlementShiftDate() As Date
        Get
            If IsAffected = False Then
                Return m_SettlementShiftDate
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SettlementShiftDate") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SettlementShiftDate")
                Else
                    ' SettlementShiftDate is its own Date member and is not copied from ShiftDate.
                    m_SettlementShiftDate = value
                    DirtyFields("SettlementShiftDate") = "SettlementShiftDate"
                    AssignmentParams("@param_SettlementShiftDate") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CompanyCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property CompanyCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CompanyCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CompanyCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CompanyCode")
                Else
                    ' CompanyCode is an Integer. It is not cross-checked with StoreCode or
                    ' Locationid.
                    m_CompanyCode = value
                    DirtyFields("CompanyCode") = "CompanyCode"
                    AssignmentParams("@param_CompanyCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field IsTaxBeforeDiscount in table H_SaleInformation, which is of type Boolean
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsTaxBeforeDiscount
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("IsTaxBeforeDiscount")
                Else
                    ' Changing this flag does not recompute TaxAmount or any discount member here.
                    m_IsTaxBeforeDiscount = value
                    DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                    AssignmentParams("@param_IsTaxBeforeDiscount") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field DiscountId in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property DiscountId() As Integer
        Get
            If IsAffected = False Then
                Return m_DiscountId
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountId") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("DiscountId")
                Else
                    ' DiscountId is an Integer, set independently of Discountamount and
                    ' Discountpercentage.
                    m_DiscountId = value
                    DirtyFields("DiscountId") = "DiscountId"
                    AssignmentParams("@param_DiscountId") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field CenVat in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property CenVat() As Double
        Get
            If IsAffected = False Then
                Return m_CenVat
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CenVat") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("CenVat")
                Else
                    ' CenVat is stored as given. No tax is derived from it in this class.
                    m_CenVat = value
                    DirtyFields("CenVat") = "CenVat"
                    AssignmentParams("@param_CenVat") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field EduCess in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property EduCess() As Double
        Get
            If IsAffected = False Then
                Return m_EduCess
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_EduCess") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("EduCess")
                Else
                    ' EduCess is independent of CenVat here. Neither is calculated from the other.
                    m_EduCess = value
                    DirtyFields("EduCess") = "EduCess"
                    AssignmentParams("@param_EduCess") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SheduCess in table H_SaleInformation, which is of type Double
    ''' </summary>
    Public Property SheduCess() As Double
        Get
            If IsAffected = False Then
                Return m_SheduCess
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SheduCess") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SheduCess")
                Else
                    ' SheduCess is stored as given, with no link to EduCess.
                    m_SheduCess = value
                    DirtyFields("SheduCess") = "SheduCess"
                    AssignmentParams("@param_SheduCess") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field InsuranceCompanyCode in table H_SaleInformation, which is of type Integer
    ''' </summary>
    Public Property InsuranceCompanyCode() As Integer
        Get
            If IsAffected = False Then
                Return m_InsuranceCompanyCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InsuranceCompanyCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("InsuranceCompanyCode")
                Else
                    ' InsuranceCompanyCode is an Integer, set independently of every other code
                    ' member.
                    m_InsuranceCompanyCode = value
                    DirtyFields("InsuranceCompanyCode") = "InsuranceCompanyCode"
                    AssignmentParams("@param_InsuranceCompanyCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field SwipeInfo in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property SwipeInfo() As String
        Get
            If IsAffected = False Then
                Return m_SwipeInfo
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SwipeInfo") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("SwipeInfo")
                Else
                    ' Stored as text exactly as assigned, alongside but separate from
                    ' Creditcardinformation.
                    m_SwipeInfo = value
                    DirtyFields("SwipeInfo") = "SwipeInfo"
                    AssignmentParams("@param_SwipeInfo") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field AlternateCode in table H_SaleInformation, which is of type String
    ''' </summary>
    Public Property AlternateCode() As String
        Get
            If IsAffected = False Then
                Return m_AlternateCode
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AlternateCode") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("AlternateCode")
                Else
                    ' AlternateCode is text, so leading zeros and letters are kept.
                    m_AlternateCode = value
                    DirtyFields("AlternateCode") = "AlternateCode"
                    AssignmentParams("@param_AlternateCode") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>                  
    ''' Property that defines the table field POGroupID in table H_SaleInformation, which is of type Long
    ''' </summary>
    Public Property POGroupID() As Long
        Get
            If IsAffected = False Then
                Return m_POGroupID
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Get

        Set(ByVal value As Long)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POGroupID") Then
                    'Throw an Exception if an Expression has already been set
                    'This field must not be set if an Expression is connected to it
                    Throw New Fennoren.ExpressionFoundException("POGroupID")
                Else
                    ' AssignmentParams receives a Long here, the only 64-bit integer parameter in
                    ' this class.
                    m_POGroupID = value
                    DirtyFields("POGroupID") = "POGroupID"
                    AssignmentParams("@param_POGroupID") = value
                End If
            Else
                Throw New NoCurrentH_SaleInformationException()
            End If
        End Set
    End Property

#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' Both constructors are Protected and the class is MustInherit, so only a derived class can
    ''' create an instance. When Transaction is omitted, Nothing is passed to the base.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned. Anything GenericWrapper
        ' does inside its own constructor runs before Table holds this name.
        Table = "h_SaleInformation"
    End Sub

    ''' <summary>
    ''' Also passes Condition and IsLockRequired to the base constructor. IsLockRequired defaults to
    ''' False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same ordering as the other constructor: Table is set only after MyBase.New, including
        ' whatever the base does with Condition, has finished.
        Table = "h_SaleInformation"
    End Sub

#End Region

#Region "SetFieldvaluesToFieldMembers"

    ''' <summary>
    ''' Copies the current row of Reader into the private members. It does not touch DirtyFields or
    ''' AssignmentParams, so loaded values do not count as changes. Reader must already be on a row,
    ''' because this method never calls Read.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Columns are found by name, so their order in the query does not matter, but every
            ' name used here must be in the result set. GetOrdinal fails on a missing column.
            ' Members read before that point keep their new values, and members after it keep
            ' their old ones.
            If (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False) Then
                ' CType converts the boxed value. A wider numeric column throws OverflowException
                ' when its value lies outside -2,147,483,648 to 2,147,483,647.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False) Then
                ' A NULL BillDate is skipped rather than reset, so a reused instance keeps the
                ' BillDate from the previous load.
                m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False) Then
                ' A non-string column value is converted to its text form. NULL is skipped, which
                ' leaves Nothing in a fresh instance.
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Billtime")) = False) Then
                m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False) Then
                ' A decimal column is converted to Double here, so a value such as 0.1 becomes the
                ' nearest binary fraction.
                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) = False) Then
                m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Billamount")) = False) Then
                m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) = False) Then
                m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Username")) = False) Then
                m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Customercode")) = False) Then
                m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Customername")) = False) Then
                m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) = False) Then
                m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Doctorname")) = False) Then
                m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")) = False) Then
                m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) = False) Then
                m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")) = False) Then
                m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) = False) Then
                m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) = False) Then
                m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Address")) = False) Then
                m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")) = False) Then
                m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OrderID")) = False) Then
                m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) = False) Then
                m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")) = False) Then
                m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Margin")) = False) Then
                m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) = False) Then
                m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) = False) Then
                m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Namemodified")) = False) Then
                m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")) = False) Then
                m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Rstamount")) = False) Then
                m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")) = False) Then
                m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Patientname")) = False) Then
                m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")) = False) Then
                m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")) = False) Then
                m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")) = False) Then
                m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")) = False) Then
                m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")) = False) Then
                m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")) = False) Then
                m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")) = False) Then
                m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")) = False) Then
                m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")) = False) Then
                m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")) = False) Then
                m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")) = False) Then
                m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")) = False) Then
                m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) = False) Then
                m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) = False) Then
                m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False) Then
                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ROD")) = False) Then
                ' A double-precision column is narrowed to Single here. For example, 1234567.89
                ' loads as 1234568.
                m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")) = False) Then
                m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")) = False) Then
                m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")) = False) Then
                m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")) = False) Then
                m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")) = False) Then
                m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")) = False) Then
                m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False) Then
                m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) = False) Then
                m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DueDate")) = False) Then
                m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) = False) Then
                m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) = False) Then
                m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BankCode")) = False) Then
                m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")) = False) Then
                m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")) = False) Then
                m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) = False) Then
                m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")) = False) Then
                m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")) = False) Then
                m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")) = False) Then
                m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")) = False) Then
                m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")) = False) Then
                ' A numeric column converts with 0 as False and any other number as True.
                m_DCProcessedTag = CType(Reader.GetValue(Reader.GetOrdinal("DCProcessedTag")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")) = False) Then
                m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")) = False) Then
                m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")) = False) Then
                m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")) = False) Then
                m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) = False) Then
                m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CSTType")) = False) Then
                m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) = False) Then
                m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) = False) Then
                m_DeliverySalesRep = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) = False) Then
                m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")) = False) Then
                m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")) = False) Then
                m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) = False) Then
                m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")) = False) Then
                ' A fractional value is rounded to the nearest even integer. For example, 12.5
                ' loads as 12 and 13.5 as 14.
                m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")) = False) Then
                m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")) = False) Then
                m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) = False) Then
                m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) = False) Then
                m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) = False) Then
                m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) = False) Then
                m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) = False) Then
                m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuedUser")) = False) Then
                m_IssuedUser = CType(Reader.GetValue(Reader.GetOrdinal("IssuedUser")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) = False) Then
                m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SplitChequeAmt")) = False) Then
                m_SplitChequeAmt = CType(Reader.GetValue(Reader.GetOrdinal("SplitChequeAmt")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BillMode")) = False) Then
                ' A value outside 0 to 255 throws OverflowException. The load stops there, and the
                ' members after BillMode keep their old values.
                m_BillMode = CType(Reader.GetValue(Reader.GetOrdinal("BillMode")), Byte)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) = False) Then
                m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsSplitPayment")) = False) Then
                m_IsSplitPayment = CType(Reader.GetValue(Reader.GetOrdinal("IsSplitPayment")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SalesRepCustomerCode")) = False) Then
                m_SalesRepCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCustomerCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) = False) Then
                m_ShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CustomerPoint")) = False) Then
                m_CustomerPoint = CType(Reader.GetValue(Reader.GetOrdinal("CustomerPoint")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("BillAckNumber")) = False) Then
                m_BillAckNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillAckNumber")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) = False) Then
                m_TableSeries = CType(Reader.GetValue(Reader.GetOrdinal("TableSeries")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CustomerPhone")) = False) Then
                m_CustomerPhone = CType(Reader.GetValue(Reader.GetOrdinal("CustomerPhone")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Advance")) = False) Then
                m_Advance = CType(Reader.GetValue(Reader.GetOrdinal("Advance")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) = False) Then
                m_NoOfGuest = CType(Reader.GetValue(Reader.GetOrdinal("NoOfGuest")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("HallCode")) = False) Then
                m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("PayStatus")) = False) Then
                m_PayStatus = CType(Reader.GetValue(Reader.GetOrdinal("PayStatus")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("Cashier")) = False) Then
                m_Cashier = CType(Reader.GetValue(Reader.GetOrdinal("Cashier")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SystemName")) = False) Then
                m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SplitGVAmount")) = False) Then
                m_SplitGVAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitGVAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SplitCCNAmount")) = False) Then
                m_SplitCCNAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitCCNAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) = False) Then
                m_ProductionCentreCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) = False) Then
                m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) = False) Then
                m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsCCN")) = False) Then
                m_IsCCN = CType(Reader.GetValue(Reader.GetOrdinal("IsCCN")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsPartiallyDelivered")) = False) Then
                m_IsPartiallyDelivered = CType(Reader.GetValue(Reader.GetOrdinal("IsPartiallyDelivered")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SplitPointsAmount")) = False) Then
                m_SplitPointsAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitPointsAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SplitGCAmount")) = False) Then
                m_SplitGCAmount = CType(Reader.GetValue(Reader.GetOrdinal("SplitGCAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SettlementDate")) = False) Then
                m_SettlementDate = CType(Reader.GetValue(Reader.GetOrdinal("SettlementDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftNumber")) = False) Then
                m_SettlementShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("SettlementShiftNumber")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SettlementShiftDate")) = False) Then
                m_SettlementShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("SettlementShiftDate")), Date)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CompanyCode")) = False) Then
                m_CompanyCode = CType(Reader.GetValue(Reader.GetOrdinal("CompanyCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) = False) Then
                m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("DiscountId")) = False) Then
                m_DiscountId = CType(Reader.GetValue(Reader.GetOrdinal("DiscountId")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CenVat")) = False) Then
                m_CenVat = CType(Reader.GetValue(Reader.GetOrdinal("CenVat")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("EduCess")) = False) Then
                m_EduCess = CType(Reader.GetValue(Reader.GetOrdinal("EduCess")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) = False) Then
                m_SheduCess = CType(Reader.GetValue(Reader.GetOrdinal("SheduCess")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyCode")) = False) Then
                m_InsuranceCompanyCode = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SwipeInfo")) = False) Then
                m_SwipeInfo = CType(Reader.GetValue(Reader.GetOrdinal("SwipeInfo")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("AlternateCode")) = False) Then
                m_AlternateCode = CType(Reader.GetValue(Reader.GetOrdinal("AlternateCode")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("POGroupID")) = False) Then
                ' A decimal value outside the Long range throws OverflowException. An Integer
                ' column widens to Long without loss.
                m_POGroupID = CType(Reader.GetValue(Reader.GetOrdinal("POGroupID")), Long)
            End If
        Catch ex As Exception
            'Trap all Exceptions
            Throw ex
        End Try
    End Sub

#End Region

End Class
#End Region
