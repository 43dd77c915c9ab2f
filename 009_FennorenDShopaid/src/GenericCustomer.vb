Option Explicit On

Imports System.Reflection
<Serializable()>Public MustInherit Class GenericCustomer
    Inherits GenericWrapper

    ''' <summary>
    ''' Each member holds the last value loaded or assigned. Value types start at their defaults (0,
    ''' False or DateTime.MinValue) and Strings at Nothing. They keep that value until a non-NULL
    ''' column or a setter replaces it.
    ''' </summary>
    Private m_Customercode As Integer
    ''' <summary>
    ''' Every m_ member, this one included, is an instance field of a primitive type, String or
    ''' DateTime, so the Serializable attribute on the class covers all of them. Serializing an
    ''' instance also needs GenericWrapper and the runtime derived type to be marked serializable,
    ''' because the formatter walks the whole inheritance chain.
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
    ''' <summary>
    ''' A Double holds binary fractions, so an amount such as 0.1 is stored as the nearest binary
    ''' value. Sums of such amounts can differ from decimal arithmetic in the last digits: 0.1 + 0.2
    ''' gives 0.30000000000000004. Every money-style member here is a Double, so this applies to all
    ''' of them.
    ''' </summary>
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
    ''' <summary>
    ''' DateTime members have no NULL state. An unloaded value and a loaded NULL both read as
    ''' DateTime.MinValue, so the getter cannot tell "never set" apart from "stored as NULL".
    ''' </summary>
    Private m_Creationdate As DateTime
    Private m_Accounttype As Integer
    Private m_Lastadmissiondate As DateTime
    Private m_Lastadmissiontime As DateTime
    Private m_Billtype As Integer
    Private m_LastBillNumber As String
    Private m_LastBillDate As DateTime
    Private m_LastBillAmount As Double
    Private m_Modeofpayment As Integer
    Private m_BankCode As Integer
    Private m_Bankaccountnumber As String
    Private m_Creditcardvaliditydate As DateTime
    Private m_Salesmancode As Integer
    Private m_CollectionSalesman As Integer
    Private m_Creditdays As Integer
    Private m_Dateofbirth As DateTime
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
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_ValidSeries As String
    ''' <summary>
    ''' This is one of three Byte members, with m_ExpiryDamageRateMode and m_PackageType. The other
    ''' count-like members use Integer, or Double in the case of m_MaxNoOfDCAllowed, so their ranges
    ''' differ widely.
    ''' </summary>
    Private m_MaxNoOfBillsAllowed As Byte
    Private m_DeductPerInExpDamage As Double
    Private m_MaxValueInSingleBill As Double
    Private m_MaxValueInSingleDC As Double
    Private m_MaxNoOfDCAllowed As Double
    Private m_DeliverySalesman As String
    Private m_ExpiryDamageRateMode As Byte
    Private m_ExpiryDamageLessPercentage As Double
    Private m_DLExpiryDate As DateTime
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
    Private m_LastReceiptDate As DateTime
    Private m_LastReceiptAmount As Double
    Private m_LicenseIssueDate As DateTime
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
    Property Customercode() As Integer
        Get
            ' IsAffected is read on every access and is not captured at load time. So a value that
            ' was readable starts throwing as soon as the flag becomes True, even though
            ' m_Customercode still holds it.
            If Not Me.IsAffected Then
                Return m_Customercode
            Else
                ' This path returns no fallback value. GetProperties reaches this same throw
                ' through reflection when it reads this property by name.
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
            ' sees NoCurrentCustomerException, not ExpressionFoundException.
            If Not Me.IsAffected Then
                ' This key and the AssignmentParams key three lines below must stay the same
                ' string. If they differ, this guard no longer sees an expression registered for
                ' this field.
                If ExpressionParams.ContainsKey("@param_Customercode") Then
                    ' Nothing in this class removes entries from ExpressionParams. Once
                    ' "@param_Customercode" is present, every later assignment through this setter
                    ' throws. SetProperties, which never tests ExpressionParams, can still queue a
                    ' value under that key.
                    Throw New ExpressionFoundException("Customercode")
                Else
                    ' The member is written first, then DirtyFields, then AssignmentParams, and
                    ' none of these writes is undone if a later one throws. The code field can be
                    ' reassigned like any other column, and doing so marks it changed.
                    m_Customercode = Value
                    ' The key and the value of this entry are both the bare property name, without
                    ' the "@param_" prefix that AssignmentParams uses. Assigning twice writes the
                    ' same key again and does not add a second entry. Assigning the value the
                    ' member already holds still marks the field, because no comparison with the
                    ' old value is made.
                    DirtyFields.Item("Customercode") = "Customercode"
                    ' The queued value is the Integer passed in, boxed, and it is independent of
                    ' the member from then on. For example, set 7 and then load a row whose column
                    ' holds 9: the getter returns 9 while AssignmentParams still holds 7, because
                    ' the loader never touches AssignmentParams.
                    AssignmentParams.Item("@param_Customercode") = Value
                End If
            Else
                ' Reaching this line means nothing was written. The member, DirtyFields and
                ' AssignmentParams keep what they held before the call.
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' For a String property, the setter accepts Nothing and handles it like any other value: it is
    ''' stored, marked in DirtyFields and queued. The getter then returns Nothing.
    ''' </summary>
    Property Oldcode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Oldcode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The test looks for this exact key only. An ExpressionParams entry stored under
                ' any other key does not block this setter.
                If ExpressionParams.ContainsKey("@param_Oldcode") Then
                    Throw New ExpressionFoundException("Oldcode")
                Else
                    m_Oldcode = Value
                    DirtyFields.Item("Oldcode") = "Oldcode"
                    ' Strings are immutable, so the queued object and the member can share one
                    ' instance. A later assignment replaces the member's reference and leaves the
                    ' queued value as it was, unless the setter runs again.
                    AssignmentParams.Item("@param_Oldcode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Neither path trims or changes case. A value with a leading space, such as " ABC", is stored
    ''' and queued with the space, and a loaded column keeps whatever spacing it held.
    ''' </summary>
    Property Customername() As String
        Get
            If Not Me.IsAffected Then
                Return m_Customername
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customername") Then
                    Throw New ExpressionFoundException("Customername")
                Else
                    m_Customername = Value
                    DirtyFields.Item("Customername") = "Customername"
                    AssignmentParams.Item("@param_Customername") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This class sets no length limit. A 500-character value is stored in m_Abbreviation and
    ''' queued unchanged, and nothing derives it from Customername.
    ''' </summary>
    Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields.Item("Abbreviation") = "Abbreviation"
                    AssignmentParams.Item("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address1, Address2 and Address3 are three independent members and columns. Setting Address1
    ''' marks only "Address1", so a caller replacing a whole address must assign each line it wants
    ''' queued. A line that is not assigned is simply absent from DirtyFields and AssignmentParams.
    ''' </summary>
    Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields.Item("Address1") = "Address1"
                    AssignmentParams.Item("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each line is loaded separately. If a second row has NULL in this column, the previous row's
    ''' Address2 stays in place, even when Address1 and Address3 take the new row's values.
    ''' </summary>
    Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields.Item("Address2") = "Address2"
                    AssignmentParams.Item("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields.Item("Address3") = "Address3"
                    AssignmentParams.Item("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' State is held as free text with no lookup against Citycode or Areacode. The three can
    ''' disagree and no error is raised.
    ''' </summary>
    Property State() As String
        Get
            If Not Me.IsAffected Then
                Return m_State
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                Else
                    m_State = Value
                    DirtyFields.Item("State") = "State"
                    AssignmentParams.Item("@param_State") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, so a value such as "0600" keeps its leading zero; an Integer member would
    ''' store it as 600.
    ''' </summary>
    Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields.Item("Pincode") = "Pincode"
                    AssignmentParams.Item("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Phone, Officephone and CPPhone are separate String members, and none has a format check. A
    ''' value such as "(044) 1234-567" is kept exactly, punctuation included.
    ''' </summary>
    Property Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_Phone
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    m_Phone = Value
                    DirtyFields.Item("Phone") = "Phone"
                    AssignmentParams.Item("@param_Phone") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_Fax
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New ExpressionFoundException("Fax")
                Else
                    m_Fax = Value
                    DirtyFields.Item("Fax") = "Fax"
                    AssignmentParams.Item("@param_Fax") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No format check is made. A value without an "@" is stored and queued the same way as any
    ''' other text.
    ''' </summary>
    Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_Email
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                Else
                    m_Email = Value
                    DirtyFields.Item("Email") = "Email"
                    AssignmentParams.Item("@param_Email") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Int32, from -2147483648 to 2147483647. This class gives no meaning to
    ''' particular codes and checks none of them against another table.
    ''' </summary>
    Property Customertype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Customertype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customertype") Then
                    Throw New ExpressionFoundException("Customertype")
                Else
                    m_Customertype = Value
                    DirtyFields.Item("Customertype") = "Customertype"
                    AssignmentParams.Item("@param_Customertype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the other Integer codes, an unloaded value and a loaded NULL both read back as 0.
    ''' The getter cannot tell either of them apart from a stored 0.
    ''' </summary>
    Property Companycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Companycode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Companycode") Then
                    Throw New ExpressionFoundException("Companycode")
                Else
                    m_Companycode = Value
                    DirtyFields.Item("Companycode") = "Companycode"
                    AssignmentParams.Item("@param_Companycode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Allowcredit is independent of Creditlimit and Creditissued. Setting it to False neither
    ''' clears nor marks either amount.
    ''' </summary>
    Property Allowcredit() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Allowcredit
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Allowcredit") Then
                    Throw New ExpressionFoundException("Allowcredit")
                Else
                    m_Allowcredit = Value
                    DirtyFields.Item("Allowcredit") = "Allowcredit"
                    ' The value is queued as a boxed Boolean True or False. It is not turned into
                    ' a number such as 1, 0 or -1 at this point.
                    AssignmentParams.Item("@param_Allowcredit") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Creditissued and Creditlimit are stored independently. Nothing in this class keeps
    ''' Creditissued at or below Creditlimit, and either one accepts any Double, including a
    ''' negative one.
    ''' </summary>
    Property Creditissued() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Creditissued
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditissued") Then
                    Throw New ExpressionFoundException("Creditissued")
                Else
                    m_Creditissued = Value
                    DirtyFields.Item("Creditissued") = "Creditissued"
                    AssignmentParams.Item("@param_Creditissued") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Creditlimit below the current Creditissued raises no error here. For example, a
    ''' limit of 500 against 800 issued is stored and queued, and both getters report those values.
    ''' </summary>
    Property Creditlimit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Creditlimit
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditlimit") Then
                    Throw New ExpressionFoundException("Creditlimit")
                Else
                    m_Creditlimit = Value
                    DirtyFields.Item("Creditlimit") = "Creditlimit"
                    AssignmentParams.Item("@param_Creditlimit") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check is made here: a value of -5 or 150 is stored and queued as given.
    ''' </summary>
    Property Discountpercent() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Discountpercent
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercent") Then
                    Throw New ExpressionFoundException("Discountpercent")
                Else
                    m_Discountpercent = Value
                    DirtyFields.Item("Discountpercent") = "Discountpercent"
                    AssignmentParams.Item("@param_Discountpercent") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This Integer code is assigned freely. 0 is both the default and a value a caller can set, so
    ''' a stored 0 looks the same as one never loaded.
    ''' </summary>
    Property Doctorcode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Doctorcode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doctorcode") Then
                    Throw New ExpressionFoundException("Doctorcode")
                Else
                    m_Doctorcode = Value
                    DirtyFields.Item("Doctorcode") = "Doctorcode"
                    AssignmentParams.Item("@param_Doctorcode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer, not a Boolean like Allowcredit, so it is not limited to two states. A
    ''' value of 2 or -1 is stored and queued as given.
    ''' </summary>
    Property Doordelivery() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Doordelivery
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Doordelivery") Then
                    Throw New ExpressionFoundException("Doordelivery")
                Else
                    m_Doordelivery = Value
                    DirtyFields.Item("Doordelivery") = "Doordelivery"
                    AssignmentParams.Item("@param_Doordelivery") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' It is held as a String, unlike the Integer codes around it, so leading zeros in an account
    ''' code are kept exactly.
    ''' </summary>
    Property Creditaccount() As String
        Get
            If Not Me.IsAffected Then
                Return m_Creditaccount
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditaccount") Then
                    Throw New ExpressionFoundException("Creditaccount")
                Else
                    m_Creditaccount = Value
                    DirtyFields.Item("Creditaccount") = "Creditaccount"
                    AssignmentParams.Item("@param_Creditaccount") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' It is held as a String, so leading zeros and any spaces between digit groups are kept. No
    ''' length or digit check is made on either the set or the load path.
    ''' </summary>
    Property Creditcardnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Creditcardnumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardnumber") Then
                    Throw New ExpressionFoundException("Creditcardnumber")
                Else
                    m_Creditcardnumber = Value
                    DirtyFields.Item("Creditcardnumber") = "Creditcardnumber"
                    AssignmentParams.Item("@param_Creditcardnumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cardtype is independent of Creditcardnumber. Changing the card number neither clears nor
    ''' marks Cardtype.
    ''' </summary>
    Property Cardtype() As String
        Get
            If Not Me.IsAffected Then
                Return m_Cardtype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cardtype") Then
                    Throw New ExpressionFoundException("Cardtype")
                Else
                    m_Cardtype = Value
                    DirtyFields.Item("Cardtype") = "Cardtype"
                    AssignmentParams.Item("@param_Cardtype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Areacode is an Integer, while Pincode is a String. An area code with a leading zero, such as
    ''' 044, loads and stores as 44.
    ''' </summary>
    Property Areacode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Areacode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Areacode") Then
                    Throw New ExpressionFoundException("Areacode")
                Else
                    m_Areacode = Value
                    DirtyFields.Item("Areacode") = "Areacode"
                    AssignmentParams.Item("@param_Areacode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Officephone() As String
        Get
            If Not Me.IsAffected Then
                Return m_Officephone
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Officephone") Then
                    Throw New ExpressionFoundException("Officephone")
                Else
                    m_Officephone = Value
                    DirtyFields.Item("Officephone") = "Officephone"
                    AssignmentParams.Item("@param_Officephone") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Title is free text. Setting it marks only "Title" and leaves Customername untouched, even
    ''' though the two may be shown together.
    ''' </summary>
    Property Title() As String
        Get
            If Not Me.IsAffected Then
                Return m_Title
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Title") Then
                    Throw New ExpressionFoundException("Title")
                Else
                    m_Title = Value
                    DirtyFields.Item("Title") = "Title"
                    AssignmentParams.Item("@param_Title") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Alternatecode is a String kept apart from Customercode and Oldcode. Nothing here keeps any
    ''' two of the three codes consistent or unique.
    ''' </summary>
    Property Alternatecode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Alternatecode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Alternatecode") Then
                    Throw New ExpressionFoundException("Alternatecode")
                Else
                    m_Alternatecode = Value
                    DirtyFields.Item("Alternatecode") = "Alternatecode"
                    AssignmentParams.Item("@param_Alternatecode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Categorycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Categorycode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Categorycode") Then
                    Throw New ExpressionFoundException("Categorycode")
                Else
                    m_Categorycode = Value
                    DirtyFields.Item("Categorycode") = "Categorycode"
                    AssignmentParams.Item("@param_Categorycode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' RateCategory and Ratetype are separate Integer columns. Assigning one never changes or marks
    ''' the other.
    ''' </summary>
    Property RateCategory() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_RateCategory
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateCategory") Then
                    Throw New ExpressionFoundException("RateCategory")
                Else
                    m_RateCategory = Value
                    DirtyFields.Item("RateCategory") = "RateCategory"
                    AssignmentParams.Item("@param_RateCategory") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Ratetype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Ratetype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Ratetype") Then
                    Throw New ExpressionFoundException("Ratetype")
                Else
                    m_Ratetype = Value
                    DirtyFields.Item("Ratetype") = "Ratetype"
                    AssignmentParams.Item("@param_Ratetype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Citycode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                Else
                    m_Citycode = Value
                    DirtyFields.Item("Citycode") = "Citycode"
                    AssignmentParams.Item("@param_Citycode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like Alternatecode, this is a String with no uniqueness or format rule applied in this
    ''' class.
    ''' </summary>
    Property Referencecode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Referencecode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Referencecode") Then
                    Throw New ExpressionFoundException("Referencecode")
                Else
                    m_Referencecode = Value
                    DirtyFields.Item("Referencecode") = "Referencecode"
                    AssignmentParams.Item("@param_Referencecode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' On a new instance this is DateTime.MinValue until it is assigned. It is not filled in
    ''' automatically when the record is created.
    ''' </summary>
    Property Creationdate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Creationdate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creationdate") Then
                    Throw New ExpressionFoundException("Creationdate")
                Else
                    m_Creationdate = Value
                    DirtyFields.Item("Creationdate") = "Creationdate"
                    ' The DateTime is queued with whatever Kind it carries. No conversion to local
                    ' or universal time is made, so a value built as UTC is queued as UTC.
                    AssignmentParams.Item("@param_Creationdate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Accounttype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Accounttype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Accounttype") Then
                    Throw New ExpressionFoundException("Accounttype")
                Else
                    m_Accounttype = Value
                    DirtyFields.Item("Accounttype") = "Accounttype"
                    AssignmentParams.Item("@param_Accounttype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The DateTime keeps any time of day it is given, and nothing here truncates it to midnight.
    ''' Comparing it with another row's value therefore compares the times too.
    ''' </summary>
    Property Lastadmissiondate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Lastadmissiondate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastadmissiondate") Then
                    Throw New ExpressionFoundException("Lastadmissiondate")
                Else
                    m_Lastadmissiondate = Value
                    DirtyFields.Item("Lastadmissiondate") = "Lastadmissiondate"
                    AssignmentParams.Item("@param_Lastadmissiondate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from Lastadmissiondate. Nothing in this class combines the two or keeps them
    ''' consistent.
    ''' </summary>
    Property Lastadmissiontime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Lastadmissiontime
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastadmissiontime") Then
                    Throw New ExpressionFoundException("Lastadmissiontime")
                Else
                    m_Lastadmissiontime = Value
                    DirtyFields.Item("Lastadmissiontime") = "Lastadmissiontime"
                    AssignmentParams.Item("@param_Lastadmissiontime") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Billtype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Billtype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billtype") Then
                    Throw New ExpressionFoundException("Billtype")
                Else
                    m_Billtype = Value
                    DirtyFields.Item("Billtype") = "Billtype"
                    AssignmentParams.Item("@param_Billtype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, so leading zeros and letters are kept exactly. Values compare as text, so
    ''' "10" sorts before "9".
    ''' </summary>
    Property LastBillNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastBillNumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw New ExpressionFoundException("LastBillNumber")
                Else
                    m_LastBillNumber = Value
                    DirtyFields.Item("LastBillNumber") = "LastBillNumber"
                    AssignmentParams.Item("@param_LastBillNumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastBillNumber, LastBillDate and LastBillAmount are set by three separate calls, and each
    ''' marks only its own field. A caller recording a new bill must assign all three for all three
    ''' to be queued.
    ''' </summary>
    Property LastBillDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastBillDate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw New ExpressionFoundException("LastBillDate")
                Else
                    m_LastBillDate = Value
                    DirtyFields.Item("LastBillDate") = "LastBillDate"
                    AssignmentParams.Item("@param_LastBillDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Double, so a decimal amount such as 0.1 is held as the nearest binary value.
    ''' Nothing links it to LastBillNumber or LastBillDate.
    ''' </summary>
    Property LastBillAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastBillAmount
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAmount") Then
                    Throw New ExpressionFoundException("LastBillAmount")
                Else
                    m_LastBillAmount = Value
                    DirtyFields.Item("LastBillAmount") = "LastBillAmount"
                    AssignmentParams.Item("@param_LastBillAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted and queued. This class holds no list of allowed values to check it
    ''' against.
    ''' </summary>
    Property Modeofpayment() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Modeofpayment
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modeofpayment") Then
                    Throw New ExpressionFoundException("Modeofpayment")
                Else
                    m_Modeofpayment = Value
                    DirtyFields.Item("Modeofpayment") = "Modeofpayment"
                    AssignmentParams.Item("@param_Modeofpayment") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BankCode is an Integer, while Bankaccountnumber beside it is a String, so the two are
    ''' assigned with different types.
    ''' </summary>
    Property BankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    m_BankCode = Value
                    DirtyFields.Item("BankCode") = "BankCode"
                    AssignmentParams.Item("@param_BankCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' It is held as a String, so an account number longer than an Int64 can hold, or one with
    ''' leading zeros, is kept exactly.
    ''' </summary>
    Property Bankaccountnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Bankaccountnumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Bankaccountnumber") Then
                    Throw New ExpressionFoundException("Bankaccountnumber")
                Else
                    m_Bankaccountnumber = Value
                    DirtyFields.Item("Bankaccountnumber") = "Bankaccountnumber"
                    AssignmentParams.Item("@param_Bankaccountnumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a full DateTime. A date known only by month and year still needs a day and a time
    ''' when assigned, and whichever day is chosen is stored and queued.
    ''' </summary>
    Property Creditcardvaliditydate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Creditcardvaliditydate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditcardvaliditydate") Then
                    Throw New ExpressionFoundException("Creditcardvaliditydate")
                Else
                    m_Creditcardvaliditydate = Value
                    DirtyFields.Item("Creditcardvaliditydate") = "Creditcardvaliditydate"
                    AssignmentParams.Item("@param_Creditcardvaliditydate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Salesmancode and CollectionSalesman are Integers, while DeliverySalesman further down is a
    ''' String, so the three are assigned and compared as different types.
    ''' </summary>
    Property Salesmancode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    m_Salesmancode = Value
                    DirtyFields.Item("Salesmancode") = "Salesmancode"
                    AssignmentParams.Item("@param_Salesmancode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property CollectionSalesman() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CollectionSalesman
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectionSalesman") Then
                    Throw New ExpressionFoundException("CollectionSalesman")
                Else
                    m_CollectionSalesman = Value
                    DirtyFields.Item("CollectionSalesman") = "CollectionSalesman"
                    AssignmentParams.Item("@param_CollectionSalesman") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including 0 or a negative value. This class does not relate it to
    ''' CheckCreditDaysToStopBill or PriorDueDays.
    ''' </summary>
    Property Creditdays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Creditdays
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditdays") Then
                    Throw New ExpressionFoundException("Creditdays")
                Else
                    m_Creditdays = Value
                    DirtyFields.Item("Creditdays") = "Creditdays"
                    AssignmentParams.Item("@param_Creditdays") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check is made. A future date, or DateTime.MinValue itself, is stored and queued,
    ''' and an unloaded value also reads as DateTime.MinValue.
    ''' </summary>
    Property Dateofbirth() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Dateofbirth
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dateofbirth") Then
                    Throw New ExpressionFoundException("Dateofbirth")
                Else
                    m_Dateofbirth = Value
                    DirtyFields.Item("Dateofbirth") = "Dateofbirth"
                    AssignmentParams.Item("@param_Dateofbirth") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sex is free text. This class checks it against no fixed set of values.
    ''' </summary>
    Property Sex() As String
        Get
            If Not Me.IsAffected Then
                Return m_Sex
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Sex") Then
                    Throw New ExpressionFoundException("Sex")
                Else
                    m_Sex = Value
                    DirtyFields.Item("Sex") = "Sex"
                    AssignmentParams.Item("@param_Sex") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Tinnumber, CSTNumber and Tngstnumber are separate String columns. None is checked against,
    ''' or derived from, another.
    ''' </summary>
    Property Tinnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Tinnumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tinnumber") Then
                    Throw New ExpressionFoundException("Tinnumber")
                Else
                    m_Tinnumber = Value
                    DirtyFields.Item("Tinnumber") = "Tinnumber"
                    AssignmentParams.Item("@param_Tinnumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Transactionid is an ordinary writable column here. The class neither generates nor
    ''' increments it, so it only changes when a caller sets it or a row is loaded.
    ''' </summary>
    Property Transactionid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Transactionid
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionid") Then
                    Throw New ExpressionFoundException("Transactionid")
                Else
                    m_Transactionid = Value
                    DirtyFields.Item("Transactionid") = "Transactionid"
                    AssignmentParams.Item("@param_Transactionid") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Roombedno is a String, so values that mix letters and digits are kept exactly as given.
    ''' </summary>
    Property Roombedno() As String
        Get
            If Not Me.IsAffected Then
                Return m_Roombedno
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Roombedno") Then
                    Throw New ExpressionFoundException("Roombedno")
                Else
                    m_Roombedno = Value
                    DirtyFields.Item("Roombedno") = "Roombedno"
                    AssignmentParams.Item("@param_Roombedno") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer, so a fractional value loaded from a decimal column is rounded, with
    ''' halves going to the even neighbour. For example, 4.5 loads as 4 and 5.5 as 6.
    ''' </summary>
    Property Customerloyalty() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Customerloyalty
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customerloyalty") Then
                    Throw New ExpressionFoundException("Customerloyalty")
                Else
                    m_Customerloyalty = Value
                    DirtyFields.Item("Customerloyalty") = "Customerloyalty"
                    AssignmentParams.Item("@param_Customerloyalty") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Dlnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Dlnumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dlnumber") Then
                    Throw New ExpressionFoundException("Dlnumber")
                Else
                    m_Dlnumber = Value
                    DirtyFields.Item("Dlnumber") = "Dlnumber"
                    AssignmentParams.Item("@param_Dlnumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text of any length is accepted. Line breaks inside it are stored and queued unchanged.
    ''' </summary>
    Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields.Item("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ContactPerson and CPPhone are two separate columns. Neither is filled in from Customername
    ''' or Phone.
    ''' </summary>
    Property ContactPerson() As String
        Get
            If Not Me.IsAffected Then
                Return m_ContactPerson
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson") Then
                    Throw New ExpressionFoundException("ContactPerson")
                Else
                    m_ContactPerson = Value
                    DirtyFields.Item("ContactPerson") = "ContactPerson"
                    AssignmentParams.Item("@param_ContactPerson") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property CPPhone() As String
        Get
            If Not Me.IsAffected Then
                Return m_CPPhone
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CPPhone") Then
                    Throw New ExpressionFoundException("CPPhone")
                Else
                    m_CPPhone = Value
                    DirtyFields.Item("CPPhone") = "CPPhone"
                    AssignmentParams.Item("@param_CPPhone") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name starts with a lower-case "i", and DirtyFields, the parameter name and the
    ''' reflection lookup all use it exactly. A GetProperties key of "IsActive" does not match this
    ''' property and throws PropertyNotFoundException.
    ''' </summary>
    Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                ' The parameter key keeps the lower-case "i" as well, giving "@param_isActive".
                ' SetProperties called with the key "IsActive" would queue "@param_IsActive",
                ' which is a different key.
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CustomerUniversalCode is a String kept separate from Customercode. Nothing here requires it
    ''' to be unique.
    ''' </summary>
    Property CustomerUniversalCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_CustomerUniversalCode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerUniversalCode") Then
                    Throw New ExpressionFoundException("CustomerUniversalCode")
                Else
                    m_CustomerUniversalCode = Value
                    DirtyFields.Item("CustomerUniversalCode") = "CustomerUniversalCode"
                    AssignmentParams.Item("@param_CustomerUniversalCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property ReturnAdjustmentMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ReturnAdjustmentMode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjustmentMode") Then
                    Throw New ExpressionFoundException("ReturnAdjustmentMode")
                Else
                    m_ReturnAdjustmentMode = Value
                    DirtyFields.Item("ReturnAdjustmentMode") = "ReturnAdjustmentMode"
                    AssignmentParams.Item("@param_ReturnAdjustmentMode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigned only by callers. This class never updates it, or ModifiedbyUser, when another field
    ''' changes.
    ''' </summary>
    Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser is filled only when a caller assigns it or a row is loaded. Neither
    ''' constructor sets it, so a new instance reads Nothing.
    ''' </summary>
    Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ValidSeries is free text. Nothing in this class splits, parses or checks it.
    ''' </summary>
    Property ValidSeries() As String
        Get
            If Not Me.IsAffected Then
                Return m_ValidSeries
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValidSeries") Then
                    Throw New ExpressionFoundException("ValidSeries")
                Else
                    m_ValidSeries = Value
                    DirtyFields.Item("ValidSeries") = "ValidSeries"
                    AssignmentParams.Item("@param_ValidSeries") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a Byte, so only 0 to 255 can be stored. A caller passing a wider number has to
    ''' convert it first, and a value above 255 fails in that conversion before this setter runs.
    ''' </summary>
    Property MaxNoOfBillsAllowed() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_MaxNoOfBillsAllowed
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MaxNoOfBillsAllowed") Then
                    Throw New ExpressionFoundException("MaxNoOfBillsAllowed")
                Else
                    m_MaxNoOfBillsAllowed = Value
                    DirtyFields.Item("MaxNoOfBillsAllowed") = "MaxNoOfBillsAllowed"
                    ' The value is boxed as a Byte, so the queued parameter carries the Byte type
                    ' rather than Integer.
                    AssignmentParams.Item("@param_MaxNoOfBillsAllowed") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Double is accepted, whether negative, fractional or large, and it is queued as given.
    ''' </summary>
    Property DeductPerInExpDamage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DeductPerInExpDamage
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeductPerInExpDamage") Then
                    Throw New ExpressionFoundException("DeductPerInExpDamage")
                Else
                    m_DeductPerInExpDamage = Value
                    DirtyFields.Item("DeductPerInExpDamage") = "DeductPerInExpDamage"
                    AssignmentParams.Item("@param_DeductPerInExpDamage") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This holds a limit value only. Nothing in this class compares LastBillAmount, or any other
    ''' amount, against it.
    ''' </summary>
    Property MaxValueInSingleBill() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MaxValueInSingleBill
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MaxValueInSingleBill") Then
                    Throw New ExpressionFoundException("MaxValueInSingleBill")
                Else
                    m_MaxValueInSingleBill = Value
                    DirtyFields.Item("MaxValueInSingleBill") = "MaxValueInSingleBill"
                    AssignmentParams.Item("@param_MaxValueInSingleBill") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The same rules apply as for MaxValueInSingleBill: any Double is stored, and nothing here
    ''' enforces it.
    ''' </summary>
    Property MaxValueInSingleDC() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MaxValueInSingleDC
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MaxValueInSingleDC") Then
                    Throw New ExpressionFoundException("MaxValueInSingleDC")
                Else
                    m_MaxValueInSingleDC = Value
                    DirtyFields.Item("MaxValueInSingleDC") = "MaxValueInSingleDC"
                    AssignmentParams.Item("@param_MaxValueInSingleDC") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as Double, unlike MaxNoOfBillsAllowed, so fractional values are accepted and no 255
    ''' limit applies.
    ''' </summary>
    Property MaxNoOfDCAllowed() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MaxNoOfDCAllowed
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MaxNoOfDCAllowed") Then
                    Throw New ExpressionFoundException("MaxNoOfDCAllowed")
                Else
                    m_MaxNoOfDCAllowed = Value
                    DirtyFields.Item("MaxNoOfDCAllowed") = "MaxNoOfDCAllowed"
                    AssignmentParams.Item("@param_MaxNoOfDCAllowed") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String, unlike the Integer Salesmancode and CollectionSalesman. A numeric column value
    ''' loads as its text form.
    ''' </summary>
    Property DeliverySalesman() As String
        Get
            If Not Me.IsAffected Then
                Return m_DeliverySalesman
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesman") Then
                    Throw New ExpressionFoundException("DeliverySalesman")
                Else
                    m_DeliverySalesman = Value
                    DirtyFields.Item("DeliverySalesman") = "DeliverySalesman"
                    AssignmentParams.Item("@param_DeliverySalesman") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte property: only 0 to 255 can be stored or loaded.
    ''' </summary>
    Property ExpiryDamageRateMode() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDamageRateMode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageRateMode") Then
                    Throw New ExpressionFoundException("ExpiryDamageRateMode")
                Else
                    m_ExpiryDamageRateMode = Value
                    DirtyFields.Item("ExpiryDamageRateMode") = "ExpiryDamageRateMode"
                    AssignmentParams.Item("@param_ExpiryDamageRateMode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' It is held as a Double like Discountpercent. Any value, including one over 100, is stored
    ''' and queued.
    ''' </summary>
    Property ExpiryDamageLessPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDamageLessPercentage
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageLessPercentage") Then
                    Throw New ExpressionFoundException("ExpiryDamageLessPercentage")
                Else
                    m_ExpiryDamageLessPercentage = Value
                    DirtyFields.Item("ExpiryDamageLessPercentage") = "ExpiryDamageLessPercentage"
                    AssignmentParams.Item("@param_ExpiryDamageLessPercentage") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of LicenseIssueDate. No ordering between the two dates is checked.
    ''' </summary>
    Property DLExpiryDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DLExpiryDate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DLExpiryDate") Then
                    Throw New ExpressionFoundException("DLExpiryDate")
                Else
                    m_DLExpiryDate = Value
                    DirtyFields.Item("DLExpiryDate") = "DLExpiryDate"
                    AssignmentParams.Item("@param_DLExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This Boolean is loaded under the same numeric rule as Allowcredit: 0 becomes False and any
    ''' other number becomes True.
    ''' </summary>
    Property ProductLevelFreeSchemes() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_ProductLevelFreeSchemes
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductLevelFreeSchemes") Then
                    Throw New ExpressionFoundException("ProductLevelFreeSchemes")
                Else
                    m_ProductLevelFreeSchemes = Value
                    DirtyFields.Item("ProductLevelFreeSchemes") = "ProductLevelFreeSchemes"
                    AssignmentParams.Item("@param_ProductLevelFreeSchemes") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property AdvanceChequeForPurchases() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AdvanceChequeForPurchases
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdvanceChequeForPurchases") Then
                    Throw New ExpressionFoundException("AdvanceChequeForPurchases")
                Else
                    m_AdvanceChequeForPurchases = Value
                    DirtyFields.Item("AdvanceChequeForPurchases") = "AdvanceChequeForPurchases"
                    AssignmentParams.Item("@param_AdvanceChequeForPurchases") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property CustomerMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerMode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerMode") Then
                    Throw New ExpressionFoundException("CustomerMode")
                Else
                    m_CustomerMode = Value
                    DirtyFields.Item("CustomerMode") = "CustomerMode"
                    AssignmentParams.Item("@param_CustomerMode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CSTType is an Integer and CSTNumber is a String. They are separate columns, and setting one
    ''' does not mark the other.
    ''' </summary>
    Property CSTType() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CSTType
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTType") Then
                    Throw New ExpressionFoundException("CSTType")
                Else
                    m_CSTType = Value
                    DirtyFields.Item("CSTType") = "CSTType"
                    AssignmentParams.Item("@param_CSTType") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A separate column from Dlnumber. Setting one never changes or marks the other.
    ''' </summary>
    Property Dlnumber1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Dlnumber1
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dlnumber1") Then
                    Throw New ExpressionFoundException("Dlnumber1")
                Else
                    m_Dlnumber1 = Value
                    DirtyFields.Item("Dlnumber1") = "Dlnumber1"
                    AssignmentParams.Item("@param_Dlnumber1") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property CSTNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_CSTNumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTNumber") Then
                    Throw New ExpressionFoundException("CSTNumber")
                Else
                    m_CSTNumber = Value
                    DirtyFields.Item("CSTNumber") = "CSTNumber"
                    AssignmentParams.Item("@param_CSTNumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The four commission Doubles are stored independently. Nothing here sums them or checks them
    ''' against any total.
    ''' </summary>
    Property OrderCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OrderCommission
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderCommission") Then
                    Throw New ExpressionFoundException("OrderCommission")
                Else
                    m_OrderCommission = Value
                    DirtyFields.Item("OrderCommission") = "OrderCommission"
                    AssignmentParams.Item("@param_OrderCommission") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property DeliveryCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DeliveryCommission
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryCommission") Then
                    Throw New ExpressionFoundException("DeliveryCommission")
                Else
                    m_DeliveryCommission = Value
                    DirtyFields.Item("DeliveryCommission") = "DeliveryCommission"
                    AssignmentParams.Item("@param_DeliveryCommission") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property DelayedCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DelayedCommission
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DelayedCommission") Then
                    Throw New ExpressionFoundException("DelayedCommission")
                Else
                    m_DelayedCommission = Value
                    DirtyFields.Item("DelayedCommission") = "DelayedCommission"
                    AssignmentParams.Item("@param_DelayedCommission") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property PaymentCommission() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PaymentCommission
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentCommission") Then
                    Throw New ExpressionFoundException("PaymentCommission")
                Else
                    m_PaymentCommission = Value
                    DirtyFields.Item("PaymentCommission") = "PaymentCommission"
                    AssignmentParams.Item("@param_PaymentCommission") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Tngstnumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_Tngstnumber
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstnumber") Then
                    Throw New ExpressionFoundException("Tngstnumber")
                Else
                    m_Tngstnumber = Value
                    DirtyFields.Item("Tngstnumber") = "Tngstnumber"
                    AssignmentParams.Item("@param_Tngstnumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property Vatdealertype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Vatdealertype
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Vatdealertype") Then
                    Throw New ExpressionFoundException("Vatdealertype")
                Else
                    m_Vatdealertype = Value
                    DirtyFields.Item("Vatdealertype") = "Vatdealertype"
                    AssignmentParams.Item("@param_Vatdealertype") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte property: only 0 to 255 can be stored or loaded.
    ''' </summary>
    Property PackageType() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_PackageType
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageType") Then
                    Throw New ExpressionFoundException("PackageType")
                Else
                    m_PackageType = Value
                    DirtyFields.Item("PackageType") = "PackageType"
                    AssignmentParams.Item("@param_PackageType") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Boolean is only stored and queued here; no billing check in this class reads it.
    ''' </summary>
    Property CheckCreditDaysToStopBill() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_CheckCreditDaysToStopBill
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckCreditDaysToStopBill") Then
                    Throw New ExpressionFoundException("CheckCreditDaysToStopBill")
                Else
                    m_CheckCreditDaysToStopBill = Value
                    DirtyFields.Item("CheckCreditDaysToStopBill") = "CheckCreditDaysToStopBill"
                    AssignmentParams.Item("@param_CheckCreditDaysToStopBill") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property IsQuotationAvailable() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsQuotationAvailable
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsQuotationAvailable") Then
                    Throw New ExpressionFoundException("IsQuotationAvailable")
                Else
                    m_IsQuotationAvailable = Value
                    DirtyFields.Item("IsQuotationAvailable") = "IsQuotationAvailable"
                    AssignmentParams.Item("@param_IsQuotationAvailable") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like every flag here, a change is only recorded for saving. Nothing in this class acts on
    ''' the new value.
    ''' </summary>
    Property AllowBilling() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AllowBilling
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowBilling") Then
                    Throw New ExpressionFoundException("AllowBilling")
                Else
                    m_AllowBilling = Value
                    DirtyFields.Item("AllowBilling") = "AllowBilling"
                    AssignmentParams.Item("@param_AllowBilling") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, with the same text rules as LastBillNumber: leading zeros are kept and
    ''' values compare as text.
    ''' </summary>
    Property LastReceiptNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastReceiptNo
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceiptNo") Then
                    Throw New ExpressionFoundException("LastReceiptNo")
                Else
                    m_LastReceiptNo = Value
                    DirtyFields.Item("LastReceiptNo") = "LastReceiptNo"
                    AssignmentParams.Item("@param_LastReceiptNo") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the last-bill fields, the number, date and amount of the last receipt are three
    ''' separate assignments, and each marks only its own field.
    ''' </summary>
    Property LastReceiptDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastReceiptDate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceiptDate") Then
                    Throw New ExpressionFoundException("LastReceiptDate")
                Else
                    m_LastReceiptDate = Value
                    DirtyFields.Item("LastReceiptDate") = "LastReceiptDate"
                    AssignmentParams.Item("@param_LastReceiptDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property LastReceiptAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastReceiptAmount
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceiptAmount") Then
                    Throw New ExpressionFoundException("LastReceiptAmount")
                Else
                    m_LastReceiptAmount = Value
                    DirtyFields.Item("LastReceiptAmount") = "LastReceiptAmount"
                    AssignmentParams.Item("@param_LastReceiptAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property LicenseIssueDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LicenseIssueDate
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LicenseIssueDate") Then
                    Throw New ExpressionFoundException("LicenseIssueDate")
                Else
                    m_LicenseIssueDate = Value
                    DirtyFields.Item("LicenseIssueDate") = "LicenseIssueDate"
                    AssignmentParams.Item("@param_LicenseIssueDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including negative values. Nothing in this class turns it into a
    ''' date.
    ''' </summary>
    Property BillTrackAckDueDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BillTrackAckDueDays
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTrackAckDueDays") Then
                    Throw New ExpressionFoundException("BillTrackAckDueDays")
                Else
                    m_BillTrackAckDueDays = Value
                    DirtyFields.Item("BillTrackAckDueDays") = "BillTrackAckDueDays"
                    AssignmentParams.Item("@param_BillTrackAckDueDays") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is handled exactly like the other String properties. The getter returns the stored
    ''' text, and GetProperties copies it into the caller's table when asked for it by name.
    ''' </summary>
    Property WebPassword() As String
        Get
            If Not Me.IsAffected Then
                Return m_WebPassword
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_WebPassword") Then
                    Throw New ExpressionFoundException("WebPassword")
                Else
                    m_WebPassword = Value
                    DirtyFields.Item("WebPassword") = "WebPassword"
                    AssignmentParams.Item("@param_WebPassword") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text of any length is accepted and is stored and queued unchanged.
    ''' </summary>
    Property BillMessage() As String
        Get
            If Not Me.IsAffected Then
                Return m_BillMessage
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillMessage") Then
                    Throw New ExpressionFoundException("BillMessage")
                Else
                    m_BillMessage = Value
                    DirtyFields.Item("BillMessage") = "BillMessage"
                    AssignmentParams.Item("@param_BillMessage") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property BillDeliveryMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BillDeliveryMode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillDeliveryMode") Then
                    Throw New ExpressionFoundException("BillDeliveryMode")
                Else
                    m_BillDeliveryMode = Value
                    DirtyFields.Item("BillDeliveryMode") = "BillDeliveryMode"
                    AssignmentParams.Item("@param_BillDeliveryMode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    Property TransportCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransportCode
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransportCode") Then
                    Throw New ExpressionFoundException("TransportCode")
                Else
                    m_TransportCode = Value
                    DirtyFields.Item("TransportCode") = "TransportCode"
                    AssignmentParams.Item("@param_TransportCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsSalesRep is a Boolean kept apart from the salesman code properties. Setting it neither
    ''' changes nor marks them.
    ''' </summary>
    Property IsSalesRep() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsSalesRep
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsSalesRep") Then
                    Throw New ExpressionFoundException("IsSalesRep")
                Else
                    m_IsSalesRep = Value
                    DirtyFields.Item("IsSalesRep") = "IsSalesRep"
                    AssignmentParams.Item("@param_IsSalesRep") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer count, so unlike MaxNoOfBillsAllowed it is not capped at 255 and accepts
    ''' negative values.
    ''' </summary>
    Property NoOfTimesBillPrint() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NoOfTimesBillPrint
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfTimesBillPrint") Then
                    Throw New ExpressionFoundException("NoOfTimesBillPrint")
                Else
                    m_NoOfTimesBillPrint = Value
                    DirtyFields.Item("NoOfTimesBillPrint") = "NoOfTimesBillPrint"
                    AssignmentParams.Item("@param_NoOfTimesBillPrint") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with Discountpercent, any Double is accepted and queued without a range check.
    ''' </summary>
    Property SalesReturnDiscountPercentage() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SalesReturnDiscountPercentage
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesReturnDiscountPercentage") Then
                    Throw New ExpressionFoundException("SalesReturnDiscountPercentage")
                Else
                    m_SalesReturnDiscountPercentage = Value
                    DirtyFields.Item("SalesReturnDiscountPercentage") = "SalesReturnDiscountPercentage"
                    AssignmentParams.Item("@param_SalesReturnDiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer, and zero and negative values are accepted. Nothing in this class counts
    ''' claims against it.
    ''' </summary>
    Property NoOfClaimsAllowedPerMonth() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NoOfClaimsAllowedPerMonth
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfClaimsAllowedPerMonth") Then
                    Throw New ExpressionFoundException("NoOfClaimsAllowedPerMonth")
                Else
                    m_NoOfClaimsAllowedPerMonth = Value
                    DirtyFields.Item("NoOfClaimsAllowedPerMonth") = "NoOfClaimsAllowedPerMonth"
                    AssignmentParams.Item("@param_NoOfClaimsAllowedPerMonth") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the last property in declaration order and the last column the loader reads. A
    ''' conversion failure on any earlier column therefore leaves it unloaded.
    ''' </summary>
    Property PriorDueDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PriorDueDays
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriorDueDays") Then
                    Throw New ExpressionFoundException("PriorDueDays")
                Else
                    m_PriorDueDays = Value
                    DirtyFields.Item("PriorDueDays") = "PriorDueDays"
                    AssignmentParams.Item("@param_PriorDueDays") = Value
                End If
            Else
                Throw New NoCurrentCustomerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used for a record that has not been read. It passes the connection and the optional
    ''' transaction to the base and then names the table. Table is assigned only after the base
    ''' constructor has returned, so nothing the base constructor runs can see this table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbconnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first and receives Connection and Transaction unchanged. A
        ' Transaction left at its default reaches the base as Nothing.
        MyBase.new(Connection, Transaction)
        ' The literal "Customers" appears in both constructors, so a change of table name has to
        ' be made in both. The column names the loader asks for must exist in whatever result set
        ' is read.
        MyBase.Table = "Customers"

    End Sub
    ''' <summary>
    ''' Condition, the connection, the transaction and IsLockRequired (False unless asked for) are
    ''' passed to the base unchanged; this class neither checks nor rewrites Condition. As in the
    ''' other constructor, Table is set only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbconnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' All four arguments reach the base in the order they arrive. When they are omitted,
        ' Transaction defaults to Nothing and IsLockRequired to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is set through MyBase after the base constructor returns. A derived constructor
        ' that assigns Table after calling this one replaces "Customers" with its own value.
        MyBase.Table = "Customers"

    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the members. The reader must already be positioned on
    ''' a row. Every column named below must be present in its result set, because GetOrdinal fails
    ''' for a name it does not find. The members are written directly: DirtyFields and
    ''' AssignmentParams are left as they are, and IsAffected is not consulted. So a load by itself
    ''' never marks anything as changed. The method is Overridable, so a derived class can read
    ''' further columns. An override that does not call this one leaves every member here unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Any failure reaches the caller. Members read before the failing column keep their new
        ' values, and members after it keep their old ones. So an instance can hold a mix of two
        ' rows after an exception.
        Try

            ' A NULL column is skipped, not cleared. Loading a second row into the same instance
            ' keeps the first row's value wherever the second row has NULL. On a fresh instance a
            ' NULL leaves the type's default: 0, False, DateTime.MinValue, or Nothing for a
            ' String.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                ' The Object from GetValue is converted to the member type under Visual Basic's
                ' loose rules, not cast. For an Integer member a fractional value is rounded to
                ' the nearest even number, so 2.5 loads as 2 and 3.5 loads as 4. A string column
                ' holding "12" loads as 12. A non-numeric string throws InvalidCastException and
                ' stops the load at this column.
                m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
            End If
            ' The file sets only Option Explicit, and this Object-to-String assignment compiles
            ' because Option Strict is off. The conversion uses Visual Basic's late rules, so a
            ' numeric column holding 42 arrives as "42" and a Boolean column as "True".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Oldcode")) Then
                m_Oldcode = Reader.GetValue(Reader.GetOrdinal("Oldcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
                m_Customername = Reader.GetValue(Reader.GetOrdinal("Customername"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                ' If the provider returns a number for this column, the leading zeros are gone
                ' before the conversion. A stored 0600 arrives as 600 and becomes the text "600".
                m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then
                m_Fax = Reader.GetValue(Reader.GetOrdinal("Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then
                ' A value outside the Int32 range, such as 3000000000 from a wider column, throws
                ' OverflowException here. Every later column is then left unloaded.
                m_Customertype = Reader.GetValue(Reader.GetOrdinal("Customertype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companycode")) Then
                m_Companycode = Reader.GetValue(Reader.GetOrdinal("Companycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Allowcredit")) Then
                ' A numeric column converts to Boolean with 0 as False and any other value, for
                ' example 1 or -1, as True.
                m_Allowcredit = Reader.GetValue(Reader.GetOrdinal("Allowcredit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditissued")) Then
                ' A decimal column value such as 1234.10 converts to the nearest Double. The
                ' digits are not rounded to two places here.
                m_Creditissued = Reader.GetValue(Reader.GetOrdinal("Creditissued"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditlimit")) Then
                m_Creditlimit = Reader.GetValue(Reader.GetOrdinal("Creditlimit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercent")) Then
                m_Discountpercent = Reader.GetValue(Reader.GetOrdinal("Discountpercent"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")) Then
                m_Doctorcode = Reader.GetValue(Reader.GetOrdinal("Doctorcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Doordelivery")) Then
                ' A bit or Boolean column converts to Integer under Visual Basic rules, so True
                ' loads as -1, not 1, and False loads as 0.
                m_Doordelivery = Reader.GetValue(Reader.GetOrdinal("Doordelivery"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditaccount")) Then
                m_Creditaccount = Reader.GetValue(Reader.GetOrdinal("Creditaccount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")) Then
                m_Creditcardnumber = Reader.GetValue(Reader.GetOrdinal("Creditcardnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cardtype")) Then
                m_Cardtype = Reader.GetValue(Reader.GetOrdinal("Cardtype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Areacode")) Then
                ' A text column such as "044" converts to the Integer 44. Text that is not a
                ' number, such as "N/A", throws InvalidCastException here.
                m_Areacode = Reader.GetValue(Reader.GetOrdinal("Areacode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Officephone")) Then
                m_Officephone = Reader.GetValue(Reader.GetOrdinal("Officephone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Title")) Then
                m_Title = Reader.GetValue(Reader.GetOrdinal("Title"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Alternatecode")) Then
                m_Alternatecode = Reader.GetValue(Reader.GetOrdinal("Alternatecode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Categorycode")) Then
                m_Categorycode = Reader.GetValue(Reader.GetOrdinal("Categorycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateCategory")) Then
                m_RateCategory = Reader.GetValue(Reader.GetOrdinal("RateCategory"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ratetype")) Then
                m_Ratetype = Reader.GetValue(Reader.GetOrdinal("Ratetype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Referencecode")) Then
                m_Referencecode = Reader.GetValue(Reader.GetOrdinal("Referencecode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
                ' If the provider returns this column as a string, it is parsed as a date using
                ' the current culture's settings. So the same text can load as different dates on
                ' machines with different regional settings.
                m_Creationdate = Reader.GetValue(Reader.GetOrdinal("Creationdate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Accounttype")) Then
                m_Accounttype = Reader.GetValue(Reader.GetOrdinal("Accounttype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadmissiondate")) Then
                ' A DateTime from the provider is copied with the Kind the provider gave it. No
                ' time-zone conversion is made.
                m_Lastadmissiondate = Reader.GetValue(Reader.GetOrdinal("Lastadmissiondate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadmissiontime")) Then
                ' Only a DateTime or parsable text converts to Date here. If the provider returns
                ' a TimeSpan for this column, the conversion throws InvalidCastException and the
                ' load stops at this column.
                m_Lastadmissiontime = Reader.GetValue(Reader.GetOrdinal("Lastadmissiontime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtype")) Then
                m_Billtype = Reader.GetValue(Reader.GetOrdinal("Billtype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
                m_LastBillNumber = Reader.GetValue(Reader.GetOrdinal("LastBillNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
                m_LastBillDate = Reader.GetValue(Reader.GetOrdinal("LastBillDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then
                m_LastBillAmount = Reader.GetValue(Reader.GetOrdinal("LastBillAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modeofpayment")) Then
                m_Modeofpayment = Reader.GetValue(Reader.GetOrdinal("Modeofpayment"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = Reader.GetValue(Reader.GetOrdinal("BankCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bankaccountnumber")) Then
                m_Bankaccountnumber = Reader.GetValue(Reader.GetOrdinal("Bankaccountnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditcardvaliditydate")) Then
                ' A numeric column value cannot convert to Date and throws InvalidCastException.
                ' The Integer and String members, by contrast, accept numbers.
                m_Creditcardvaliditydate = Reader.GetValue(Reader.GetOrdinal("Creditcardvaliditydate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                m_Salesmancode = Reader.GetValue(Reader.GetOrdinal("Salesmancode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesman")) Then
                m_CollectionSalesman = Reader.GetValue(Reader.GetOrdinal("CollectionSalesman"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditdays")) Then
                m_Creditdays = Reader.GetValue(Reader.GetOrdinal("Creditdays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateofbirth")) Then
                m_Dateofbirth = Reader.GetValue(Reader.GetOrdinal("Dateofbirth"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sex")) Then
                ' If the column is fixed-width and the provider pads the text, the trailing spaces
                ' are kept, because nothing here trims them.
                m_Sex = Reader.GetValue(Reader.GetOrdinal("Sex"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tinnumber")) Then
                m_Tinnumber = Reader.GetValue(Reader.GetOrdinal("Tinnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionid")) Then
                m_Transactionid = Reader.GetValue(Reader.GetOrdinal("Transactionid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Roombedno")) Then
                m_Roombedno = Reader.GetValue(Reader.GetOrdinal("Roombedno"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customerloyalty")) Then
                m_Customerloyalty = Reader.GetValue(Reader.GetOrdinal("Customerloyalty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dlnumber")) Then
                m_Dlnumber = Reader.GetValue(Reader.GetOrdinal("Dlnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = Reader.GetValue(Reader.GetOrdinal("ContactPerson"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPPhone")) Then
                m_CPPhone = Reader.GetValue(Reader.GetOrdinal("CPPhone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' A string column holding "True" or "False" converts as text. Other text, such as
                ' "yes", throws InvalidCastException and stops the load.
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerUniversalCode")) Then
                m_CustomerUniversalCode = Reader.GetValue(Reader.GetOrdinal("CustomerUniversalCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjustmentMode")) Then
                m_ReturnAdjustmentMode = Reader.GetValue(Reader.GetOrdinal("ReturnAdjustmentMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidSeries")) Then
                m_ValidSeries = Reader.GetValue(Reader.GetOrdinal("ValidSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfBillsAllowed")) Then
                ' The member is a Byte, so only 0 to 255 fit. A column value of 300 or -1 throws
                ' OverflowException, and no column after this one is loaded.
                m_MaxNoOfBillsAllowed = Reader.GetValue(Reader.GetOrdinal("MaxNoOfBillsAllowed"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeductPerInExpDamage")) Then
                m_DeductPerInExpDamage = Reader.GetValue(Reader.GetOrdinal("DeductPerInExpDamage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleBill")) Then
                m_MaxValueInSingleBill = Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleBill"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleDC")) Then
                m_MaxValueInSingleDC = Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleDC"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfDCAllowed")) Then
                ' The member is a Double, so a fractional value loads as it is, with no rounding
                ' to a whole count and no 255 cap as on MaxNoOfBillsAllowed.
                m_MaxNoOfDCAllowed = Reader.GetValue(Reader.GetOrdinal("MaxNoOfDCAllowed"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesman")) Then
                m_DeliverySalesman = Reader.GetValue(Reader.GetOrdinal("DeliverySalesman"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageRateMode")) Then
                ' Byte member: the same 0 to 255 range applies, and a value outside it ends the
                ' load with OverflowException.
                m_ExpiryDamageRateMode = Reader.GetValue(Reader.GetOrdinal("ExpiryDamageRateMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageLessPercentage")) Then
                m_ExpiryDamageLessPercentage = Reader.GetValue(Reader.GetOrdinal("ExpiryDamageLessPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DLExpiryDate")) Then
                m_DLExpiryDate = Reader.GetValue(Reader.GetOrdinal("DLExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelFreeSchemes")) Then
                m_ProductLevelFreeSchemes = Reader.GetValue(Reader.GetOrdinal("ProductLevelFreeSchemes"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdvanceChequeForPurchases")) Then
                m_AdvanceChequeForPurchases = Reader.GetValue(Reader.GetOrdinal("AdvanceChequeForPurchases"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerMode")) Then
                m_CustomerMode = Reader.GetValue(Reader.GetOrdinal("CustomerMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTType")) Then
                m_CSTType = Reader.GetValue(Reader.GetOrdinal("CSTType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dlnumber1")) Then
                m_Dlnumber1 = Reader.GetValue(Reader.GetOrdinal("Dlnumber1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTNumber")) Then
                m_CSTNumber = Reader.GetValue(Reader.GetOrdinal("CSTNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCommission")) Then
                m_OrderCommission = Reader.GetValue(Reader.GetOrdinal("OrderCommission"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryCommission")) Then
                m_DeliveryCommission = Reader.GetValue(Reader.GetOrdinal("DeliveryCommission"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DelayedCommission")) Then
                m_DelayedCommission = Reader.GetValue(Reader.GetOrdinal("DelayedCommission"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentCommission")) Then
                m_PaymentCommission = Reader.GetValue(Reader.GetOrdinal("PaymentCommission"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstnumber")) Then
                m_Tngstnumber = Reader.GetValue(Reader.GetOrdinal("Tngstnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Vatdealertype")) Then
                m_Vatdealertype = Reader.GetValue(Reader.GetOrdinal("Vatdealertype"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageType")) Then
                ' Byte member: values outside 0 to 255 throw OverflowException here and stop the
                ' remaining columns from loading.
                m_PackageType = Reader.GetValue(Reader.GetOrdinal("PackageType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckCreditDaysToStopBill")) Then
                m_CheckCreditDaysToStopBill = Reader.GetValue(Reader.GetOrdinal("CheckCreditDaysToStopBill"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsQuotationAvailable")) Then
                m_IsQuotationAvailable = Reader.GetValue(Reader.GetOrdinal("IsQuotationAvailable"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowBilling")) Then
                m_AllowBilling = Reader.GetValue(Reader.GetOrdinal("AllowBilling"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptNo")) Then
                m_LastReceiptNo = Reader.GetValue(Reader.GetOrdinal("LastReceiptNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptDate")) Then
                m_LastReceiptDate = Reader.GetValue(Reader.GetOrdinal("LastReceiptDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiptAmount")) Then
                m_LastReceiptAmount = Reader.GetValue(Reader.GetOrdinal("LastReceiptAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LicenseIssueDate")) Then
                m_LicenseIssueDate = Reader.GetValue(Reader.GetOrdinal("LicenseIssueDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTrackAckDueDays")) Then
                m_BillTrackAckDueDays = Reader.GetValue(Reader.GetOrdinal("BillTrackAckDueDays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebPassword")) Then
                m_WebPassword = Reader.GetValue(Reader.GetOrdinal("WebPassword"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMessage")) Then
                m_BillMessage = Reader.GetValue(Reader.GetOrdinal("BillMessage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDeliveryMode")) Then
                m_BillDeliveryMode = Reader.GetValue(Reader.GetOrdinal("BillDeliveryMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) Then
                m_TransportCode = Reader.GetValue(Reader.GetOrdinal("TransportCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsSalesRep")) Then
                m_IsSalesRep = Reader.GetValue(Reader.GetOrdinal("IsSalesRep"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfTimesBillPrint")) Then
                m_NoOfTimesBillPrint = Reader.GetValue(Reader.GetOrdinal("NoOfTimesBillPrint"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnDiscountPercentage")) Then
                m_SalesReturnDiscountPercentage = Reader.GetValue(Reader.GetOrdinal("SalesReturnDiscountPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfClaimsAllowedPerMonth")) Then
                m_NoOfClaimsAllowedPerMonth = Reader.GetValue(Reader.GetOrdinal("NoOfClaimsAllowedPerMonth"))
            End If
            ' Columns are located by name, so the order of these blocks does not affect which
            ' value lands where; it only decides which members are already written when a later
            ' column fails. A new column needs a member, a property and a block here, all spelled
            ' exactly as the column, because the same name also becomes the DirtyFields key, the
            ' parameter name and the reflection lookup name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriorDueDays")) Then
                ' When this block finishes, every column was found and converted. The members now
                ' hold this row's values, except where a column was NULL and the previous value
                ' remains.
                m_PriorDueDays = Reader.GetValue(Reader.GetOrdinal("PriorDueDays"))
            End If

        Catch ex As Exception
            ' The same exception object is passed on. The caller sees the original type, such as
            ' the exception GetOrdinal raises for a missing column name, or OverflowException from
            ' a Byte member.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Records a batch of changes by name without going through the property setters. It never
    ''' writes the m_ members, so the getters keep returning the last loaded or assigned values
    ''' until the record is read again. It does not test IsAffected or ExpressionParams, so it can
    ''' queue a value for a field whose setter would refuse it. Keys are not checked against any
    ''' property or column. Values are stored as given, with no conversion to the member's type. An
    ''' empty table changes nothing, and a table of Nothing fails on the first loop line.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' Nothing written before a failure is undone. If the loop stops part-way, the entries
        ' already placed in DirtyFields and AssignmentParams stay.
        Try
            ' Keys are read into a String variable. A key of another type is converted to its
            ' string form before it is used as a name.
            Dim key As String
            ' Each key is handled once, in the Hashtable's own order. No property setter runs, so
            ' NoCurrentCustomerException and ExpressionFoundException cannot arise in this loop.
            For Each key In PropertyTable.Keys
                ' The DirtyFields entry is the key exactly as passed, spaces and case included,
                ' because concatenating with empty strings yields only the key itself. The
                ' parameter name on the next line has its spaces removed. For example, the key
                ' "Credit limit" is recorded in DirtyFields as "Credit limit" but queued as
                ' "@param_Creditlimit", while the Creditlimit setter uses "Creditlimit" for both.
                DirtyFields.Item(key) = String.Concat("", key, "")
                ' Only spaces are removed, and case is kept. So "credit limit" gives
                ' "@param_creditlimit", which is not the "@param_Creditlimit" that the setter
                ' writes. Two keys that differ only in spaces, such as "Creditlimit" and "Credit
                ' limit", produce the same parameter name. The value that remains is whichever key
                ' comes last in Hashtable order, and that order is not defined.
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next key
        Catch Exc As Exception
            ' The caught exception is thrown on as the same object, so its type reaches the caller
            ' unchanged.
            Throw Exc
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each key names a property, and its value is replaced with
    ''' that property's current value; the values passed in are never read. Keys come back exactly
    ''' as given, spaces included. An empty table returns unchanged. A table of Nothing fails in the
    ''' copying loop, and the exception reaches the caller.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        ' The keys are first copied into a separate table and the loop runs over that copy. The
        ' loop writes new values into PropertyTable. Assigning a value to a Hashtable entry while
        ' enumerating that same Hashtable's Keys makes the enumerator throw
        ' InvalidOperationException on the next step. Iterating over the copy lets every entry be
        ' overwritten in one pass.
        Dim PropTable As New Hashtable
        ' This variable is declared outside the Try and reused by both loops. It holds each key
        ' after conversion to String.
        Dim key As String
        Try
            ' GetType returns the runtime type, which is always a derived class because this one
            ' is MustInherit. So properties declared in the derived class can be looked up by name
            ' as well as the ones here.
            Dim Type As Type = Me.GetType
            ' It is reassigned on each pass of the second loop, and it is Nothing whenever the
            ' runtime type has no public property with the looked-up name.
            Dim Propinfo As PropertyInfo

            ' This loop only reads PropertyTable and writes to PropTable, so no entry of the table
            ' being enumerated changes while it runs.
            For Each key In PropertyTable.Keys
                ' Add is used here rather than the indexer. If two keys in the caller's table
                ' share a string form, such as the Integer 5 and the String "5", the second Add
                ' throws ArgumentException before any value is filled.
                PropTable.Add(key, PropertyTable(key))
            Next key

            ' The loop runs over PropTable's keys, whose order comes from PropTable's own hashing
            ' and need not match the caller's table.
            For Each key In PropTable.Keys
                ' The lookup takes the key with every space removed and matches the property name
                ' case-sensitively. "Credit limit" becomes "Creditlimit" and is found. "Credit
                ' Limit" becomes "CreditLimit", which matches nothing, so it throws. Only spaces
                ' are stripped; a tab or underscore in a key stays and stops the match.
                Propinfo = Type.GetProperty(Replace(key, " ", ""))
                ' Only a public property of that name passes this test, not a field or a method.
                ' GetProperty throws AmbiguousMatchException, which also reaches the caller, if
                ' the runtime type exposes more than one public property with the name.
                If Not Propinfo Is Nothing Then
                    ' This goes through the property getter, not the member. While IsAffected is
                    ' True the call throws NoCurrentCustomerException. The exception reaches the
                    ' caller, and keys already handled keep their new values. Value types come
                    ' back boxed: an unloaded date gives DateTime.MinValue, a number gives 0 and a
                    ' Boolean gives False. A String that was never loaded gives Nothing.
                    PropertyTable(key) = Propinfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown key ends the method. Keys visited earlier in Hashtable
                    ' order, which is not defined, already hold property values, and later ones
                    ' still hold what the caller passed in. So after this exception the table can
                    ' be partly filled. The message always says "Customer" as the type, whatever
                    ' the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Customer", Replace(key, " ", ""), "Customer")
                End If
            Next key
        Catch exc As Exception
            ' An exception thrown inside a getter arrives here wrapped by reflection in
            ' TargetInvocationException, with NoCurrentCustomerException as its InnerException. It
            ' is passed on in that wrapped form, not unwrapped.
            Throw exc
        End Try
    End Sub

End Class
