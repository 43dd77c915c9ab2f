Imports Fennoren
Imports System.Reflection

''' <summary>
''' Holds one row of the Customers table as typed members. A derived class supplies the concrete
''' type, since this one is MustInherit. The Serializable attribute is not inherited, so each
''' derived class must carry it too, or serializing an instance fails. All members are strings,
''' numbers, Booleans or Dates, which serialize without extra work.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomer
    Inherits GenericWrapper

    ''' <summary>
    ''' Each member mirrors one column of the same name. Members start at their type's default
    ''' (0, False, Nothing, or Date.MinValue for dates) until SetFieldValuesToFieldMembers or a
    ''' setter assigns them. A column that stays NULL leaves that default in place.
    ''' </summary>
    Private m_Customercode As Integer
    ''' <summary>
    ''' Each m_ member is written in only two places in this class: its own property setter and
    ''' SetFieldValuesToFieldMembers. SetProperties never writes an m_ member, and GetProperties
    ''' only reads them through the getters. So a value queued through SetProperties stays invisible
    ''' to the getters until the row is loaded again or the matching setter runs.
    ''' </summary>
    Private m_Oldcode As String
    Private m_Customername As String
    Private m_Abbreviation As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_State As String
    Private m_Pincode As String
    Private m_Phone As String
    Private m_Fax As String
    Private m_Email As String
    Private m_Customertype As Integer
    Private m_Companycode As Integer
    Private m_Allowcredit As Boolean
    Private m_Creditissued As Double
    Private m_Creditlimit As Double
    Private m_Discountpercent As Double
    Private m_Doctorcode As Integer
    Private m_Doordelivery As Integer
    Private m_Creditaccount As String
    Private m_Creditcardnumber As String
    Private m_Cardtype As String
    Private m_Areacode As Integer
    Private m_Officephone As String
    Private m_Title As String
    Private m_Alternatecode As String
    Private m_Categorycode As Integer
    Private m_RateCategory As Integer
    Private m_Ratetype As Integer
    Private m_Citycode As Integer
    Private m_Referencecode As String
    Private m_Creationdate As Date
    Private m_Accounttype As Integer
    Private m_Lastadmissiondate As Date
    Private m_Lastadmissiontime As Date
    Private m_Billtype As Integer
    Private m_LastBillNumber As String
    Private m_LastBillDate As Date
    Private m_LastBillAmount As Double
    Private m_Modeofpayment As Integer
    Private m_BankCode As Integer
    Private m_Bankaccountnumber As String
    Private m_Creditcardvaliditydate As Date
    Private m_Salesmancode As Integer
    Private m_CollectionSalesman As Integer
    Private m_Creditdays As Integer
    Private m_Dateofbirth As Date
    Private m_Sex As String
    Private m_Tinnumber As String
    Private m_Transactionid As Integer
    Private m_Roombedno As String
    Private m_Customerloyalty As Integer
    Private m_Dlnumber As String
    Private m_Remarks As String
    Private m_ContactPerson As String
    Private m_CPPhone As String
    Private m_isActive As Boolean
    Private m_CustomerUniversalCode As String
    Private m_ReturnAdjustmentMode As Integer
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_ValidSeries As String
    ''' <summary>
    ''' Byte: this count is limited to 0 through 255, both when read from the row and when
    ''' assigned.
    ''' </summary>
    Private m_MaxNoOfBillsAllowed As Byte
    Private m_DeductPerInExpDamage As Double
    Private m_MaxValueInSingleBill As Double
    Private m_MaxValueInSingleDC As Double
    ''' <summary>
    ''' Held as Double, unlike the Byte used for the bill count above.
    ''' </summary>
    Private m_MaxNoOfDCAllowed As Double
    Private m_DeliverySalesman As String
    ''' <summary>
    ''' This is a Byte, like m_MaxNoOfBillsAllowed and m_PackageType. The loader converts it with
    ''' CType to Byte, which throws OverflowException for a stored value below 0 or above 255 before
    ''' this member is written. The setter takes only a Byte, so no out-of-range value can reach it
    ''' from that side either.
    ''' </summary>
    Private m_ExpiryDamageRateMode As Byte
    Private m_ExpiryDamageLessPercentage As Double
    Private m_DLExpiryDate As Date
    Private m_ProductLevelFreeSchemes As Boolean
    Private m_AdvanceChequeForPurchases As Boolean
    Private m_CustomerMode As Integer
    Private m_CSTType As Integer
    Private m_Dlnumber1 As String
    Private m_CSTNumber As String
    Private m_OrderCommission As Double
    Private m_DeliveryCommission As Double
    Private m_DelayedCommission As Double
    Private m_PaymentCommission As Double
    Private m_Tngstnumber As String
    Private m_Vatdealertype As Integer
    Private m_PackageType As Byte
    Private m_CheckCreditDaysToStopBill As Boolean
    Private m_IsQuotationAvailable As Boolean
    Private m_AllowBilling As Boolean
    Private m_LastReceiptNo As String
    Private m_LastReceiptDate As Date
    Private m_LastReceiptAmount As Double
    Private m_LicenseIssueDate As Date
    Private m_BillTrackAckDueDays As Integer
    Private m_WebPassword As String
    Private m_BillMessage As String
    Private m_BillDeliveryMode As Integer
    Private m_TransportCode As Integer
    Private m_IsSalesRep As Boolean
    Private m_NoOfTimesBillPrint As Integer
    Private m_SalesReturnDiscountPercentage As Double
    Private m_NoOfClaimsAllowedPerMonth As Integer
    Private m_PriorDueDays As Integer
    Private m_ExhaustingDate As Date
    Private m_IsCompany As Boolean
    Private m_ReverseOverdueBillDiscount As Boolean
    Private m_ChequePostDateLimit As Integer
    Private m_BankDetails As String
    Private m_DiscountForExciseDuty As Boolean
    Private m_AddPercentageInBill As Boolean
    Private m_DefaultAddPercentage As Double
    Private m_BankPincode As String
    Private m_BankStation As Integer
    Private m_DefaultProductDiscount As Double
    Private m_ExpiryAdjustmentMode As Integer
    Private m_ExpiryCreditnoteMode As Integer
    Private m_AnniversaryDate As Date
    Private m_AllowSMS As Boolean
    Private m_IsReminderRequired As Boolean
    Private m_AllowSalesReturn As Boolean
    Private m_PrintOutstandingInBill As Boolean
    Private m_WebOrderEnabled As Boolean
    Private m_IsInsuranceCompany As Boolean
    Private m_InsuranceCompanyCode As Integer
    Private m_IsSalesExport As Boolean
    Private m_BeatCode As Integer
    Private m_Age As Integer
    Private m_LastAdmissionNumber As String
    Private m_LastDischargeDatetime As Date
    Private m_CountryCode As Integer
    Private m_Contactperson2 As String
    Private m_PoreferenceNo As String
    Private m_NoOfMonthExpiryAllowed As Integer

    ''' <summary>
    ''' Every property below follows this pattern. Get returns the member only while IsAffected
    ''' is False, and otherwise throws NoCurrentCustomerException. A caller must check
    ''' IsAffected before reading, or handle that exception.
    ''' </summary>
    Public Property Customercode() As Integer
        Get
            ' IsAffected is inherited and only read here. Whatever sets it therefore switches
            ' every getter and setter in this class at once, not one property at a time.
            If Not Me.IsAffected Then
                Return Me.m_Customercode
            Else
                ' The getter throws instead of returning a default, so a read while IsAffected
                ' is True never yields a stale or zero code.
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter checks in a fixed order. First IsAffected, then whether the field is
            ' bound to an expression, and only then does it change any state. A refused write
            ' leaves the member, DirtyFields and AssignmentParams exactly as they were.
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                ' This literal must equal the property name. It builds the "@param_" key
                ' looked up in ExpressionParams and is the name carried by
                ' ExpressionFoundException. If the property is renamed without this string,
                ' the expression guard no longer matches the field's parameter key.
                exceptionProperyName = "Customercode"
                ' A field already set by expression cannot also take a plain value, so the
                ' assignment is refused before anything is stored.
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    ' The throw comes before the member is written. The value just passed in
                    ' is discarded, and the expression stays in force.
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' The member is updated at once, so Get returns the new value before anything
                ' is saved.
                Me.m_Customercode = Value
                ' Marks the column for saving. The same key is written on every assignment, so
                ' setting the property twice still names the column once. Assigning the value
                ' it already holds still marks it dirty.
                Me.DirtyFields("Customercode") = "Customercode"
                ' The parameter name uses the same "@param_" plus property-name form as the
                ' expression check above. The value is stored as the property's own type, here
                ' Integer. A later assignment replaces the earlier queued value.
                Me.AssignmentParams("@param_Customercode") = Value
            Else
                ' Get and Set throw NoCurrentCustomerException on the same condition. While
                ' IsAffected is True, these properties neither return nor accept any column value,
                ' and the member keeps whatever it held before.
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Oldcode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Oldcode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Oldcode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Oldcode = Value
                Me.DirtyFields("Oldcode") = "Oldcode"
                Me.AssignmentParams("@param_Oldcode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties reaches this property with the key "Customername" or "Customer name", because
    ''' spaces are removed before Type.GetProperty runs. The key "CustomerName" fails with
    ''' PropertyNotFoundException, since the lookup is case-sensitive and this property is spelled
    ''' with a lowercase n. The same spelling is used for the DirtyFields key and the queued
    ''' parameter.
    ''' </summary>
    Public Property Customername() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Customername
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Customername"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Customername = Value
                Me.DirtyFields("Customername") = "Customername"
                Me.AssignmentParams("@param_Customername") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Abbreviation"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Abbreviation = Value
                Me.DirtyFields("Abbreviation") = "Abbreviation"
                Me.AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address1, Address2 and Address3 are three separate columns, each loaded, held and queued on
    ''' its own. Nothing here joins them or moves text between them. Setting Address1 alone adds
    ''' only "Address1" to DirtyFields and leaves the other two lines out of the save.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address1
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Address1"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Address1 = Value
                Me.DirtyFields("Address1") = "Address1"
                Me.AssignmentParams("@param_Address1") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address2
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Address2"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Address2 = Value
                Me.DirtyFields("Address2") = "Address2"
                Me.AssignmentParams("@param_Address2") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String getter never turns Nothing into "". If a caller calls something like
    ''' Address3.Length on an unloaded row, or on a row where the column was NULL, the
    ''' NullReferenceException comes from the caller's own expression, not from this class.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address3
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Address3"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Address3 = Value
                Me.DirtyFields("Address3") = "Address3"
                Me.AssignmentParams("@param_Address3") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' State is free text here and is not matched against any list. The loader turns any non-NULL
    ''' column value into text with CType, so if the column held the number 7, the member would
    ''' receive "7".
    ''' </summary>
    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_State
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "State"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_State = Value
                Me.DirtyFields("State") = "State"
                Me.AssignmentParams("@param_State") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pincode is held as a String, so leading zeros survive when the column itself is text. If the
    ''' column were numeric, CType to String would give only the digits of the number. For example,
    ''' an integer column holding 1234 loads as "1234", and a zero typed before it was never stored.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Pincode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Pincode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Pincode = Value
                Me.DirtyFields("Pincode") = "Pincode"
                Me.AssignmentParams("@param_Pincode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Phone, Officephone and CPPhone are separate String columns with separate members. None is
    ''' copied into another, and none falls back to another when empty. Each needs its own
    ''' assignment or SetProperties key before it is queued.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Phone
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Phone"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Phone = Value
                Me.DirtyFields("Phone") = "Phone"
                Me.AssignmentParams("@param_Phone") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only IsAffected guards this getter. While IsAffected is False, the getter returns m_Fax as
    ''' it stands, whether that came from the last load, a setter call, or the type's default of
    ''' Nothing. No further check runs before the value is handed back.
    ''' </summary>
    Public Property Fax() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Fax
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Fax"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Fax = Value
                Me.DirtyFields("Fax") = "Fax"
                Me.AssignmentParams("@param_Fax") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Email
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Email"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Email = Value
                Me.DirtyFields("Email") = "Email"
                Me.AssignmentParams("@param_Email") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column. The loader's CType to Integer takes a smallint or int value as it is. A
    ''' 64-bit value above 2147483647, however, raises OverflowException at this column, which ends
    ''' the load with the later members untouched.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Customertype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Customertype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Customertype = Value
                Me.DirtyFields("Customertype") = "Customertype"
                Me.AssignmentParams("@param_Customertype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Companycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Companycode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Companycode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Companycode = Value
                Me.DirtyFields("Companycode") = "Companycode"
                Me.AssignmentParams("@param_Companycode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean; it reads False when the column was NULL on first load, the same as an explicit
    ''' False.
    ''' </summary>
    Public Property Allowcredit() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_Allowcredit
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Allowcredit"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' A Boolean member holds only True or False and has no third state for NULL. Once
                ' a caller assigns False, the queued parameter is False, not NULL.
                Me.m_Allowcredit = Value
                Me.DirtyFields("Allowcredit") = "Allowcredit"
                Me.AssignmentParams("@param_Allowcredit") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double; amounts go through binary floating point on load and on assignment.
    ''' </summary>
    Public Property Creditissued() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditissued
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditissued"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' The Double is stored without rounding. Assigning 10.005 keeps the nearest binary
                ' value to 10.005, and no two-decimal rounding is applied before it is stored or
                ' queued.
                Me.m_Creditissued = Value
                Me.DirtyFields("Creditissued") = "Creditissued"
                Me.AssignmentParams("@param_Creditissued") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double; nothing here checks it against Creditissued or against zero. The value is stored
    ''' and queued as given.
    ''' </summary>
    Public Property Creditlimit() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditlimit
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditlimit"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Creditlimit and Creditissued are written independently. Setting one does not
                ' touch the other's member, its DirtyFields entry or its queued parameter.
                Me.m_Creditlimit = Value
                Me.DirtyFields("Creditlimit") = "Creditlimit"
                Me.AssignmentParams("@param_Creditlimit") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double; any value, including a negative one or one over 100, is accepted and queued
    ''' unchanged.
    ''' </summary>
    Public Property Discountpercent() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Discountpercent
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Discountpercent"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' The number is kept exactly as given: 12.5 stays 12.5 and is not divided by 100
                ' before it is stored or queued.
                Me.m_Discountpercent = Value
                Me.DirtyFields("Discountpercent") = "Discountpercent"
                Me.AssignmentParams("@param_Discountpercent") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The loader reads this column with CType to Integer. A column value held as the string "42"
    ''' is parsed to 42. Text that is not a number, such as "n/a", raises InvalidCastException and
    ''' ends the load at this column.
    ''' </summary>
    Public Property Doctorcode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Doctorcode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Doctorcode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Doctorcode = Value
                Me.DirtyFields("Doctorcode") = "Doctorcode"
                Me.AssignmentParams("@param_Doctorcode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Doordelivery is an Integer, not a Boolean, so any whole number can be assigned and queued.
    ''' Nothing in this class limits it to 0 and 1, or gives any value a special meaning.
    ''' </summary>
    Public Property Doordelivery() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Doordelivery
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Doordelivery"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Doordelivery = Value
                Me.DirtyFields("Doordelivery") = "Doordelivery"
                Me.AssignmentParams("@param_Doordelivery") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, so the account text is kept exactly, including any leading zeros or letters.
    ''' Assigning the same text twice queues it again and leaves "Creditaccount" in DirtyFields
    ''' under one key.
    ''' </summary>
    Public Property Creditaccount() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditaccount
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditaccount"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Creditaccount = Value
                Me.DirtyFields("Creditaccount") = "Creditaccount"
                Me.AssignmentParams("@param_Creditaccount") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is stored, returned and queued as the raw string, with no masking, trimming or
    ''' digit check in this class. GetProperties hands the same text back to any caller who names
    ''' this key.
    ''' </summary>
    Public Property Creditcardnumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditcardnumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditcardnumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Creditcardnumber = Value
                Me.DirtyFields("Creditcardnumber") = "Creditcardnumber"
                Me.AssignmentParams("@param_Creditcardnumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cardtype is free text with no fixed list in this class. Case and inner spaces in the value
    ''' are kept as given; SetProperties and GetProperties strip spaces from the keys they receive,
    ''' never from the values.
    ''' </summary>
    Public Property Cardtype() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Cardtype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Cardtype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Cardtype = Value
                Me.DirtyFields("Cardtype") = "Cardtype"
                Me.AssignmentParams("@param_Cardtype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, not text. An entry like 044 is held as 44, so any leading zero is gone before
    ''' the value is stored or queued. On load, a text column value such as "044" is parsed to the
    ''' same 44.
    ''' </summary>
    Public Property Areacode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Areacode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Areacode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Areacode = Value
                Me.DirtyFields("Areacode") = "Areacode"
                Me.AssignmentParams("@param_Areacode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Officephone is loaded from its own column. A row can have an Officephone while Phone stays
    ''' Nothing, and neither getter falls back to the other when one is empty.
    ''' </summary>
    Public Property Officephone() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Officephone
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Officephone"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Officephone = Value
                Me.DirtyFields("Officephone") = "Officephone"
                Me.AssignmentParams("@param_Officephone") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Title
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Title"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Title = Value
                Me.DirtyFields("Title") = "Title"
                Me.AssignmentParams("@param_Title") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Alternatecode is a String code, unlike the Integer Customercode. Nothing here checks that it
    ''' is unique or that it differs from Oldcode or Referencecode. Each is set and queued
    ''' separately.
    ''' </summary>
    Public Property Alternatecode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Alternatecode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Alternatecode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Alternatecode = Value
                Me.DirtyFields("Alternatecode") = "Alternatecode"
                Me.AssignmentParams("@param_Alternatecode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Categorycode and RateCategory are distinct Integer columns. Assigning one leaves the other's
    ''' member, dirty flag and queued parameter as they were. A NULL column leaves 0 on a fresh
    ''' instance.
    ''' </summary>
    Public Property Categorycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Categorycode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Categorycode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Categorycode = Value
                Me.DirtyFields("Categorycode") = "Categorycode"
                Me.AssignmentParams("@param_Categorycode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The mixed-case name matters. GetProperties needs "RateCategory" or "Rate Category";
    ''' "Ratecategory" finds no property, because the reflection lookup compares names
    ''' case-sensitively.
    ''' </summary>
    Public Property RateCategory() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_RateCategory
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "RateCategory"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_RateCategory = Value
                Me.DirtyFields("RateCategory") = "RateCategory"
                Me.AssignmentParams("@param_RateCategory") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Ratetype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Ratetype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Ratetype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Ratetype = Value
                Me.DirtyFields("Ratetype") = "Ratetype"
                Me.AssignmentParams("@param_Ratetype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL Citycode loads nothing, which leaves 0 on a new instance. This class keeps no
    ''' separate has-value flag, so a caller checking Citycode against known codes must treat 0 as
    ''' possibly empty.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Citycode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Citycode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Citycode = Value
                Me.DirtyFields("Citycode") = "Citycode"
                Me.AssignmentParams("@param_Citycode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Referencecode is text, while Customercode is an Integer. Nothing here links the two, so
    ''' changing one neither queues nor alters the other.
    ''' </summary>
    Public Property Referencecode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Referencecode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Referencecode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Referencecode = Value
                Me.DirtyFields("Referencecode") = "Referencecode"
                Me.AssignmentParams("@param_Referencecode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date; Date.MinValue until a non-NULL value is loaded or assigned.
    ''' </summary>
    Public Property Creationdate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creationdate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creationdate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Assigning a Date keeps its time part. A value carrying a time of 3:15 PM is
                ' stored and queued with that time, not cut back to midnight.
                Me.m_Creationdate = Value
                Me.DirtyFields("Creationdate") = "Creationdate"
                Me.AssignmentParams("@param_Creationdate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Accounttype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Accounttype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Accounttype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Accounttype = Value
                Me.DirtyFields("Accounttype") = "Accounttype"
                Me.AssignmentParams("@param_Accounttype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date loaded with CType. A DateTime column value is taken as it is, while a text column
    ''' value is parsed as a date, and text that cannot be read as one raises InvalidCastException
    ''' at this column.
    ''' </summary>
    Public Property Lastadmissiondate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Lastadmissiondate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Lastadmissiondate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Lastadmissiondate = Value
                Me.DirtyFields("Lastadmissiondate") = "Lastadmissiondate"
                Me.AssignmentParams("@param_Lastadmissiondate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date, loaded from its own column and independent of Lastadmissiondate.
    ''' </summary>
    Public Property Lastadmissiontime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Lastadmissiontime
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Lastadmissiontime"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Assigning a time here leaves Lastadmissiondate unchanged, and the two members
                ' are queued under their own parameter names. Updating both takes two separate
                ' assignments.
                Me.m_Lastadmissiontime = Value
                Me.DirtyFields("Lastadmissiontime") = "Lastadmissiontime"
                Me.AssignmentParams("@param_Lastadmissiontime") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer with no range check, so a negative value such as -1 is stored and queued like any
    ''' other.
    ''' </summary>
    Public Property Billtype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Billtype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Billtype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Billtype = Value
                Me.DirtyFields("Billtype") = "Billtype"
                Me.AssignmentParams("@param_Billtype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastBillNumber is text, not a number, so "00012" and "12" are different values here. Each is
    ''' stored and queued exactly as written, and no padding or numbering is applied.
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastBillNumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastBillNumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastBillNumber = Value
                Me.DirtyFields("LastBillNumber") = "LastBillNumber"
                Me.AssignmentParams("@param_LastBillNumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing here keeps LastBillDate in step with LastBillNumber or LastBillAmount. Each of the
    ''' three is loaded, set and queued on its own, so updating one does not change the others.
    ''' </summary>
    Public Property LastBillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastBillDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastBillDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastBillDate = Value
                Me.DirtyFields("LastBillDate") = "LastBillDate"
                Me.AssignmentParams("@param_LastBillDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double. Sums of amounts read from here can drift: 0.1 plus 0.2 gives 0.30000000000000004,
    ''' not 0.3, so a total compared for exact equality may not match.
    ''' </summary>
    Public Property LastBillAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastBillAmount
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastBillAmount"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastBillAmount = Value
                Me.DirtyFields("LastBillAmount") = "LastBillAmount"
                Me.AssignmentParams("@param_LastBillAmount") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column. On load, a tinyint or smallint column value widens to Integer without
    ''' loss. A value with a fractional part is rounded by CType before it is stored.
    ''' </summary>
    Public Property Modeofpayment() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Modeofpayment
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Modeofpayment"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Modeofpayment = Value
                Me.DirtyFields("Modeofpayment") = "Modeofpayment"
                Me.AssignmentParams("@param_Modeofpayment") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property BankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BankCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BankCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BankCode = Value
                Me.DirtyFields("BankCode") = "BankCode"
                Me.AssignmentParams("@param_BankCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, so long digit runs are kept whole. An Integer could hold at most
    ''' 2147483647, which a longer account number would exceed. Text is queued exactly as assigned,
    ''' separators included.
    ''' </summary>
    Public Property Bankaccountnumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Bankaccountnumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Bankaccountnumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Bankaccountnumber = Value
                Me.DirtyFields("Bankaccountnumber") = "Bankaccountnumber"
                Me.AssignmentParams("@param_Bankaccountnumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A full Date, not just a month and year, so an assigned value keeps its day and time parts. A
    ''' NULL column leaves Date.MinValue on a fresh instance, which sorts before any real date in
    ''' comparisons.
    ''' </summary>
    Public Property Creditcardvaliditydate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditcardvaliditydate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditcardvaliditydate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Creditcardvaliditydate = Value
                Me.DirtyFields("Creditcardvaliditydate") = "Creditcardvaliditydate"
                Me.AssignmentParams("@param_Creditcardvaliditydate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Salesmancode and CollectionSalesman are separate Integer columns, and DeliverySalesman is a
    ''' String. None is derived from another, and each is queued only when its own setter or
    ''' SetProperties key is used.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Salesmancode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Salesmancode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Salesmancode = Value
                Me.DirtyFields("Salesmancode") = "Salesmancode"
                Me.AssignmentParams("@param_Salesmancode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties finds this property under "CollectionSalesman" or "Collection Salesman". The
    ''' all-lowercase "collectionsalesman" raises PropertyNotFoundException after any earlier keys
    ''' have been filled.
    ''' </summary>
    Public Property CollectionSalesman() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CollectionSalesman
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CollectionSalesman"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CollectionSalesman = Value
                Me.DirtyFields("CollectionSalesman") = "CollectionSalesman"
                Me.AssignmentParams("@param_CollectionSalesman") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer; a NULL column leaves 0, which cannot be told apart from a stored zero.
    ''' </summary>
    Public Property Creditdays() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Creditdays
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Creditdays"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Negative day counts are accepted. The setter stores and queues -5 just as it
                ' would 5.
                Me.m_Creditdays = Value
                Me.DirtyFields("Creditdays") = "Creditdays"
                Me.AssignmentParams("@param_Creditdays") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter checks only IsAffected and ExpressionParams, nothing about the date itself. A
    ''' future date, or Date.MinValue, is stored in m_Dateofbirth and queued as given.
    ''' </summary>
    Public Property Dateofbirth() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Dateofbirth
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Dateofbirth"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Dateofbirth = Value
                Me.DirtyFields("Dateofbirth") = "Dateofbirth"
                Me.AssignmentParams("@param_Dateofbirth") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, so any text is accepted. Nothing here limits it to one character or to a fixed set
    ''' of values, and Nothing or "" is queued as given.
    ''' </summary>
    Public Property Sex() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Sex
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Sex"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Sex = Value
                Me.DirtyFields("Sex") = "Sex"
                Me.AssignmentParams("@param_Sex") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Tinnumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Tinnumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Tinnumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Tinnumber = Value
                Me.DirtyFields("Tinnumber") = "Tinnumber"
                Me.AssignmentParams("@param_Tinnumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer read from the row like any other column. This class does not generate or
    ''' increment it, so a new value appears only through a load or an assignment.
    ''' </summary>
    Public Property Transactionid() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Transactionid
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Transactionid"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Transactionid = Value
                Me.DirtyFields("Transactionid") = "Transactionid"
                Me.AssignmentParams("@param_Transactionid") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, so mixed text such as "12-B" is kept as it is. If the column were numeric, the
    ''' loader would turn its value into digits.
    ''' </summary>
    Public Property Roombedno() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Roombedno
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Roombedno"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Roombedno = Value
                Me.DirtyFields("Roombedno") = "Roombedno"
                Me.AssignmentParams("@param_Roombedno") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. The setter takes any whole number, and the getter returns exactly the last
    ''' loaded or assigned value, with no scaling or limit.
    ''' </summary>
    Public Property Customerloyalty() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Customerloyalty
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Customerloyalty"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Customerloyalty = Value
                Me.DirtyFields("Customerloyalty") = "Customerloyalty"
                Me.AssignmentParams("@param_Customerloyalty") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Dlnumber and Dlnumber1 are two separate String columns with separate members and parameters.
    ''' GetProperties needs the exact spelling, so "DLnumber" fails the case-sensitive lookup.
    ''' </summary>
    Public Property Dlnumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Dlnumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Dlnumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Dlnumber = Value
                Me.DirtyFields("Dlnumber") = "Dlnumber"
                Me.AssignmentParams("@param_Dlnumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text of any length. Line breaks, tabs and other characters in the value are kept, since
    ''' only keys, never values, have spaces removed anywhere in this class.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Remarks
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Remarks"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Remarks = Value
                Me.DirtyFields("Remarks") = "Remarks"
                Me.AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property ContactPerson() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ContactPerson
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ContactPerson"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ContactPerson = Value
                Me.DirtyFields("ContactPerson") = "ContactPerson"
                Me.AssignmentParams("@param_ContactPerson") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The prefix is in capitals. GetProperties accepts "CPPhone" or "CP Phone", because spaces are
    ''' removed, but not "CpPhone".
    ''' </summary>
    Public Property CPPhone() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CPPhone
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CPPhone"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CPPhone = Value
                Me.DirtyFields("CPPhone") = "CPPhone"
                Me.AssignmentParams("@param_CPPhone") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "isActive"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_isActive = Value
                Me.DirtyFields("isActive") = "isActive"
                Me.AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String that this class does not relate to the Integer Customercode. Neither is computed
    ''' from the other, and setting one does not queue the other.
    ''' </summary>
    Public Property CustomerUniversalCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CustomerUniversalCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CustomerUniversalCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CustomerUniversalCode = Value
                Me.DirtyFields("CustomerUniversalCode") = "CustomerUniversalCode"
                Me.AssignmentParams("@param_CustomerUniversalCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer stored and queued as given. This class defines no named values for it, so any
    ''' whole number passes.
    ''' </summary>
    Public Property ReturnAdjustmentMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ReturnAdjustmentMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ReturnAdjustmentMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ReturnAdjustmentMode = Value
                Me.DirtyFields("ReturnAdjustmentMode") = "ReturnAdjustmentMode"
                Me.AssignmentParams("@param_ReturnAdjustmentMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifiedDate is not updated automatically. Changing another property neither touches
    ''' m_ModifiedDate nor queues it. It changes only when a row is loaded, this setter runs, or
    ''' SetProperties names it.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ModifiedDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like ModifiedbyUser, this is plain text set only by a load or an assignment. Nothing in this
    ''' class fills it in from elsewhere.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CreatedbyUser"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ModifiedbyUser"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text held as given. Nothing in this class parses, splits or checks it against any series.
    ''' </summary>
    Public Property ValidSeries() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ValidSeries
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ValidSeries"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ValidSeries = Value
                Me.DirtyFields("ValidSeries") = "ValidSeries"
                Me.AssignmentParams("@param_ValidSeries") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte; only 0 through 255 can be held or queued.
    ''' </summary>
    Public Property MaxNoOfBillsAllowed() As Byte
        Get
            If Not Me.IsAffected Then
                Return Me.m_MaxNoOfBillsAllowed
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "MaxNoOfBillsAllowed"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Assigning an Integer such as 300 fails in the conversion to Byte before this
                ' setter runs. So m_MaxNoOfBillsAllowed, DirtyFields and AssignmentParams all stay
                ' unchanged when that conversion throws.
                Me.m_MaxNoOfBillsAllowed = Value
                Me.DirtyFields("MaxNoOfBillsAllowed") = "MaxNoOfBillsAllowed"
                Me.AssignmentParams("@param_MaxNoOfBillsAllowed") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double with no bound. Values such as 150 or -10 are stored and queued unchanged.
    ''' </summary>
    Public Property DeductPerInExpDamage() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DeductPerInExpDamage
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DeductPerInExpDamage"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DeductPerInExpDamage = Value
                Me.DirtyFields("DeductPerInExpDamage") = "DeductPerInExpDamage"
                Me.AssignmentParams("@param_DeductPerInExpDamage") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing here compares a bill against this limit; the value is only loaded, held and queued.
    ''' After a load, 0 may mean a NULL column as well as a stored zero.
    ''' </summary>
    Public Property MaxValueInSingleBill() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MaxValueInSingleBill
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "MaxValueInSingleBill"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_MaxValueInSingleBill = Value
                Me.DirtyFields("MaxValueInSingleBill") = "MaxValueInSingleBill"
                Me.AssignmentParams("@param_MaxValueInSingleBill") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MaxValueInSingleDC is separate from MaxValueInSingleBill, with its own column and parameter.
    ''' Setting one does not change the other.
    ''' </summary>
    Public Property MaxValueInSingleDC() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_MaxValueInSingleDC
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "MaxValueInSingleDC"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_MaxValueInSingleDC = Value
                Me.DirtyFields("MaxValueInSingleDC") = "MaxValueInSingleDC"
                Me.AssignmentParams("@param_MaxValueInSingleDC") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, so fractional counts are stored and queued as given.
    ''' </summary>
    Public Property MaxNoOfDCAllowed() As Double
        Get
            ' Callers that assign this Double to an Integer variable convert it with rounding to
            ' even, so 2.5 becomes 2 and 3.5 becomes 4.
            If Not Me.IsAffected Then
                Return Me.m_MaxNoOfDCAllowed
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "MaxNoOfDCAllowed"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_MaxNoOfDCAllowed = Value
                Me.DirtyFields("MaxNoOfDCAllowed") = "MaxNoOfDCAllowed"
                Me.AssignmentParams("@param_MaxNoOfDCAllowed") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, unlike the Integer Salesmancode and CollectionSalesman. A value like "7" is kept
    ''' and queued as text, and no lookup links it to either of those codes.
    ''' </summary>
    Public Property DeliverySalesman() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DeliverySalesman
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DeliverySalesman"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DeliverySalesman = Value
                Me.DirtyFields("DeliverySalesman") = "DeliverySalesman"
                Me.AssignmentParams("@param_DeliverySalesman") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte; only 0 through 255 can be held or queued.
    ''' </summary>
    Public Property ExpiryDamageRateMode() As Byte
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExpiryDamageRateMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ExpiryDamageRateMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' Only Byte values reach this line, so the member and the queued parameter hold 0
                ' through 255.
                Me.m_ExpiryDamageRateMode = Value
                Me.DirtyFields("ExpiryDamageRateMode") = "ExpiryDamageRateMode"
                Me.AssignmentParams("@param_ExpiryDamageRateMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not linked to ExpiryDamageRateMode or DeductPerInExpDamage. Each of these is loaded and
    ''' queued from its own column, and changing one does not recalculate the others.
    ''' </summary>
    Public Property ExpiryDamageLessPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExpiryDamageLessPercentage
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ExpiryDamageLessPercentage"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ExpiryDamageLessPercentage = Value
                Me.DirtyFields("ExpiryDamageLessPercentage") = "ExpiryDamageLessPercentage"
                Me.AssignmentParams("@param_ExpiryDamageLessPercentage") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This class compares it neither with LicenseIssueDate nor with the current date. An expiry
    ''' earlier than the issue date is accepted and queued.
    ''' </summary>
    Public Property DLExpiryDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_DLExpiryDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DLExpiryDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DLExpiryDate = Value
                Me.DirtyFields("DLExpiryDate") = "DLExpiryDate"
                Me.AssignmentParams("@param_DLExpiryDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' When SetProperties names this property, the Hashtable value is queued as the caller's
    ''' object. A table entry holding the number 1 therefore queues 1, not True, and this getter
    ''' keeps returning the old Boolean.
    ''' </summary>
    Public Property ProductLevelFreeSchemes() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_ProductLevelFreeSchemes
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ProductLevelFreeSchemes"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ProductLevelFreeSchemes = Value
                Me.DirtyFields("ProductLevelFreeSchemes") = "ProductLevelFreeSchemes"
                Me.AssignmentParams("@param_ProductLevelFreeSchemes") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading this through GetProperties puts the Boolean into the caller's Hashtable as an
    ''' Object. The caller must convert it back, for example with CBool or DirectCast, before using
    ''' it as a Boolean.
    ''' </summary>
    Public Property AdvanceChequeForPurchases() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_AdvanceChequeForPurchases
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AdvanceChequeForPurchases"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AdvanceChequeForPurchases = Value
                Me.DirtyFields("AdvanceChequeForPurchases") = "AdvanceChequeForPurchases"
                Me.AssignmentParams("@param_AdvanceChequeForPurchases") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. Nothing here ties it to IsCompany, IsSalesRep or any other flag, so each can be
    ''' set without changing the others.
    ''' </summary>
    Public Property CustomerMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CustomerMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CustomerMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CustomerMode = Value
                Me.DirtyFields("CustomerMode") = "CustomerMode"
                Me.AssignmentParams("@param_CustomerMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. GetProperties resolves the keys "CSTType" and "CST Type". "CstType" fails
    ''' because the lookup is case-sensitive.
    ''' </summary>
    Public Property CSTType() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CSTType
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CSTType"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CSTType = Value
                Me.DirtyFields("CSTType") = "CSTType"
                Me.AssignmentParams("@param_CSTType") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Dlnumber1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Dlnumber1
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Dlnumber1"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Dlnumber1 = Value
                Me.DirtyFields("Dlnumber1") = "Dlnumber1"
                Me.AssignmentParams("@param_Dlnumber1") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, so letters and separators are kept. Unlike CSTType, which is an Integer, this
    ''' value is converted to a number nowhere in this class.
    ''' </summary>
    Public Property CSTNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CSTNumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CSTNumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CSTNumber = Value
                Me.DirtyFields("CSTNumber") = "CSTNumber"
                Me.AssignmentParams("@param_CSTNumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Order, Delivery, Delayed and Payment commissions are four separate Doubles. Nothing here
    ''' adds them up or checks their total against any limit.
    ''' </summary>
    Public Property OrderCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_OrderCommission
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "OrderCommission"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_OrderCommission = Value
                Me.DirtyFields("OrderCommission") = "OrderCommission"
                Me.AssignmentParams("@param_OrderCommission") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double. A decimal column value such as 2.35 becomes the nearest Double, which prints as
    ''' 2.35 but is not exactly that value.
    ''' </summary>
    Public Property DeliveryCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DeliveryCommission
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DeliveryCommission"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DeliveryCommission = Value
                Me.DirtyFields("DeliveryCommission") = "DeliveryCommission"
                Me.AssignmentParams("@param_DeliveryCommission") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Negative values are accepted: assigning -1.5 stores and queues -1.5.
    ''' </summary>
    Public Property DelayedCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DelayedCommission
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DelayedCommission"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DelayedCommission = Value
                Me.DirtyFields("DelayedCommission") = "DelayedCommission"
                Me.AssignmentParams("@param_DelayedCommission") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL column on first load leaves 0.0, so a caller cannot tell an unset commission from a
    ''' zero one.
    ''' </summary>
    Public Property PaymentCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PaymentCommission
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "PaymentCommission"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_PaymentCommission = Value
                Me.DirtyFields("PaymentCommission") = "PaymentCommission"
                Me.AssignmentParams("@param_PaymentCommission") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property Tngstnumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Tngstnumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Tngstnumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Tngstnumber = Value
                Me.DirtyFields("Tngstnumber") = "Tngstnumber"
                Me.AssignmentParams("@param_Tngstnumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. Any whole number is stored and queued, since this class holds no list of
    ''' accepted values.
    ''' </summary>
    Public Property Vatdealertype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Vatdealertype
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Vatdealertype"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Vatdealertype = Value
                Me.DirtyFields("Vatdealertype") = "Vatdealertype"
                Me.AssignmentParams("@param_Vatdealertype") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte; only 0 through 255 can be held or queued.
    ''' </summary>
    Public Property PackageType() As Byte
        Get
            If Not Me.IsAffected Then
                Return Me.m_PackageType
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "PackageType"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' A SetProperties entry for "PackageType" is not converted to Byte. A Hashtable
                ' value of 300 is therefore queued as 300, even though this setter could never
                ' hold it.
                Me.m_PackageType = Value
                Me.DirtyFields("PackageType") = "PackageType"
                Me.AssignmentParams("@param_PackageType") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A flag only. This class neither consults Creditdays nor stops any bill; it loads, holds and
    ''' queues the value like the other Booleans.
    ''' </summary>
    Public Property CheckCreditDaysToStopBill() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_CheckCreditDaysToStopBill
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CheckCreditDaysToStopBill"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CheckCreditDaysToStopBill = Value
                Me.DirtyFields("CheckCreditDaysToStopBill") = "CheckCreditDaysToStopBill"
                Me.AssignmentParams("@param_CheckCreditDaysToStopBill") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties reads this property with the key "IsQuotationAvailable" or "Is Quotation
    ''' Available", since every space is dropped before the lookup.
    ''' </summary>
    Public Property IsQuotationAvailable() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsQuotationAvailable
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsQuotationAvailable"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsQuotationAvailable = Value
                Me.DirtyFields("IsQuotationAvailable") = "IsQuotationAvailable"
                Me.AssignmentParams("@param_IsQuotationAvailable") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only a flag stored in the member. Nothing in this class blocks billing or reads this value
    ''' for any decision.
    ''' </summary>
    Public Property AllowBilling() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_AllowBilling
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AllowBilling"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AllowBilling = Value
                Me.DirtyFields("AllowBilling") = "AllowBilling"
                Me.AssignmentParams("@param_AllowBilling") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text, independent of LastBillNumber. The two are loaded and queued under separate names, and
    ''' neither is generated here.
    ''' </summary>
    Public Property LastReceiptNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastReceiptNo
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastReceiptNo"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastReceiptNo = Value
                Me.DirtyFields("LastReceiptNo") = "LastReceiptNo"
                Me.AssignmentParams("@param_LastReceiptNo") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date whose time part is kept when the column carries one. To compare only the day, a
    ''' caller must use LastReceiptDate.Date.
    ''' </summary>
    Public Property LastReceiptDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastReceiptDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastReceiptDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastReceiptDate = Value
                Me.DirtyFields("LastReceiptDate") = "LastReceiptDate"
                Me.AssignmentParams("@param_LastReceiptDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double. Formatting it to two decimals for display hides small binary errors but does not
    ''' remove them from the stored value.
    ''' </summary>
    Public Property LastReceiptAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastReceiptAmount
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastReceiptAmount"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastReceiptAmount = Value
                Me.DirtyFields("LastReceiptAmount") = "LastReceiptAmount"
                Me.AssignmentParams("@param_LastReceiptAmount") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date.MinValue marks "never loaded" on a fresh instance. The value is loaded and queued
    ''' independently of DLExpiryDate.
    ''' </summary>
    Public Property LicenseIssueDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LicenseIssueDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LicenseIssueDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LicenseIssueDate = Value
                Me.DirtyFields("LicenseIssueDate") = "LicenseIssueDate"
                Me.AssignmentParams("@param_LicenseIssueDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer day count with no range check here. Zero and negative values are stored and
    ''' queued as given.
    ''' </summary>
    Public Property BillTrackAckDueDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BillTrackAckDueDays
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BillTrackAckDueDays"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BillTrackAckDueDays = Value
                Me.DirtyFields("BillTrackAckDueDays") = "BillTrackAckDueDays"
                Me.AssignmentParams("@param_BillTrackAckDueDays") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored, returned and queued exactly as assigned. This class applies no transformation to
    ''' the value.
    ''' </summary>
    Public Property WebPassword() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_WebPassword
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "WebPassword"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_WebPassword = Value
                Me.DirtyFields("WebPassword") = "WebPassword"
                Me.AssignmentParams("@param_WebPassword") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text, held and queued as given. An empty string is queued as "", which is distinct from
    ''' Nothing.
    ''' </summary>
    Public Property BillMessage() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_BillMessage
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BillMessage"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BillMessage = Value
                Me.DirtyFields("BillMessage") = "BillMessage"
                Me.AssignmentParams("@param_BillMessage") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. Nothing here links it to Doordelivery or TransportCode; each is set and queued
    ''' separately.
    ''' </summary>
    Public Property BillDeliveryMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BillDeliveryMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BillDeliveryMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BillDeliveryMode = Value
                Me.DirtyFields("BillDeliveryMode") = "BillDeliveryMode"
                Me.AssignmentParams("@param_BillDeliveryMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer code. A NULL column leaves 0 on a new instance.
    ''' </summary>
    Public Property TransportCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransportCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "TransportCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_TransportCode = Value
                Me.DirtyFields("TransportCode") = "TransportCode"
                Me.AssignmentParams("@param_TransportCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean flag on the row. Nothing here relates it to Salesmancode or any other code.
    ''' </summary>
    Public Property IsSalesRep() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsSalesRep
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsSalesRep"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsSalesRep = Value
                Me.DirtyFields("IsSalesRep") = "IsSalesRep"
                Me.AssignmentParams("@param_IsSalesRep") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer count that this class never increments. It changes only through a load or an
    ''' assignment.
    ''' </summary>
    Public Property NoOfTimesBillPrint() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_NoOfTimesBillPrint
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "NoOfTimesBillPrint"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_NoOfTimesBillPrint = Value
                Me.DirtyFields("NoOfTimesBillPrint") = "NoOfTimesBillPrint"
                Me.AssignmentParams("@param_NoOfTimesBillPrint") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties resolves this property from "SalesReturnDiscountPercentage" or "Sales Return
    ''' Discount Percentage". The value is a Double kept exactly as assigned, with no rounding.
    ''' </summary>
    Public Property SalesReturnDiscountPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalesReturnDiscountPercentage
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "SalesReturnDiscountPercentage"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_SalesReturnDiscountPercentage = Value
                Me.DirtyFields("SalesReturnDiscountPercentage") = "SalesReturnDiscountPercentage"
                Me.AssignmentParams("@param_SalesReturnDiscountPercentage") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A limit held only as data. Nothing here counts claims or enforces the limit.
    ''' </summary>
    Public Property NoOfClaimsAllowedPerMonth() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_NoOfClaimsAllowedPerMonth
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "NoOfClaimsAllowedPerMonth"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_NoOfClaimsAllowedPerMonth = Value
                Me.DirtyFields("NoOfClaimsAllowedPerMonth") = "NoOfClaimsAllowedPerMonth"
                Me.AssignmentParams("@param_NoOfClaimsAllowedPerMonth") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. Negative values are accepted and queued.
    ''' </summary>
    Public Property PriorDueDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PriorDueDays
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "PriorDueDays"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_PriorDueDays = Value
                Me.DirtyFields("PriorDueDays") = "PriorDueDays"
                Me.AssignmentParams("@param_PriorDueDays") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No relation to other dates is checked. The value is stored and queued as assigned, time part
    ''' included.
    ''' </summary>
    Public Property ExhaustingDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExhaustingDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ExhaustingDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ExhaustingDate = Value
                Me.DirtyFields("ExhaustingDate") = "ExhaustingDate"
                Me.AssignmentParams("@param_ExhaustingDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean whose name starts with an uppercase Is, unlike isActive. GetProperties needs this
    ''' exact case.
    ''' </summary>
    Public Property IsCompany() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsCompany
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsCompany"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsCompany = Value
                Me.DirtyFields("IsCompany") = "IsCompany"
                Me.AssignmentParams("@param_IsCompany") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only stores the flag. No discount is computed or reversed in this class.
    ''' </summary>
    Public Property ReverseOverdueBillDiscount() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_ReverseOverdueBillDiscount
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ReverseOverdueBillDiscount"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ReverseOverdueBillDiscount = Value
                Me.DirtyFields("ReverseOverdueBillDiscount") = "ReverseOverdueBillDiscount"
                Me.AssignmentParams("@param_ReverseOverdueBillDiscount") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, not a Date. Any whole number is stored and queued.
    ''' </summary>
    Public Property ChequePostDateLimit() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ChequePostDateLimit
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ChequePostDateLimit"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ChequePostDateLimit = Value
                Me.DirtyFields("ChequePostDateLimit") = "ChequePostDateLimit"
                Me.AssignmentParams("@param_ChequePostDateLimit") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text kept apart from BankCode, Bankaccountnumber, BankPincode and BankStation. Filling
    ''' it does not fill any of those.
    ''' </summary>
    Public Property BankDetails() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_BankDetails
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BankDetails"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BankDetails = Value
                Me.DirtyFields("BankDetails") = "BankDetails"
                Me.AssignmentParams("@param_BankDetails") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean. Setting it changes neither DefaultProductDiscount nor Discountpercent.
    ''' </summary>
    Public Property DiscountForExciseDuty() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_DiscountForExciseDuty
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DiscountForExciseDuty"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DiscountForExciseDuty = Value
                Me.DirtyFields("DiscountForExciseDuty") = "DiscountForExciseDuty"
                Me.AssignmentParams("@param_DiscountForExciseDuty") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This flag and DefaultAddPercentage are set and queued separately. Turning the flag on does
    ''' not assign a percentage, and a percentage can be held while the flag is False.
    ''' </summary>
    Public Property AddPercentageInBill() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_AddPercentageInBill
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AddPercentageInBill"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AddPercentageInBill = Value
                Me.DirtyFields("AddPercentageInBill") = "AddPercentageInBill"
                Me.AssignmentParams("@param_AddPercentageInBill") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double percentage with no bound. After a fresh load, 0 may mean NULL or a stored zero.
    ''' </summary>
    Public Property DefaultAddPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DefaultAddPercentage
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DefaultAddPercentage"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DefaultAddPercentage = Value
                Me.DirtyFields("DefaultAddPercentage") = "DefaultAddPercentage"
                Me.AssignmentParams("@param_DefaultAddPercentage") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String like Pincode, but from a separate column. Setting one does not change the other.
    ''' </summary>
    Public Property BankPincode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_BankPincode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BankPincode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BankPincode = Value
                Me.DirtyFields("BankPincode") = "BankPincode"
                Me.AssignmentParams("@param_BankPincode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, while BankPincode is a String. On load, a numeric column converts to Integer,
    ''' and a text value like "12" is parsed to 12.
    ''' </summary>
    Public Property BankStation() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BankStation
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BankStation"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BankStation = Value
                Me.DirtyFields("BankStation") = "BankStation"
                Me.AssignmentParams("@param_BankStation") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double stored without rounding. It is not linked to Discountpercent or
    ''' DefaultAddPercentage.
    ''' </summary>
    Public Property DefaultProductDiscount() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_DefaultProductDiscount
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "DefaultProductDiscount"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_DefaultProductDiscount = Value
                Me.DirtyFields("DefaultProductDiscount") = "DefaultProductDiscount"
                Me.AssignmentParams("@param_DefaultProductDiscount") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, separate from ExpiryCreditnoteMode and ReturnAdjustmentMode, each with its own
    ''' parameter name.
    ''' </summary>
    Public Property ExpiryAdjustmentMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExpiryAdjustmentMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ExpiryAdjustmentMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ExpiryAdjustmentMode = Value
                Me.DirtyFields("ExpiryAdjustmentMode") = "ExpiryAdjustmentMode"
                Me.AssignmentParams("@param_ExpiryAdjustmentMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Spelled "Creditnote" with a lowercase n. "ExpiryCreditNoteMode" fails in GetProperties.
    ''' </summary>
    Public Property ExpiryCreditnoteMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExpiryCreditnoteMode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "ExpiryCreditnoteMode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_ExpiryCreditnoteMode = Value
                Me.DirtyFields("ExpiryCreditnoteMode") = "ExpiryCreditnoteMode"
                Me.AssignmentParams("@param_ExpiryCreditnoteMode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A full Date including the year. Nothing here reduces it to a month and day or compares it
    ''' with the current date.
    ''' </summary>
    Public Property AnniversaryDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_AnniversaryDate
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AnniversaryDate"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AnniversaryDate = Value
                Me.DirtyFields("AnniversaryDate") = "AnniversaryDate"
                Me.AssignmentParams("@param_AnniversaryDate") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The suffix is in capitals. GetProperties accepts "AllowSMS" or "Allow SMS", but not
    ''' "AllowSms".
    ''' </summary>
    Public Property AllowSMS() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_AllowSMS
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AllowSMS"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AllowSMS = Value
                Me.DirtyFields("AllowSMS") = "AllowSMS"
                Me.AssignmentParams("@param_AllowSMS") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean flag that is stored and queued. Nothing here schedules or sends anything.
    ''' </summary>
    Public Property IsReminderRequired() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsReminderRequired
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsReminderRequired"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsReminderRequired = Value
                Me.DirtyFields("IsReminderRequired") = "IsReminderRequired"
                Me.AssignmentParams("@param_IsReminderRequired") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean not tied to ReturnAdjustmentMode or SalesReturnDiscountPercentage, which are set
    ''' on their own.
    ''' </summary>
    Public Property AllowSalesReturn() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_AllowSalesReturn
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "AllowSalesReturn"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_AllowSalesReturn = Value
                Me.DirtyFields("AllowSalesReturn") = "AllowSalesReturn"
                Me.AssignmentParams("@param_AllowSalesReturn") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A flag only. This class computes no outstanding amount.
    ''' </summary>
    Public Property PrintOutstandingInBill() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_PrintOutstandingInBill
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "PrintOutstandingInBill"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_PrintOutstandingInBill = Value
                Me.DirtyFields("PrintOutstandingInBill") = "PrintOutstandingInBill"
                Me.AssignmentParams("@param_PrintOutstandingInBill") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean, independent of WebPassword. Either can be held whatever the other's value is.
    ''' </summary>
    Public Property WebOrderEnabled() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_WebOrderEnabled
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "WebOrderEnabled"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_WebOrderEnabled = Value
                Me.DirtyFields("WebOrderEnabled") = "WebOrderEnabled"
                Me.AssignmentParams("@param_WebOrderEnabled") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The flag and InsuranceCompanyCode are separate. A code can be held while this is False, and
    ''' setting the flag to False does not clear the code.
    ''' </summary>
    Public Property IsInsuranceCompany() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsInsuranceCompany
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsInsuranceCompany"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsInsuranceCompany = Value
                Me.DirtyFields("IsInsuranceCompany") = "IsInsuranceCompany"
                Me.AssignmentParams("@param_IsInsuranceCompany") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer code, 0 when it was never loaded or assigned. No lookup against any other table
    ''' happens here.
    ''' </summary>
    Public Property InsuranceCompanyCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_InsuranceCompanyCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "InsuranceCompanyCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_InsuranceCompanyCode = Value
                Me.DirtyFields("InsuranceCompanyCode") = "InsuranceCompanyCode"
                Me.AssignmentParams("@param_InsuranceCompanyCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean stored and queued as given. A NULL column leaves False.
    ''' </summary>
    Public Property IsSalesExport() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsSalesExport
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "IsSalesExport"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_IsSalesExport = Value
                Me.DirtyFields("IsSalesExport") = "IsSalesExport"
                Me.AssignmentParams("@param_IsSalesExport") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. GetProperties finds it under "BeatCode" or "Beat Code".
    ''' </summary>
    Public Property BeatCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BeatCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "BeatCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_BeatCode = Value
                Me.DirtyFields("BeatCode") = "BeatCode"
                Me.AssignmentParams("@param_BeatCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer from its own column. It is neither computed from nor checked against
    ''' Dateofbirth.
    ''' </summary>
    Public Property Age() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Age
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Age"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                ' A negative or very large age is accepted, because the setter checks only
                ' IsAffected and ExpressionParams before storing and queuing.
                Me.m_Age = Value
                Me.DirtyFields("Age") = "Age"
                Me.AssignmentParams("@param_Age") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text, separate from Lastadmissiondate and Lastadmissiontime, which are Dates. The
    ''' capitalisation differs: "LastAdmission" here, "Lastadmission" in those two, and
    ''' GetProperties treats these as different names.
    ''' </summary>
    Public Property LastAdmissionNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastAdmissionNumber
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastAdmissionNumber"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastAdmissionNumber = Value
                Me.DirtyFields("LastAdmissionNumber") = "LastAdmissionNumber"
                Me.AssignmentParams("@param_LastAdmissionNumber") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A single Date carrying both date and time. The admission values, by contrast, use two
    ''' columns.
    ''' </summary>
    Public Property LastDischargeDatetime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastDischargeDatetime
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "LastDischargeDatetime"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_LastDischargeDatetime = Value
                Me.DirtyFields("LastDischargeDatetime") = "LastDischargeDatetime"
                Me.AssignmentParams("@param_LastDischargeDatetime") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer. Nothing here relates it to Citycode or State.
    ''' </summary>
    Public Property CountryCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CountryCode
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "CountryCode"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_CountryCode = Value
                Me.DirtyFields("CountryCode") = "CountryCode"
                Me.AssignmentParams("@param_CountryCode") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties resolves "Contactperson2" or "Contact person 2". "ContactPerson2" fails
    ''' because of the uppercase P.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Contactperson2
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "Contactperson2"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_Contactperson2 = Value
                Me.DirtyFields("Contactperson2") = "Contactperson2"
                Me.AssignmentParams("@param_Contactperson2") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    Public Property PoreferenceNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_PoreferenceNo
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "PoreferenceNo"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_PoreferenceNo = Value
                Me.DirtyFields("PoreferenceNo") = "PoreferenceNo"
                Me.AssignmentParams("@param_PoreferenceNo") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the last column in both the property list and the loader. Adding a column takes a
    ''' new m_ field, a property whose three name literals match its name, and a loader block that
    ''' names the same column twice.
    ''' </summary>
    Public Property NoOfMonthExpiryAllowed() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_NoOfMonthExpiryAllowed
            Else
                Throw New NoCurrentCustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                Dim exceptionProperyName As String
                exceptionProperyName = "NoOfMonthExpiryAllowed"
                If Me.ExpressionParams.ContainsKey("@param_" & exceptionProperyName) Then
                    Throw New ExpressionFoundException(exceptionProperyName)
                End If
                Me.m_NoOfMonthExpiryAllowed = Value
                Me.DirtyFields("NoOfMonthExpiryAllowed") = "NoOfMonthExpiryAllowed"
                Me.AssignmentParams("@param_NoOfMonthExpiryAllowed") = Value
            Else
                Throw New NoCurrentCustomerException
            End If
        End Set
    End Property

    ''' <summary>
    ''' For a wrapper built without a condition. The table name is fixed to "Customers".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are handed to GenericWrapper as they are. This class keeps no
        ' reference of its own to either, so all later database work goes through the base class.
        MyBase.New(Connection, Transaction)
        ' MyBase.New must be the first statement in a VB constructor. So Table is set only
        ' after the base constructor has finished, and anything that constructor does runs
        ' before Table holds "Customers".
        MyBase.Table = "Customers"
    End Sub

    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag to the base class unchanged.
    ''' IsLockRequired defaults to False, and Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed through as given. This class does not read, check or alter it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after the base constructor returns, for the same reason as in the other
        ' constructor.
        MyBase.Table = "Customers"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the member fields. The reader must already be
    ''' positioned on a row. Nothing is added to DirtyFields or AssignmentParams, so loading a
    ''' row never marks a field for saving. Every column named below must be present in the
    ''' result set. IDataReader.GetOrdinal throws IndexOutOfRangeException for an unknown name,
    ''' so a query that omits one column fails there, with the members before it already
    ''' overwritten and the members after it untouched.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column goes through the same three steps: find its ordinal, skip the column if it
        ' is NULL, and otherwise convert with CType into the member's type. GetOrdinal runs twice
        ' per column, once for the NULL test and once for GetValue. IsAffected is not checked
        ' anywhere in this method.
        Try
            ' A NULL column is skipped, not cleared. The member keeps what it held before: the
            ' type's default on a fresh instance (0, False, Nothing or Date.MinValue), or the
            ' previous row's value if the same instance is loaded again. A later NULL
            ' therefore cannot be told apart from an unchanged value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                ' Customercode loads like every Integer column. A stored value too large for
                ' Integer, such as a bigint 3000000000, raises OverflowException here, before any
                ' other member has been written.
                Me.m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Oldcode")) Then
                ' CType on a String column value keeps the text as it is. The loader trims
                ' nothing, so a fixed-width char column keeps its trailing padding.
                Me.m_Oldcode = CType(Reader.GetValue(Reader.GetOrdinal("Oldcode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
                Me.m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                Me.m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                Me.m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                Me.m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                Me.m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                Me.m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                Me.m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                Me.m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then
                Me.m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                Me.m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then
                Me.m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companycode")) Then
                Me.m_Companycode = CType(Reader.GetValue(Reader.GetOrdinal("Companycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Allowcredit")) Then
                ' CType to Boolean turns any non-zero number into True and zero into False. A
                ' string column must read "True" or "False", or the conversion throws
                ' InvalidCastException.
                Me.m_Allowcredit = CType(Reader.GetValue(Reader.GetOrdinal("Allowcredit")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditissued")) Then
                ' A decimal column value is converted to binary floating point. An amount such
                ' as 0.1 is held as the nearest Double, so an exact equality test on a value
                ' read back can fail.
                Me.m_Creditissued = CType(Reader.GetValue(Reader.GetOrdinal("Creditissued")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditlimit")) Then
                Me.m_Creditlimit = CType(Reader.GetValue(Reader.GetOrdinal("Creditlimit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercent")) Then
                Me.m_Discountpercent = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercent")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then
                Me.m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doordelivery")) Then
                Me.m_Doordelivery = CType(Reader.GetValue(Reader.GetOrdinal("Doordelivery")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditaccount")) Then
                Me.m_Creditaccount = CType(Reader.GetValue(Reader.GetOrdinal("Creditaccount")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then
                Me.m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then
                Me.m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Areacode")) Then
                Me.m_Areacode = CType(Reader.GetValue(Reader.GetOrdinal("Areacode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Officephone")) Then
                Me.m_Officephone = CType(Reader.GetValue(Reader.GetOrdinal("Officephone")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Title")) Then
                Me.m_Title = CType(Reader.GetValue(Reader.GetOrdinal("Title")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Alternatecode")) Then
                Me.m_Alternatecode = CType(Reader.GetValue(Reader.GetOrdinal("Alternatecode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Categorycode")) Then
                Me.m_Categorycode = CType(Reader.GetValue(Reader.GetOrdinal("Categorycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateCategory")) Then
                Me.m_RateCategory = CType(Reader.GetValue(Reader.GetOrdinal("RateCategory")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ratetype")) Then
                Me.m_Ratetype = CType(Reader.GetValue(Reader.GetOrdinal("Ratetype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                Me.m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Referencecode")) Then
                Me.m_Referencecode = CType(Reader.GetValue(Reader.GetOrdinal("Referencecode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
                ' When this column is NULL on the first load, the member stays at
                ' Date.MinValue. Code reading Creationdate cannot tell "no date" apart from
                ' that value.
                Me.m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Accounttype")) Then
                Me.m_Accounttype = CType(Reader.GetValue(Reader.GetOrdinal("Accounttype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadmissiondate")) Then
                Me.m_Lastadmissiondate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadmissiondate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadmissiontime")) Then
                ' This is a separate column from Lastadmissiondate and is loaded
                ' independently. A Date holds both a date part and a time part, and neither
                ' member is derived from the other here.
                Me.m_Lastadmissiontime = CType(Reader.GetValue(Reader.GetOrdinal("Lastadmissiontime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtype")) Then
                Me.m_Billtype = CType(Reader.GetValue(Reader.GetOrdinal("Billtype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
                Me.m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
                Me.m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then
                Me.m_LastBillAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modeofpayment")) Then
                Me.m_Modeofpayment = CType(Reader.GetValue(Reader.GetOrdinal("Modeofpayment")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                Me.m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bankaccountnumber")) Then
                Me.m_Bankaccountnumber = CType(Reader.GetValue(Reader.GetOrdinal("Bankaccountnumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardvaliditydate")) Then
                Me.m_Creditcardvaliditydate = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardvaliditydate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                Me.m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesman")) Then
                Me.m_CollectionSalesman = CType(Reader.GetValue(Reader.GetOrdinal("CollectionSalesman")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditdays")) Then
                ' If this column is stored with a fractional part, CType to Integer rounds
                ' half to even rather than truncating. For example, 2.5 becomes 2 and 3.5
                ' becomes 4.
                Me.m_Creditdays = CType(Reader.GetValue(Reader.GetOrdinal("Creditdays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateofbirth")) Then
                Me.m_Dateofbirth = CType(Reader.GetValue(Reader.GetOrdinal("Dateofbirth")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sex")) Then
                Me.m_Sex = CType(Reader.GetValue(Reader.GetOrdinal("Sex")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tinnumber")) Then
                Me.m_Tinnumber = CType(Reader.GetValue(Reader.GetOrdinal("Tinnumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionid")) Then
                Me.m_Transactionid = CType(Reader.GetValue(Reader.GetOrdinal("Transactionid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Roombedno")) Then
                Me.m_Roombedno = CType(Reader.GetValue(Reader.GetOrdinal("Roombedno")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customerloyalty")) Then
                Me.m_Customerloyalty = CType(Reader.GetValue(Reader.GetOrdinal("Customerloyalty")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dlnumber")) Then
                Me.m_Dlnumber = CType(Reader.GetValue(Reader.GetOrdinal("Dlnumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                Me.m_ContactPerson = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPPhone")) Then
                Me.m_CPPhone = CType(Reader.GetValue(Reader.GetOrdinal("CPPhone")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerUniversalCode")) Then
                Me.m_CustomerUniversalCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerUniversalCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjustmentMode")) Then
                Me.m_ReturnAdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjustmentMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidSeries")) Then
                Me.m_ValidSeries = CType(Reader.GetValue(Reader.GetOrdinal("ValidSeries")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfBillsAllowed")) Then
                ' CType to Byte accepts only 0 through 255. A stored value such as 300 raises
                ' OverflowException here, and the rest of the row is not loaded.
                Me.m_MaxNoOfBillsAllowed = CType(Reader.GetValue(Reader.GetOrdinal("MaxNoOfBillsAllowed")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeductPerInExpDamage")) Then
                Me.m_DeductPerInExpDamage = CType(Reader.GetValue(Reader.GetOrdinal("DeductPerInExpDamage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleBill")) Then
                Me.m_MaxValueInSingleBill = CType(Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleBill")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleDC")) Then
                Me.m_MaxValueInSingleDC = CType(Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleDC")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfDCAllowed")) Then
                ' This count column is read as Double, so a stored fractional value passes
                ' through as is. MaxNoOfBillsAllowed, by contrast, is read as Byte.
                Me.m_MaxNoOfDCAllowed = CType(Reader.GetValue(Reader.GetOrdinal("MaxNoOfDCAllowed")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesman")) Then
                Me.m_DeliverySalesman = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesman")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageRateMode")) Then
                ' Like MaxNoOfBillsAllowed, this converts to Byte. A negative stored value such as
                ' -1 also raises OverflowException.
                Me.m_ExpiryDamageRateMode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageRateMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageLessPercentage")) Then
                Me.m_ExpiryDamageLessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageLessPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DLExpiryDate")) Then
                Me.m_DLExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("DLExpiryDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelFreeSchemes")) Then
                Me.m_ProductLevelFreeSchemes = CType(Reader.GetValue(Reader.GetOrdinal("ProductLevelFreeSchemes")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdvanceChequeForPurchases")) Then
                Me.m_AdvanceChequeForPurchases = CType(Reader.GetValue(Reader.GetOrdinal("AdvanceChequeForPurchases")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerMode")) Then
                Me.m_CustomerMode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then
                Me.m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dlnumber1")) Then
                Me.m_Dlnumber1 = CType(Reader.GetValue(Reader.GetOrdinal("Dlnumber1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTNumber")) Then
                Me.m_CSTNumber = CType(Reader.GetValue(Reader.GetOrdinal("CSTNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCommission")) Then
                Me.m_OrderCommission = CType(Reader.GetValue(Reader.GetOrdinal("OrderCommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryCommission")) Then
                Me.m_DeliveryCommission = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryCommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DelayedCommission")) Then
                Me.m_DelayedCommission = CType(Reader.GetValue(Reader.GetOrdinal("DelayedCommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentCommission")) Then
                Me.m_PaymentCommission = CType(Reader.GetValue(Reader.GetOrdinal("PaymentCommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstnumber")) Then
                Me.m_Tngstnumber = CType(Reader.GetValue(Reader.GetOrdinal("Tngstnumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Vatdealertype")) Then
                Me.m_Vatdealertype = CType(Reader.GetValue(Reader.GetOrdinal("Vatdealertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageType")) Then
                ' A third Byte conversion. A decimal column value is rounded to even first: 254.5
                ' becomes 254 and loads, while 255.5 becomes 256 and raises OverflowException.
                Me.m_PackageType = CType(Reader.GetValue(Reader.GetOrdinal("PackageType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckCreditDaysToStopBill")) Then
                Me.m_CheckCreditDaysToStopBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckCreditDaysToStopBill")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsQuotationAvailable")) Then
                Me.m_IsQuotationAvailable = CType(Reader.GetValue(Reader.GetOrdinal("IsQuotationAvailable")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowBilling")) Then
                Me.m_AllowBilling = CType(Reader.GetValue(Reader.GetOrdinal("AllowBilling")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptNo")) Then
                Me.m_LastReceiptNo = CType(Reader.GetValue(Reader.GetOrdinal("LastReceiptNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptDate")) Then
                Me.m_LastReceiptDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceiptDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptAmount")) Then
                Me.m_LastReceiptAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastReceiptAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LicenseIssueDate")) Then
                Me.m_LicenseIssueDate = CType(Reader.GetValue(Reader.GetOrdinal("LicenseIssueDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTrackAckDueDays")) Then
                Me.m_BillTrackAckDueDays = CType(Reader.GetValue(Reader.GetOrdinal("BillTrackAckDueDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebPassword")) Then
                Me.m_WebPassword = CType(Reader.GetValue(Reader.GetOrdinal("WebPassword")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMessage")) Then
                Me.m_BillMessage = CType(Reader.GetValue(Reader.GetOrdinal("BillMessage")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDeliveryMode")) Then
                Me.m_BillDeliveryMode = CType(Reader.GetValue(Reader.GetOrdinal("BillDeliveryMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) Then
                Me.m_TransportCode = CType(Reader.GetValue(Reader.GetOrdinal("TransportCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSalesRep")) Then
                Me.m_IsSalesRep = CType(Reader.GetValue(Reader.GetOrdinal("IsSalesRep")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfTimesBillPrint")) Then
                Me.m_NoOfTimesBillPrint = CType(Reader.GetValue(Reader.GetOrdinal("NoOfTimesBillPrint")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnDiscountPercentage")) Then
                Me.m_SalesReturnDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("SalesReturnDiscountPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfClaimsAllowedPerMonth")) Then
                Me.m_NoOfClaimsAllowedPerMonth = CType(Reader.GetValue(Reader.GetOrdinal("NoOfClaimsAllowedPerMonth")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriorDueDays")) Then
                Me.m_PriorDueDays = CType(Reader.GetValue(Reader.GetOrdinal("PriorDueDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExhaustingDate")) Then
                Me.m_ExhaustingDate = CType(Reader.GetValue(Reader.GetOrdinal("ExhaustingDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsCompany")) Then
                Me.m_IsCompany = CType(Reader.GetValue(Reader.GetOrdinal("IsCompany")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReverseOverdueBillDiscount")) Then
                Me.m_ReverseOverdueBillDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ReverseOverdueBillDiscount")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePostDateLimit")) Then
                Me.m_ChequePostDateLimit = CType(Reader.GetValue(Reader.GetOrdinal("ChequePostDateLimit")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankDetails")) Then
                Me.m_BankDetails = CType(Reader.GetValue(Reader.GetOrdinal("BankDetails")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountForExciseDuty")) Then
                Me.m_DiscountForExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("DiscountForExciseDuty")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AddPercentageInBill")) Then
                Me.m_AddPercentageInBill = CType(Reader.GetValue(Reader.GetOrdinal("AddPercentageInBill")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultAddPercentage")) Then
                Me.m_DefaultAddPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultAddPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankPincode")) Then
                Me.m_BankPincode = CType(Reader.GetValue(Reader.GetOrdinal("BankPincode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankStation")) Then
                Me.m_BankStation = CType(Reader.GetValue(Reader.GetOrdinal("BankStation")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultProductDiscount")) Then
                Me.m_DefaultProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("DefaultProductDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryAdjustmentMode")) Then
                Me.m_ExpiryAdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryAdjustmentMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryCreditnoteMode")) Then
                Me.m_ExpiryCreditnoteMode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryCreditnoteMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AnniversaryDate")) Then
                Me.m_AnniversaryDate = CType(Reader.GetValue(Reader.GetOrdinal("AnniversaryDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowSMS")) Then
                Me.m_AllowSMS = CType(Reader.GetValue(Reader.GetOrdinal("AllowSMS")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsReminderRequired")) Then
                Me.m_IsReminderRequired = CType(Reader.GetValue(Reader.GetOrdinal("IsReminderRequired")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowSalesReturn")) Then
                Me.m_AllowSalesReturn = CType(Reader.GetValue(Reader.GetOrdinal("AllowSalesReturn")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOutstandingInBill")) Then
                Me.m_PrintOutstandingInBill = CType(Reader.GetValue(Reader.GetOrdinal("PrintOutstandingInBill")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebOrderEnabled")) Then
                Me.m_WebOrderEnabled = CType(Reader.GetValue(Reader.GetOrdinal("WebOrderEnabled")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsInsuranceCompany")) Then
                Me.m_IsInsuranceCompany = CType(Reader.GetValue(Reader.GetOrdinal("IsInsuranceCompany")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyCode")) Then
                Me.m_InsuranceCompanyCode = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSalesExport")) Then
                Me.m_IsSalesExport = CType(Reader.GetValue(Reader.GetOrdinal("IsSalesExport")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeatCode")) Then
                Me.m_BeatCode = CType(Reader.GetValue(Reader.GetOrdinal("BeatCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Age")) Then
                ' Age is loaded from its own column. It is not computed from Dateofbirth, and
                ' the two can disagree.
                Me.m_Age = CType(Reader.GetValue(Reader.GetOrdinal("Age")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAdmissionNumber")) Then
                Me.m_LastAdmissionNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastAdmissionNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastDischargeDatetime")) Then
                Me.m_LastDischargeDatetime = CType(Reader.GetValue(Reader.GetOrdinal("LastDischargeDatetime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CountryCode")) Then
                Me.m_CountryCode = CType(Reader.GetValue(Reader.GetOrdinal("CountryCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then
                Me.m_Contactperson2 = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoreferenceNo")) Then
                Me.m_PoreferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("PoreferenceNo")), String)
            End If
            ' This is the last column read. Every column above it must also be present for
            ' this line to be reached.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfMonthExpiryAllowed")) Then
                Me.m_NoOfMonthExpiryAllowed = CType(Reader.GetValue(Reader.GetOrdinal("NoOfMonthExpiryAllowed")), Integer)
            End If
        Catch ex As Exception
            ' Every failure inside the Try, whether a missing column, a NULL test or a conversion,
            ' leaves through here as the same exception object. Throw ex restarts its stack trace
            ' at this line, so the trace no longer shows which statement inside the Try failed.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues a batch of column values by name. It marks each key dirty and records its
    ''' parameter, but does not call the property setters. So there is no IsAffected check, no
    ''' ExpressionParams check, and no update of the m_ members. Until the record is reloaded,
    ''' the getters keep returning the old values while the queued ones wait to be saved. An
    ''' empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' If PropertyTable is Nothing, the Keys access fails with NullReferenceException, which is
        ' rethrown below. Nothing has been queued at that point.
        Try
            Dim key As String
            ' Hashtable enumeration order is not defined. If two keys collapse to the same name
            ' once spaces are removed, such as "Credit limit" and "Creditlimit", the value left in
            ' AssignmentParams is whichever of the two is visited last.
            For Each key In PropertyTable.Keys
                ' DirtyFields and the parameter name below both have the key's spaces removed. For
                ' example, "Credit limit" produces DirtyFields("Creditlimit") and
                ' AssignmentParams("@param_Creditlimit"), the form the property setters use.
                ' Concatenating with empty strings leaves the name text unchanged.
                DirtyFields(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
                ' The value is stored as supplied, with no conversion to the column's type.
                ' Nothing is stored as Nothing, and a string where a number is expected stays
                ' a string. Only spaces are removed from the parameter name; other characters
                ' in the key are kept.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next key
        Catch ex As Exception
            ' A failure partway through leaves the keys already visited marked dirty and queued.
            ' DirtyFields and AssignmentParams are not rolled back.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in values for the keys the caller supplies; any values already under those keys
    ''' are ignored and replaced. Keys are property names, and spaces inside them are tolerated.
    ''' An empty table returns unchanged. A key that matches no public property raises
    ''' PropertyNotFoundException after the earlier keys have been filled.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' This is a local copy of the keys only. The values written back always go into the
        ' caller's PropertyTable, not into this table.
        Dim returnTable As New Hashtable
        ' If PropertyTable is Nothing, the first Keys access fails with NullReferenceException. An
        ' empty table skips both loops and returns at once. The caller's reference is never
        ' replaced, only its entries are overwritten.
        Try
            Dim key As String
            ' Me.GetType returns the runtime type, not GenericCustomer. The class is
            ' MustInherit, so the runtime type is always a derived class, and public
            ' properties declared there can be fetched by name too.
            Dim tableType As Type = Me.GetType
            Dim pInfo As PropertyInfo
            ' The keys are copied into a separate table before any values are written back.
            ' Assigning to PropertyTable(key) changes the Hashtable's version, even when the
            ' key already exists. Enumerating PropertyTable.Keys directly while writing to it
            ' would therefore throw InvalidOperationException on the next step of the loop.
            ' Iterating the copy and writing into the original avoids that.
            For Each key In PropertyTable.Keys
                ' Add cannot meet a duplicate here, because the keys come from another Hashtable,
                ' which holds each key only once.
                returnTable.Add(key, PropertyTable.Item(key))
            Next key
            ' Both loops walk Hashtable keys in an unspecified order. So which keys are already
            ' filled when an unknown key throws cannot be predicted from the order in which the
            ' caller added them.
            For Each key In returnTable.Keys
                ' The lookup uses the key with every space removed, and Type.GetProperty with
                ' no binding flags matches public properties by exact, case-sensitive name.
                ' For example, "Credit limit" becomes "Creditlimit" and finds the Double
                ' property Creditlimit. "creditlimit" finds nothing and goes to the exception
                ' branch.
                pInfo = tableType.GetProperty((Replace(key, " ", "")))
                ' GetProperty also matches public properties declared on GenericWrapper or the
                ' derived class, not only the columns here. If more than one public property has
                ' the name, it throws AmbiguousMatchException rather than returning Nothing. An
                ' indexed property would fail in GetValue with TargetParameterCountException.
                ' Either exception passes out through the Catch below.
                If Not pInfo Is Nothing Then
                    ' PropertyInfo.GetValue runs the property's Get accessor, so the
                    ' IsAffected check applies here as well. An exception thrown inside a
                    ' getter, such as NoCurrentCustomerException, does not reach the caller
                    ' directly. Reflection wraps it in a TargetInvocationException, and the
                    ' original exception is in its InnerException. A caller that catches
                    ' NoCurrentCustomerException by type will miss it on this path.
                    PropertyTable(key) = pInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the whole call. Keys handled earlier in the loop
                    ' already hold their new values in PropertyTable, so the caller's table is
                    ' left partly filled. The message and the type argument always say
                    ' "Customer", whatever the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Customer", Replace(key, " ", ""), "Customer")
                End If
            Next key
        Catch ex As Exception
            ' The PropertyNotFoundException thrown above is caught here and thrown again as the
            ' same object, so callers can still catch it by its type.
            Throw ex
        End Try
    End Sub

End Class
