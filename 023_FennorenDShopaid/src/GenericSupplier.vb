Imports System.Reflection
Imports Fennoren

''' <summary>
''' Holds one row of the Suppliers table in typed m_ members and tracks the changes waiting for it.
''' Rows come in through SetFieldValuesToFieldMembers, which fills only the members. The property
''' setters store a value and also record it in the base's DirtyFields and AssignmentParams.
''' SetProperties records names and values without touching the members, and GetProperties reads
''' current values back by name through reflection. The class is MustInherit and its constructors
''' are Protected, so only a derived class creates instances. Every m_ member is a String, a number,
''' a Boolean or a DateTime.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplier
    Inherits GenericWrapper

#Region " Private Variables "
    '----------------------------------------------------------------------------
    ' Declare the class local variables which correspond to 
    ' column values in the table
    '----------------------------------------------------------------------------
    Dim m_Suppliercode As String
    ''' <summary>
    ''' Each m_ member is declared with Dim, so it is Private and a derived class reaches it only
    ''' through its property. Within this class a member is written only by its own setter and by
    ''' SetFieldValuesToFieldMembers. Until one of them runs, a String member is Nothing, a numeric
    ''' member 0, a Boolean False and a DateTime DateTime.MinValue.
    ''' </summary>
    Dim m_Suppliername As String
    Dim m_Abbreviation As String
    Dim m_Creationdate As DateTime
    Dim m_Address1 As String
    Dim m_Address2 As String
    Dim m_Address3 As String
    ''' <summary>
    ''' Citycode, CP1Citycode, CP2Citycode and OrdCitycode are four separate Integer members, each
    ''' with its own column and parameter. Setting one never copies a value into another.
    ''' </summary>
    Dim m_Citycode As Integer
    Dim m_State As String
    Dim m_Pincode As String
    Dim m_Tngstnumber As String
    Dim m_Phone As String
    Dim m_Fax As String
    Dim m_Email As String
    ''' <summary>
    ''' Tradediscount and Productdiscount are the only Single members; every other fractional member
    ''' here is a Double. Arithmetic that mixes them widens the Single together with its binary
    ''' error.
    ''' </summary>
    Dim m_Tradediscount As Single
    ''' <summary>
    ''' Creditdays, Paymentofweek, Leadtime and Producttype are the four Int16 members. Moving a
    ''' value into them from one of the Integer members narrows it and can overflow.
    ''' </summary>
    Dim m_Creditdays As Int16
    Dim m_Paymentofweek As Int16
    Dim m_Suppliertype As Integer
    Dim m_Discountoption As Boolean
    Dim m_OverallDiscountOption As Boolean
    Dim m_Paymentmode As String
    Dim m_Productdiscount As Single
    Dim m_Accounttype As Integer
    Dim m_Leadtime As Int16
    Dim m_Orderschedule As String
    Dim m_Deliveryschedule As String
    Dim m_Cstnumber As String
    Dim m_Dlnumber As String
    ''' <summary>
    ''' This member and the eleven after it belong to the first contact person, and each is loaded
    ''' and recorded on its own. The twelve members starting at m_Contactperson2 repeat the same
    ''' layout for the second contact.
    ''' </summary>
    Dim m_Contactperson1 As String
    Dim m_CP1Address1 As String
    Dim m_CP1Address2 As String
    Dim m_CP1Address3 As String
    Dim m_CP1Citycode As Integer
    Dim m_CP1State As String
    Dim m_CP1Pincode As String
    Dim m_CP1Designation As String
    Dim m_CP1Phone As String
    Dim m_CP1MobileNo As String
    Dim m_CP1Fax As String
    Dim m_CP1Email As String
    ''' <summary>
    ''' Start of the second contact set, which mirrors the CP1 members field for field. Nothing in
    ''' this class copies values between the two sets.
    ''' </summary>
    Dim m_Contactperson2 As String
    Dim m_CP2Address1 As String
    Dim m_CP2Address2 As String
    Dim m_CP2Address3 As String
    Dim m_CP2Citycode As Integer
    Dim m_CP2State As String
    Dim m_CP2Pincode As String
    Dim m_CP2Designation As String
    Dim m_CP2Phone As String
    Dim m_CP2MobileNo As String
    Dim m_CP2Fax As String
    Dim m_CP2Email As String
    Dim m_Placeorder As Boolean
    Dim m_Producttype As Int16
    Dim m_Type As String
    Dim m_Creditterms As String
    Dim m_Remarks As String
    Dim m_Tinnumber As String
    Dim m_Vatdealertype As Integer
    Dim m_Universalsuppliercode As String
    Dim m_Reworkpurchaseprice As Boolean
    Dim m_Purchasereturnmode As Integer
    Dim m_Purchasereturnpercentage As Integer
    Dim m_Calculatetaxforfree As Boolean
    Dim m_Suppliertoleranceinpercentage As Double
    Dim m_OrdCitycode As Integer
    Dim m_Inceptiondate As DateTime
    Dim m_Transportationmode As String
    Dim m_Suppliercategorycode As String
    Dim m_Mobilenumber As String
    Dim m_StockToSaleRatio As Double
    Dim m_ExpOrDamageSettlement As String
    Dim m_ModifiedDate As DateTime
    Dim m_CreatedbyUser As String
    Dim m_ModifiedbyUser As String
    Dim m_Importeddate As DateTime
    Dim m_IsImported As Boolean
    Dim m_FileName As String
    Dim m_GrnHeaderInfo As String
    Dim m_GrnHeaderColWidth As String
    Dim m_GrnHeaderLockedCol As String
    ''' <summary>
    ''' m_isActive and m_printDo are the only two members whose names start lower-case. Their
    ''' properties, DirtyFields keys and parameter names keep that case.
    ''' </summary>
    Dim m_isActive As Boolean
    Dim m_ReturnAdjustmentMode As Integer
    Dim m_ProdDiscAffectsCost As Boolean
    Dim m_OverallDiscAffectsCost As Boolean
    Dim m_MarginBasedOn As Boolean
    Dim m_FreeAffectCost As Boolean
    ''' <summary>
    ''' ExpiryDamageRateMode, PurchaseLocation, CSTComputation and AdditionalCostAffectItemCost are
    ''' the four Byte members. They are limited to 0 to 255, both when set and when loaded.
    ''' </summary>
    Dim m_ExpiryDamageRateMode As Byte
    Dim m_ExpiryDamageLessPercentage As Double
    Dim m_OldCode As String
    Dim m_PurchaseLocation As Byte
    Dim m_PrintFormat As String
    Dim m_SupplierOrderLevel As Integer
    Dim m_SupplierOrderRatio As String
    Dim m_FreeAffectMargin As Boolean
    Dim m_DlNumber1 As String
    Dim m_IssueSeriesName As String
    Dim m_LastIssueNo As Integer
    Dim m_MrpToleranceAmt As Double
    Dim m_MrpNegativeToleranceAmt As Double
    Dim m_MasterId As Integer
    Dim m_PurchasePriceInclExiseDuty As Boolean
    Dim m_OverallDiscountAffectsMargin As Boolean
    Dim m_CSTAffectCost As Boolean
    Dim m_CSTAffectMargin As Boolean
    Dim m_CSTComputation As Byte
    Dim m_ProductDiscountAffectsMargin As Boolean
    ''' <summary>
    ''' ContactPerson1PhoneNo and ContactPerson2PhoneNo are separate from CP1Phone and CP2Phone.
    ''' Each of the four has its own column and parameter, so they can hold different numbers.
    ''' </summary>
    Dim m_ContactPerson1PhoneNo As String
    Dim m_ContactPerson2PhoneNo As String
    Dim m_SupplierReturnRemainderFromDate As Integer
    Dim m_SupplierReturnRemainderToDate As Integer
    Dim m_AccountsPaymentMode As Integer
    Dim m_POLoadingOrder As Integer
    Dim m_Areacode As Integer
    Dim m_AutoMatch As Boolean
    ''' <summary>
    ''' MarkUp, MarkDown and the four rate members after them are six independent Doubles. Nothing
    ''' in this class derives one of them from another.
    ''' </summary>
    Dim m_MarkUp As Double
    Dim m_MarkDown As Double
    Dim m_MarkUpRate1 As Double
    Dim m_MarkDownRate1 As Double
    Dim m_MarkUpRate2 As Double
    Dim m_MarkDownRate2 As Double
    Dim m_AdditionalCostAffectItemCost As Byte
    Dim m_printDo As Integer
    Dim m_CCMailId As String
#End Region


#Region " Properties "
    '----------------------------------------------------------------------------
    ' Declarations for the public properties for this class. These allow
    ' access to the local variables declared above. Note that the set statements
    ' also register the field that is being set with the DirtyFields collection
    ' and set an entry in the AssignmentParams collection
    '----------------------------------------------------------------------------
    Public Property Suppliercode() As String
        Get
            ' While IsAffected is True the getter throws instead of returning the member, and this
            ' holds for every property in this class.
            If Not IsAffected Then
                ' Returns the member as it stands. Reading never adds to DirtyFields or
                ' AssignmentParams, so a read alone never creates a pending change.
                Return m_Suppliercode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            ' Writing is refused while IsAffected is True, the same rule as reading.
            If Not IsAffected Then
                ' This check runs before any write. When ExpressionFoundException is thrown, the
                ' member, DirtyFields and AssignmentParams all stay as they were, so a field never
                ' carries both an expression and a plain value.
                If ExpressionParams.ContainsKey("@param_Suppliercode") = True Then
                    Throw New ExpressionFoundException("Suppliercode")
                End If
                ' A later SetFieldValuesToFieldMembers call replaces m_Suppliercode from the row
                ' but leaves "@param_Suppliercode" holding the value set here. After such a reload
                ' the getter and the recorded parameter can disagree.
                m_Suppliercode = Value
                ' DirtyFields is keyed by field name, so setting the field twice leaves one entry.
                ' Setting it to the value it already holds still marks it dirty.
                DirtyFields("Suppliercode") = "Suppliercode"
                ' The parameter name is "@param_" followed by the property name. The last value
                ' set wins, and Nothing is stored as given.
                AssignmentParams("@param_Suppliercode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a fresh object a NULL column leaves the string as Nothing.
    ''' </summary>
    Public Property Suppliername() As String
        Get
            ' Same guard as Suppliercode: with IsAffected True this getter throws. Code that only
            ' wants to display the name must check IsAffected first or catch
            ' NoCurrentSupplierException.
            If Not IsAffected Then
                Return m_Suppliername
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The expression check uses the key "@param_Suppliername", the same key the
                ' assignment below writes, so ExpressionParams and AssignmentParams share one name
                ' per field.
                If ExpressionParams.ContainsKey("@param_Suppliername") = True Then
                    Throw New ExpressionFoundException("Suppliername")
                End If
                m_Suppliername = Value
                DirtyFields("Suppliername") = "Suppliername"
                AssignmentParams("@param_Suppliername") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Abbreviation. Setting it to an empty string records "" in AssignmentParams, a
    ''' different value from the Nothing a fresh object holds when the column is NULL.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") = True Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds DateTime.MinValue until a non-NULL column is loaded or a value is set. Within this
    ''' class nothing fills it automatically.
    ''' </summary>
    Public Property Creationdate() As DateTime
        Get
            ' The getter returns the DateTime by value, so changing the returned copy does not
            ' change the member. Only the setter marks Creationdate dirty.
            If Not IsAffected Then
                Return m_Creationdate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            ' DateTime.MinValue is handled like any other date here. It is stored, marked dirty
            ' and put in "@param_Creationdate", and nothing separates it from a real date.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creationdate") = True Then
                    Throw New ExpressionFoundException("Creationdate")
                End If
                m_Creationdate = Value
                DirtyFields("Creationdate") = "Creationdate"
                AssignmentParams("@param_Creationdate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Address1, Address2 and Address3 are three independent String columns. Each setter marks only
    ''' its own name dirty, so changing one address line records only that line.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") = True Then
                    Throw New ExpressionFoundException("Address1")
                End If
                m_Address1 = Value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' To clear this line, set Nothing or "". Either is recorded exactly as given, and nothing here
    ''' turns one into the other.
    ''' </summary>
    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") = True Then
                    Throw New ExpressionFoundException("Address2")
                End If
                m_Address2 = Value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is kept as a String reference, and Strings cannot be changed in place. Reassigning
    ''' the caller's variable afterwards does not alter the member or the recorded parameter.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") = True Then
                    Throw New ExpressionFoundException("Address3")
                End If
                m_Address3 = Value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer with no range check. 0, negative numbers and codes with no matching entry anywhere
    ''' are all stored and recorded as given; nothing here looks the code up.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_Citycode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") = True Then
                    Throw New ExpressionFoundException("Citycode")
                End If
                m_Citycode = Value
                DirtyFields("Citycode") = "Citycode"
                AssignmentParams("@param_Citycode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property State() As String
        Get
            If Not IsAffected Then
                Return m_State
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") = True Then
                    Throw New ExpressionFoundException("State")
                End If
                m_State = Value
                DirtyFields("State") = "State"
                AssignmentParams("@param_State") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, not a number, so a value set with leading zeros keeps them. The loader
    ''' reads a numeric column as its digits through CType.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") = True Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                m_Pincode = Value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain String with no format check. Any text, Nothing included, is accepted, stored and
    ''' recorded.
    ''' </summary>
    Public Property Tngstnumber() As String
        Get
            If Not IsAffected Then
                Return m_Tngstnumber
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstnumber") = True Then
                    Throw New ExpressionFoundException("Tngstnumber")
                End If
                m_Tngstnumber = Value
                DirtyFields("Tngstnumber") = "Tngstnumber"
                AssignmentParams("@param_Tngstnumber") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of several phone-named String members. CP1Phone, CP2Phone, ContactPerson1PhoneNo,
    ''' ContactPerson2PhoneNo and Mobilenumber are separate columns, and setting Phone changes none
    ''' of them.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return m_Phone
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") = True Then
                    Throw New ExpressionFoundException("Phone")
                End If
                m_Phone = Value
                DirtyFields("Phone") = "Phone"
                AssignmentParams("@param_Phone") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every setter takes the same three steps: refuse while IsAffected is True, refuse when an
    ''' expression is registered for the field, then store, mark dirty and record the parameter. A
    ''' change to this pattern has to keep the checks ahead of the writes, or a refused call would
    ''' leave a partial change behind.
    ''' </summary>
    Public Property Fax() As String
        Get
            If Not IsAffected Then
                Return m_Fax
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") = True Then
                    Throw New ExpressionFoundException("Fax")
                End If
                m_Fax = Value
                DirtyFields("Fax") = "Fax"
                AssignmentParams("@param_Fax") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The supplier's single Email column. CP1Email, CP2Email and CCMailId are separate members,
    ''' each with its own dirty entry and parameter.
    ''' </summary>
    Public Property Email() As String
        Get
            If Not IsAffected Then
                Return m_Email
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") = True Then
                    Throw New ExpressionFoundException("Email")
                End If
                m_Email = Value
                DirtyFields("Email") = "Email"
                AssignmentParams("@param_Email") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits. A value such as 12.3456789 is stored and sent
    ''' as about 12.34568.
    ''' </summary>
    Public Property Tradediscount() As Single
        Get
            ' Returns the Single as stored. A caller that widens it to Double sees the Single's
            ' binary value, so 0.1 comes back as about 0.100000001, not 0.1.
            If Not IsAffected Then
                Return m_Tradediscount
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tradediscount") = True Then
                    Throw New ExpressionFoundException("Tradediscount")
                End If
                ' The value is boxed into "@param_Tradediscount" as a Single, not as a Double or a
                ' Decimal, so whatever reads AssignmentParams receives a Single.
                m_Tradediscount = Value
                DirtyFields("Tradediscount") = "Tradediscount"
                AssignmentParams("@param_Tradediscount") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16 holds -32768 to 32767 only. Passing a wider Integer such as 40000 fails with
    ''' OverflowException at the conversion, before this setter runs.
    ''' </summary>
    Public Property Creditdays() As Int16
        Get
            ' GetProperties returns this value boxed as Int16. DirectCast(value, Integer) on that
            ' result throws InvalidCastException, while CType converts it.
            If Not IsAffected Then
                Return m_Creditdays
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Int16)
            ' No lower bound is checked here. 0 and negative counts are stored and recorded like
            ' any other Int16.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditdays") = True Then
                    Throw New ExpressionFoundException("Creditdays")
                End If
                m_Creditdays = Value
                DirtyFields("Creditdays") = "Creditdays"
                AssignmentParams("@param_Creditdays") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16, with the range -32768 to 32767.
    ''' </summary>
    Public Property Paymentofweek() As Int16
        Get
            ' The setter enforces no range of its own beyond Int16, so 0, negative values and
            ' values above 7 are all stored.
            If Not IsAffected Then
                Return m_Paymentofweek
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Paymentofweek") = True Then
                    Throw New ExpressionFoundException("Paymentofweek")
                End If
                m_Paymentofweek = Value
                DirtyFields("Paymentofweek") = "Paymentofweek"
                AssignmentParams("@param_Paymentofweek") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code. The loader reads a Boolean column as -1 for True and 0 for False, and a text
    ''' column such as "3" as 3; non-numeric text throws InvalidCastException.
    ''' </summary>
    Public Property Suppliertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Suppliertype
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliertype") = True Then
                    Throw New ExpressionFoundException("Suppliertype")
                End If
                m_Suppliertype = Value
                DirtyFields("Suppliertype") = "Suppliertype"
                AssignmentParams("@param_Suppliertype") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A NULL column on a fresh object reads as False, so False cannot be told apart from
    ''' NULL.
    ''' </summary>
    Public Property Discountoption() As Boolean
        Get
            ' The getter cannot tell whether the value came from a load, a setter or the default.
            ' Within this class only DirtyFields records that a set took place.
            If Not IsAffected Then
                Return m_Discountoption
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountoption") = True Then
                    Throw New ExpressionFoundException("Discountoption")
                End If
                m_Discountoption = Value
                DirtyFields("Discountoption") = "Discountoption"
                AssignmentParams("@param_Discountoption") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from Discountoption. The two flags are set, marked dirty and loaded independently,
    ''' and nothing here keeps them consistent with each other.
    ''' </summary>
    Public Property OverallDiscountOption() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscountOption
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscountOption") = True Then
                    Throw New ExpressionFoundException("OverallDiscountOption")
                End If
                m_OverallDiscountOption = Value
                DirtyFields("OverallDiscountOption") = "OverallDiscountOption"
                AssignmentParams("@param_OverallDiscountOption") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String, while AccountsPaymentMode is an Integer. They are distinct columns, and a value
    ''' set on one does not reach the other.
    ''' </summary>
    Public Property Paymentmode() As String
        Get
            If Not IsAffected Then
                Return m_Paymentmode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Paymentmode") = True Then
                    Throw New ExpressionFoundException("Paymentmode")
                End If
                m_Paymentmode = Value
                DirtyFields("Paymentmode") = "Paymentmode"
                AssignmentParams("@param_Paymentmode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single, like Tradediscount, with about seven significant digits kept on set and on load.
    ''' </summary>
    Public Property Productdiscount() As Single
        Get
            ' Boxed as a Single in "@param_Productdiscount". A value Single cannot hold exactly,
            ' such as 7.3, is recorded as the nearest Single, which widens to about 7.30000019.
            If Not IsAffected Then
                Return m_Productdiscount
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productdiscount") = True Then
                    Throw New ExpressionFoundException("Productdiscount")
                End If
                m_Productdiscount = Value
                DirtyFields("Productdiscount") = "Productdiscount"
                AssignmentParams("@param_Productdiscount") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property Accounttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Accounttype
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Accounttype") = True Then
                    Throw New ExpressionFoundException("Accounttype")
                End If
                m_Accounttype = Value
                DirtyFields("Accounttype") = "Accounttype"
                AssignmentParams("@param_Accounttype") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16, with the range -32768 to 32767. A larger stored value makes loading fail.
    ''' </summary>
    Public Property Leadtime() As Int16
        Get
            ' GetProperties hands this value back as a boxed Short (Int16), not an Integer, so
            ' callers that unbox it need the matching type or a CType.
            If Not IsAffected Then
                Return m_Leadtime
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Leadtime") = True Then
                    Throw New ExpressionFoundException("Leadtime")
                End If
                m_Leadtime = Value
                DirtyFields("Leadtime") = "Leadtime"
                AssignmentParams("@param_Leadtime") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text. Nothing here parses it as a schedule, and the loader copies the column's text as
    ''' it is.
    ''' </summary>
    Public Property Orderschedule() As String
        Get
            If Not IsAffected Then
                Return m_Orderschedule
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderschedule") = True Then
                    Throw New ExpressionFoundException("Orderschedule")
                End If
                m_Orderschedule = Value
                DirtyFields("Orderschedule") = "Orderschedule"
                AssignmentParams("@param_Orderschedule") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of Orderschedule. Each has its own member, its own dirty entry and its own
    ''' parameter name.
    ''' </summary>
    Public Property Deliveryschedule() As String
        Get
            If Not IsAffected Then
                Return m_Deliveryschedule
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliveryschedule") = True Then
                    Throw New ExpressionFoundException("Deliveryschedule")
                End If
                m_Deliveryschedule = Value
                DirtyFields("Deliveryschedule") = "Deliveryschedule"
                AssignmentParams("@param_Deliveryschedule") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as text. CSTAffectCost, CSTAffectMargin and CSTComputation are separate members, and
    ''' this value feeds none of them.
    ''' </summary>
    Public Property Cstnumber() As String
        Get
            If Not IsAffected Then
                Return m_Cstnumber
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cstnumber") = True Then
                    Throw New ExpressionFoundException("Cstnumber")
                End If
                m_Cstnumber = Value
                DirtyFields("Cstnumber") = "Cstnumber"
                AssignmentParams("@param_Cstnumber") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dlnumber and DlNumber1 also differ in the case of one letter. GetProperties looks names up
    ''' case-sensitively, so the key "DlNumber" finds neither property and raises
    ''' PropertyNotFoundException.
    ''' </summary>
    Public Property Dlnumber() As String
        Get
            If Not IsAffected Then
                Return m_Dlnumber
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dlnumber") = True Then
                    Throw New ExpressionFoundException("Dlnumber")
                End If
                m_Dlnumber = Value
                DirtyFields("Dlnumber") = "Dlnumber"
                AssignmentParams("@param_Dlnumber") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' First contact's name column. Leaving it Nothing does not stop the CP1 detail fields from
    ''' being set, because nothing here ties them together.
    ''' </summary>
    Public Property Contactperson1() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1") = True Then
                    Throw New ExpressionFoundException("Contactperson1")
                End If
                m_Contactperson1 = Value
                DirtyFields("Contactperson1") = "Contactperson1"
                AssignmentParams("@param_Contactperson1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' First contact's address line, separate from the supplier's Address1. The loader reads it
    ''' from the column "CP1Address1".
    ''' </summary>
    Public Property CP1Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address1") = True Then
                    Throw New ExpressionFoundException("CP1Address1")
                End If
                m_CP1Address1 = Value
                DirtyFields("CP1Address1") = "CP1Address1"
                AssignmentParams("@param_CP1Address1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the supplier's address lines, each CP1 address line is its own column, so a partial
    ''' update records only the lines that were set.
    ''' </summary>
    Public Property CP1Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address2") = True Then
                    Throw New ExpressionFoundException("CP1Address2")
                End If
                m_CP1Address2 = Value
                DirtyFields("CP1Address2") = "CP1Address2"
                AssignmentParams("@param_CP1Address2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CP1Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address3
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address3") = True Then
                    Throw New ExpressionFoundException("CP1Address3")
                End If
                m_CP1Address3 = Value
                DirtyFields("CP1Address3") = "CP1Address3"
                AssignmentParams("@param_CP1Address3") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code for the first contact, kept apart from Citycode and OrdCitycode. 0 is the
    ''' default on a fresh object and is also a value the setter accepts.
    ''' </summary>
    Public Property CP1Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP1Citycode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Citycode") = True Then
                    Throw New ExpressionFoundException("CP1Citycode")
                End If
                m_CP1Citycode = Value
                DirtyFields("CP1Citycode") = "CP1Citycode"
                AssignmentParams("@param_CP1Citycode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. The loader fills it only when the CP1State column is not NULL, so a fresh
    ''' object with a NULL column keeps Nothing.
    ''' </summary>
    Public Property CP1State() As String
        Get
            If Not IsAffected Then
                Return m_CP1State
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1State") = True Then
                    Throw New ExpressionFoundException("CP1State")
                End If
                m_CP1State = Value
                DirtyFields("CP1State") = "CP1State"
                AssignmentParams("@param_CP1State") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, so leading zeros set by a caller are kept. It is independent of the supplier's
    ''' Pincode.
    ''' </summary>
    Public Property CP1Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP1Pincode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Pincode") = True Then
                    Throw New ExpressionFoundException("CP1Pincode")
                End If
                m_CP1Pincode = Value
                DirtyFields("CP1Pincode") = "CP1Pincode"
                AssignmentParams("@param_CP1Pincode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text designation of the first contact. No list of allowed values is checked here.
    ''' </summary>
    Public Property CP1Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP1Designation
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Designation") = True Then
                    Throw New ExpressionFoundException("CP1Designation")
                End If
                m_CP1Designation = Value
                DirtyFields("CP1Designation") = "CP1Designation"
                AssignmentParams("@param_CP1Designation") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from ContactPerson1PhoneNo, which is declared further down with its own column, so
    ''' the two can hold different values.
    ''' </summary>
    Public Property CP1Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP1Phone
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Phone") = True Then
                    Throw New ExpressionFoundException("CP1Phone")
                End If
                m_CP1Phone = Value
                DirtyFields("CP1Phone") = "CP1Phone"
                AssignmentParams("@param_CP1Phone") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, so spaces, dashes or a leading plus sign set by a caller are kept exactly. It is
    ''' separate from the supplier's Mobilenumber.
    ''' </summary>
    Public Property CP1MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP1MobileNo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1MobileNo") = True Then
                    Throw New ExpressionFoundException("CP1MobileNo")
                End If
                m_CP1MobileNo = Value
                DirtyFields("CP1MobileNo") = "CP1MobileNo"
                AssignmentParams("@param_CP1MobileNo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CP1Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP1Fax
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Fax") = True Then
                    Throw New ExpressionFoundException("CP1Fax")
                End If
                m_CP1Fax = Value
                DirtyFields("CP1Fax") = "CP1Fax"
                AssignmentParams("@param_CP1Fax") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' First contact's email. No format check is made, so any text is stored and recorded.
    ''' </summary>
    Public Property CP1Email() As String
        Get
            If Not IsAffected Then
                Return m_CP1Email
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Email") = True Then
                    Throw New ExpressionFoundException("CP1Email")
                End If
                m_CP1Email = Value
                DirtyFields("CP1Email") = "CP1Email"
                AssignmentParams("@param_CP1Email") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second contact's name. The CP2 members that follow mirror the CP1 set field for field, each
    ''' with its own column and parameter.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2") = True Then
                    Throw New ExpressionFoundException("Contactperson2")
                End If
                m_Contactperson2 = Value
                DirtyFields("Contactperson2") = "Contactperson2"
                AssignmentParams("@param_Contactperson2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second contact's first address line. Setting it leaves CP1Address1 and Address1 untouched.
    ''' </summary>
    Public Property CP2Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address1") = True Then
                    Throw New ExpressionFoundException("CP2Address1")
                End If
                m_CP2Address1 = Value
                DirtyFields("CP2Address1") = "CP2Address1"
                AssignmentParams("@param_CP2Address1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CP2Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address2") = True Then
                    Throw New ExpressionFoundException("CP2Address2")
                End If
                m_CP2Address2 = Value
                DirtyFields("CP2Address2") = "CP2Address2"
                AssignmentParams("@param_CP2Address2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last CP2 address line. Its value is read from the column "CP2Address3" only when that column
    ''' is not NULL.
    ''' </summary>
    Public Property CP2Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address3
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address3") = True Then
                    Throw New ExpressionFoundException("CP2Address3")
                End If
                m_CP2Address3 = Value
                DirtyFields("CP2Address3") = "CP2Address3"
                AssignmentParams("@param_CP2Address3") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code for the second contact. A fractional column is rounded half to even on load,
    ''' e.g. 8.5 becomes 8.
    ''' </summary>
    Public Property CP2Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP2Citycode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Citycode") = True Then
                    Throw New ExpressionFoundException("CP2Citycode")
                End If
                m_CP2Citycode = Value
                DirtyFields("CP2Citycode") = "CP2Citycode"
                AssignmentParams("@param_CP2Citycode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no trimming. It is separate from State and CP1State.
    ''' </summary>
    Public Property CP2State() As String
        Get
            If Not IsAffected Then
                Return m_CP2State
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2State") = True Then
                    Throw New ExpressionFoundException("CP2State")
                End If
                m_CP2State = Value
                DirtyFields("CP2State") = "CP2State"
                AssignmentParams("@param_CP2State") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CP2Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP2Pincode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Pincode") = True Then
                    Throw New ExpressionFoundException("CP2Pincode")
                End If
                m_CP2Pincode = Value
                DirtyFields("CP2Pincode") = "CP2Pincode"
                AssignmentParams("@param_CP2Pincode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text with no list of allowed values. It is independent of CP1Designation.
    ''' </summary>
    Public Property CP2Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP2Designation
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Designation") = True Then
                    Throw New ExpressionFoundException("CP2Designation")
                End If
                m_CP2Designation = Value
                DirtyFields("CP2Designation") = "CP2Designation"
                AssignmentParams("@param_CP2Designation") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from ContactPerson2PhoneNo, which has its own column further down, so the two can
    ''' differ.
    ''' </summary>
    Public Property CP2Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP2Phone
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Phone") = True Then
                    Throw New ExpressionFoundException("CP2Phone")
                End If
                m_CP2Phone = Value
                DirtyFields("CP2Phone") = "CP2Phone"
                AssignmentParams("@param_CP2Phone") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second contact's mobile number as text. It is loaded and recorded on its own.
    ''' </summary>
    Public Property CP2MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP2MobileNo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2MobileNo") = True Then
                    Throw New ExpressionFoundException("CP2MobileNo")
                End If
                m_CP2MobileNo = Value
                DirtyFields("CP2MobileNo") = "CP2MobileNo"
                AssignmentParams("@param_CP2MobileNo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CP2Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP2Fax
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Fax") = True Then
                    Throw New ExpressionFoundException("CP2Fax")
                End If
                m_CP2Fax = Value
                DirtyFields("CP2Fax") = "CP2Fax"
                AssignmentParams("@param_CP2Fax") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the CP2 fields. No format check is made, so any text, Nothing included, is accepted.
    ''' </summary>
    Public Property CP2Email() As String
        Get
            If Not IsAffected Then
                Return m_CP2Email
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Email") = True Then
                    Throw New ExpressionFoundException("CP2Email")
                End If
                m_CP2Email = Value
                DirtyFields("CP2Email") = "CP2Email"
                AssignmentParams("@param_CP2Email") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property Placeorder() As Boolean
        Get
            If Not IsAffected Then
                Return m_Placeorder
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Placeorder") = True Then
                    Throw New ExpressionFoundException("Placeorder")
                End If
                m_Placeorder = Value
                DirtyFields("Placeorder") = "Placeorder"
                AssignmentParams("@param_Placeorder") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16, with the range -32768 to 32767.
    ''' </summary>
    Public Property Producttype() As Int16
        Get
            ' Int16, unlike Suppliertype and Accounttype, which are Integer. Code moving a value
            ' between them must narrow it explicitly.
            If Not IsAffected Then
                Return m_Producttype
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Producttype") = True Then
                    Throw New ExpressionFoundException("Producttype")
                End If
                m_Producttype = Value
                DirtyFields("Producttype") = "Producttype"
                AssignmentParams("@param_Producttype") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property is named Type. Reflection in GetProperties finds it as "Type", and that name is
    ''' distinct from the System.Type used for the reflection lookup.
    ''' </summary>
    Public Property Type() As String
        Get
            ' The DirtyFields entry and the parameter are named "Type" and "@param_Type", exactly
            ' like the other fields; this name gets no special handling here.
            If Not IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Type") = True Then
                    Throw New ExpressionFoundException("Type")
                End If
                m_Type = Value
                DirtyFields("Type") = "Type"
                AssignmentParams("@param_Type") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text column, separate from the Int16 Creditdays. Setting one does not derive or change the
    ''' other.
    ''' </summary>
    Public Property Creditterms() As String
        Get
            If Not IsAffected Then
                Return m_Creditterms
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditterms") = True Then
                    Throw New ExpressionFoundException("Creditterms")
                End If
                m_Creditterms = Value
                DirtyFields("Creditterms") = "Creditterms"
                AssignmentParams("@param_Creditterms") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text of any length a String can hold. Nothing here cuts it to a column size before it
    ''' is recorded.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") = True Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property Tinnumber() As String
        Get
            If Not IsAffected Then
                Return m_Tinnumber
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tinnumber") = True Then
                    Throw New ExpressionFoundException("Tinnumber")
                End If
                m_Tinnumber = Value
                DirtyFields("Tinnumber") = "Tinnumber"
                AssignmentParams("@param_Tinnumber") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code loaded through CType. A fractional column rounds half to even, e.g. 1.5 becomes
    ''' 2.
    ''' </summary>
    Public Property Vatdealertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Vatdealertype
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Vatdealertype") = True Then
                    Throw New ExpressionFoundException("Vatdealertype")
                End If
                m_Vatdealertype = Value
                DirtyFields("Vatdealertype") = "Vatdealertype"
                AssignmentParams("@param_Vatdealertype") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, separate from Suppliercode and OldCode. Each of the three code members is loaded and
    ''' recorded on its own.
    ''' </summary>
    Public Property Universalsuppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Universalsuppliercode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Universalsuppliercode") = True Then
                    Throw New ExpressionFoundException("Universalsuppliercode")
                End If
                m_Universalsuppliercode = Value
                DirtyFields("Universalsuppliercode") = "Universalsuppliercode"
                AssignmentParams("@param_Universalsuppliercode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean flag. A text column holding "True" or "False" also loads; other text throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property Reworkpurchaseprice() As Boolean
        Get
            If Not IsAffected Then
                Return m_Reworkpurchaseprice
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Reworkpurchaseprice") = True Then
                    Throw New ExpressionFoundException("Reworkpurchaseprice")
                End If
                m_Reworkpurchaseprice = Value
                DirtyFields("Reworkpurchaseprice") = "Reworkpurchaseprice"
                AssignmentParams("@param_Reworkpurchaseprice") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code with no range check in the setter. It is separate from ReturnAdjustmentMode and
    ''' Purchasereturnpercentage.
    ''' </summary>
    Public Property Purchasereturnmode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasereturnmode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasereturnmode") = True Then
                    Throw New ExpressionFoundException("Purchasereturnmode")
                End If
                m_Purchasereturnmode = Value
                DirtyFields("Purchasereturnmode") = "Purchasereturnmode"
                AssignmentParams("@param_Purchasereturnmode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a whole-number Integer. Fractional percentages are rounded when loaded and cannot be
    ''' set.
    ''' </summary>
    Public Property Purchasereturnpercentage() As Integer
        Get
            ' No upper or lower bound is checked. 150 or -5 are accepted by the setter and
            ' recorded as given.
            If Not IsAffected Then
                Return m_Purchasereturnpercentage
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasereturnpercentage") = True Then
                    Throw New ExpressionFoundException("Purchasereturnpercentage")
                End If
                m_Purchasereturnpercentage = Value
                DirtyFields("Purchasereturnpercentage") = "Purchasereturnpercentage"
                AssignmentParams("@param_Purchasereturnpercentage") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, recorded boxed as a Boolean. A numeric column loads as True for any non-zero value.
    ''' </summary>
    Public Property Calculatetaxforfree() As Boolean
        Get
            If Not IsAffected Then
                Return m_Calculatetaxforfree
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Calculatetaxforfree") = True Then
                    Throw New ExpressionFoundException("Calculatetaxforfree")
                End If
                m_Calculatetaxforfree = Value
                DirtyFields("Calculatetaxforfree") = "Calculatetaxforfree"
                AssignmentParams("@param_Calculatetaxforfree") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. A Decimal column loaded into it keeps only about 15 to 16 significant digits.
    ''' </summary>
    Public Property Suppliertoleranceinpercentage() As Double
        Get
            ' Double with no bound checks. A value such as 2.5 is held exactly, while 0.1 is held
            ' as the nearest Double.
            If Not IsAffected Then
                Return m_Suppliertoleranceinpercentage
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliertoleranceinpercentage") = True Then
                    Throw New ExpressionFoundException("Suppliertoleranceinpercentage")
                End If
                m_Suppliertoleranceinpercentage = Value
                DirtyFields("Suppliertoleranceinpercentage") = "Suppliertoleranceinpercentage"
                AssignmentParams("@param_Suppliertoleranceinpercentage") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code, the fourth of the city-code members. It is loaded and recorded apart from
    ''' Citycode.
    ''' </summary>
    Public Property OrdCitycode() As Integer
        Get
            If Not IsAffected Then
                Return m_OrdCitycode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrdCitycode") = True Then
                    Throw New ExpressionFoundException("OrdCitycode")
                End If
                m_OrdCitycode = Value
                DirtyFields("OrdCitycode") = "OrdCitycode"
                AssignmentParams("@param_OrdCitycode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds DateTime.MinValue until loaded from a non-NULL column or set, and can never hold
    ''' Nothing.
    ''' </summary>
    Public Property Inceptiondate() As DateTime
        Get
            ' Returned by value like every DateTime here. A text column is parsed with the current
            ' culture when loaded.
            If Not IsAffected Then
                Return m_Inceptiondate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Inceptiondate") = True Then
                    Throw New ExpressionFoundException("Inceptiondate")
                End If
                m_Inceptiondate = Value
                DirtyFields("Inceptiondate") = "Inceptiondate"
                AssignmentParams("@param_Inceptiondate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text, stored and recorded as given. Nothing here parses it.
    ''' </summary>
    Public Property Transportationmode() As String
        Get
            If Not IsAffected Then
                Return m_Transportationmode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transportationmode") = True Then
                    Throw New ExpressionFoundException("Transportationmode")
                End If
                m_Transportationmode = Value
                DirtyFields("Transportationmode") = "Transportationmode"
                AssignmentParams("@param_Transportationmode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String although it carries a code. A numeric column is read as its text, e.g. 12
    ''' becomes "12".
    ''' </summary>
    Public Property Suppliercategorycode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercategorycode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercategorycode") = True Then
                    Throw New ExpressionFoundException("Suppliercategorycode")
                End If
                m_Suppliercategorycode = Value
                DirtyFields("Suppliercategorycode") = "Suppliercategorycode"
                AssignmentParams("@param_Suppliercategorycode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, separate from Phone and the contact mobile numbers. Formatting characters set by a
    ''' caller are kept.
    ''' </summary>
    Public Property Mobilenumber() As String
        Get
            If Not IsAffected Then
                Return m_Mobilenumber
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mobilenumber") = True Then
                    Throw New ExpressionFoundException("Mobilenumber")
                End If
                m_Mobilenumber = Value
                DirtyFields("Mobilenumber") = "Mobilenumber"
                AssignmentParams("@param_Mobilenumber") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Double, including 0, NaN and the infinities, and records it as given.
    ''' </summary>
    Public Property StockToSaleRatio() As Double
        Get
            If Not IsAffected Then
                Return m_StockToSaleRatio
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockToSaleRatio") = True Then
                    Throw New ExpressionFoundException("StockToSaleRatio")
                End If
                m_StockToSaleRatio = Value
                DirtyFields("StockToSaleRatio") = "StockToSaleRatio"
                AssignmentParams("@param_StockToSaleRatio") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, while ExpiryDamageRateMode is a Byte and ExpiryDamageLessPercentage a Double. The
    ''' three are independent members.
    ''' </summary>
    Public Property ExpOrDamageSettlement() As String
        Get
            If Not IsAffected Then
                Return m_ExpOrDamageSettlement
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpOrDamageSettlement") = True Then
                    Throw New ExpressionFoundException("ExpOrDamageSettlement")
                End If
                m_ExpOrDamageSettlement = Value
                DirtyFields("ExpOrDamageSettlement") = "ExpOrDamageSettlement"
                AssignmentParams("@param_ExpOrDamageSettlement") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Within this class ModifiedDate changes only through this setter, SetProperties or loading.
    ''' It is not stamped on save here.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            ' Returns whatever was last set or loaded. After a set followed by a reload, this
            ' shows the loaded value while "@param_ModifiedDate" still holds the set one.
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Within this class the user fields change only through their setters, SetProperties or
    ''' loading. Nothing here fills them automatically.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            ' String recorded under "@param_CreatedbyUser". It is stored as given, and any text is
            ' accepted.
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of CreatedbyUser. Setting one does not copy it to the other.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds DateTime.MinValue until loaded from a non-NULL column or set.
    ''' </summary>
    Public Property Importeddate() As DateTime
        Get
            ' Independent of IsImported and FileName. A set here does not change either of them.
            If Not IsAffected Then
                Return m_Importeddate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Importeddate") = True Then
                    Throw New ExpressionFoundException("Importeddate")
                End If
                m_Importeddate = Value
                DirtyFields("Importeddate") = "Importeddate"
                AssignmentParams("@param_Importeddate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, independent of Importeddate and FileName. Setting IsImported to True fills neither
    ''' of them.
    ''' </summary>
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") = True Then
                    Throw New ExpressionFoundException("IsImported")
                End If
                m_IsImported = Value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams("@param_IsImported") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text only. Nothing here opens, checks or resolves the name it holds.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") = True Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = Value
                DirtyFields("FileName") = "FileName"
                AssignmentParams("@param_FileName") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opaque String. Nothing here splits or parses it, and it is recorded as one value.
    ''' </summary>
    Public Property GrnHeaderInfo() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderInfo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderInfo") = True Then
                    Throw New ExpressionFoundException("GrnHeaderInfo")
                End If
                m_GrnHeaderInfo = Value
                DirtyFields("GrnHeaderInfo") = "GrnHeaderInfo"
                AssignmentParams("@param_GrnHeaderInfo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a single String, not a list of numbers. Any layout inside it is left to the code
    ''' that reads it.
    ''' </summary>
    Public Property GrnHeaderColWidth() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderColWidth
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderColWidth") = True Then
                    Throw New ExpressionFoundException("GrnHeaderColWidth")
                End If
                m_GrnHeaderColWidth = Value
                DirtyFields("GrnHeaderColWidth") = "GrnHeaderColWidth"
                AssignmentParams("@param_GrnHeaderColWidth") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single String like GrnHeaderInfo and GrnHeaderColWidth. Each of the three is set and
    ''' recorded apart.
    ''' </summary>
    Public Property GrnHeaderLockedCol() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderLockedCol
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderLockedCol") = True Then
                    Throw New ExpressionFoundException("GrnHeaderLockedCol")
                End If
                m_GrnHeaderLockedCol = Value
                DirtyFields("GrnHeaderLockedCol") = "GrnHeaderLockedCol"
                AssignmentParams("@param_GrnHeaderLockedCol") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A fresh object with a NULL column reads as False, and the property cannot report
    ''' NULL.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            ' Read from the "isActive" column and recorded under "@param_isActive"; property,
            ' column and parameter all share the same lower-case spelling.
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") = True Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code with no range check. It is separate from Purchasereturnmode.
    ''' </summary>
    Public Property ReturnAdjustmentMode() As Integer
        Get
            If Not IsAffected Then
                Return m_ReturnAdjustmentMode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjustmentMode") = True Then
                    Throw New ExpressionFoundException("ReturnAdjustmentMode")
                End If
                m_ReturnAdjustmentMode = Value
                DirtyFields("ReturnAdjustmentMode") = "ReturnAdjustmentMode"
                AssignmentParams("@param_ReturnAdjustmentMode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, separate from ProductDiscountAffectsMargin. The cost and margin flags are set and
    ''' loaded independently.
    ''' </summary>
    Public Property ProdDiscAffectsCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_ProdDiscAffectsCost
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProdDiscAffectsCost") = True Then
                    Throw New ExpressionFoundException("ProdDiscAffectsCost")
                End If
                m_ProdDiscAffectsCost = Value
                DirtyFields("ProdDiscAffectsCost") = "ProdDiscAffectsCost"
                AssignmentParams("@param_ProdDiscAffectsCost") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Differs from OverallDiscountAffectsMargin in its word forms as well as its subject.
    ''' GetProperties needs the exact spelling, so "OverallDiscountAffectsCost" is not found.
    ''' </summary>
    Public Property OverallDiscAffectsCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscAffectsCost
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscAffectsCost") = True Then
                    Throw New ExpressionFoundException("OverallDiscAffectsCost")
                End If
                m_OverallDiscAffectsCost = Value
                DirtyFields("OverallDiscAffectsCost") = "OverallDiscAffectsCost"
                AssignmentParams("@param_OverallDiscAffectsCost") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, so only True or False can be held, whatever choice the name suggests.
    ''' </summary>
    Public Property MarginBasedOn() As Boolean
        Get
            If Not IsAffected Then
                Return m_MarginBasedOn
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginBasedOn") = True Then
                    Throw New ExpressionFoundException("MarginBasedOn")
                End If
                m_MarginBasedOn = Value
                DirtyFields("MarginBasedOn") = "MarginBasedOn"
                AssignmentParams("@param_MarginBasedOn") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, separate from FreeAffectMargin and Calculatetaxforfree. Each flag has its own
    ''' column.
    ''' </summary>
    Public Property FreeAffectCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeAffectCost
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeAffectCost") = True Then
                    Throw New ExpressionFoundException("FreeAffectCost")
                End If
                m_FreeAffectCost = Value
                DirtyFields("FreeAffectCost") = "FreeAffectCost"
                AssignmentParams("@param_FreeAffectCost") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255 only, so negative values cannot be assigned, and loading a stored value
    ''' outside that range throws.
    ''' </summary>
    Public Property ExpiryDamageRateMode() As Byte
        Get
            ' Assigning from an Integer such as 300 fails at the conversion, before this setter
            ' runs.
            If Not IsAffected Then
                Return m_ExpiryDamageRateMode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageRateMode") = True Then
                    Throw New ExpressionFoundException("ExpiryDamageRateMode")
                End If
                m_ExpiryDamageRateMode = Value
                DirtyFields("ExpiryDamageRateMode") = "ExpiryDamageRateMode"
                AssignmentParams("@param_ExpiryDamageRateMode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, with the same digit limit on load as the other Double fields.
    ''' </summary>
    Public Property ExpiryDamageLessPercentage() As Double
        Get
            ' Double with no bound check. 0, negative values and values above 100 are all stored.
            If Not IsAffected Then
                Return m_ExpiryDamageLessPercentage
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageLessPercentage") = True Then
                    Throw New ExpressionFoundException("ExpiryDamageLessPercentage")
                End If
                m_ExpiryDamageLessPercentage = Value
                DirtyFields("ExpiryDamageLessPercentage") = "ExpiryDamageLessPercentage"
                AssignmentParams("@param_ExpiryDamageLessPercentage") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") = True Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte, with the range 0 to 255.
    ''' </summary>
    Public Property PurchaseLocation() As Byte
        Get
            ' Loaded from a numeric column through CType, so a fractional stored value rounds half
            ' to even before the range check, e.g. 2.5 becomes 2.
            If Not IsAffected Then
                Return m_PurchaseLocation
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseLocation") = True Then
                    Throw New ExpressionFoundException("PurchaseLocation")
                End If
                m_PurchaseLocation = Value
                DirtyFields("PurchaseLocation") = "PurchaseLocation"
                AssignmentParams("@param_PurchaseLocation") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text stored and recorded as given. Nothing here checks it against known formats.
    ''' </summary>
    Public Property PrintFormat() As String
        Get
            If Not IsAffected Then
                Return m_PrintFormat
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintFormat") = True Then
                    Throw New ExpressionFoundException("PrintFormat")
                End If
                m_PrintFormat = Value
                DirtyFields("PrintFormat") = "PrintFormat"
                AssignmentParams("@param_PrintFormat") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer, while SupplierOrderRatio is a String. The two are stored and recorded apart.
    ''' </summary>
    Public Property SupplierOrderLevel() As Integer
        Get
            If Not IsAffected Then
                Return m_SupplierOrderLevel
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierOrderLevel") = True Then
                    Throw New ExpressionFoundException("SupplierOrderLevel")
                End If
                m_SupplierOrderLevel = Value
                DirtyFields("SupplierOrderLevel") = "SupplierOrderLevel"
                AssignmentParams("@param_SupplierOrderLevel") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as text rather than a number, so whatever form it takes is stored unparsed.
    ''' </summary>
    Public Property SupplierOrderRatio() As String
        Get
            If Not IsAffected Then
                Return m_SupplierOrderRatio
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierOrderRatio") = True Then
                    Throw New ExpressionFoundException("SupplierOrderRatio")
                End If
                m_SupplierOrderRatio = Value
                DirtyFields("SupplierOrderRatio") = "SupplierOrderRatio"
                AssignmentParams("@param_SupplierOrderRatio") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, separate from FreeAffectCost. Setting one leaves the other as it was.
    ''' </summary>
    Public Property FreeAffectMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeAffectMargin
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeAffectMargin") = True Then
                    Throw New ExpressionFoundException("FreeAffectMargin")
                End If
                m_FreeAffectMargin = Value
                DirtyFields("FreeAffectMargin") = "FreeAffectMargin"
                AssignmentParams("@param_FreeAffectMargin") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, separate from Dlnumber. Its DirtyFields key and parameter keep the upper-case N.
    ''' </summary>
    Public Property DlNumber1() As String
        Get
            If Not IsAffected Then
                Return m_DlNumber1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DlNumber1") = True Then
                    Throw New ExpressionFoundException("DlNumber1")
                End If
                m_DlNumber1 = Value
                DirtyFields("DlNumber1") = "DlNumber1"
                AssignmentParams("@param_DlNumber1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here links this to LastIssueNo. Setting one leaves the other untouched.
    ''' </summary>
    Public Property IssueSeriesName() As String
        Get
            If Not IsAffected Then
                Return m_IssueSeriesName
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssueSeriesName") = True Then
                    Throw New ExpressionFoundException("IssueSeriesName")
                End If
                m_IssueSeriesName = Value
                DirtyFields("IssueSeriesName") = "IssueSeriesName"
                AssignmentParams("@param_IssueSeriesName") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer. The range is -2147483648 to 2147483647, and the setter records the value as given
    ''' with no check.
    ''' </summary>
    Public Property LastIssueNo() As Integer
        Get
            ' Setting this does not increment anything. The value is whatever the caller or the
            ' last load supplied.
            If Not IsAffected Then
                Return m_LastIssueNo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastIssueNo") = True Then
                    Throw New ExpressionFoundException("LastIssueNo")
                End If
                m_LastIssueNo = Value
                DirtyFields("LastIssueNo") = "LastIssueNo"
                AssignmentParams("@param_LastIssueNo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. Loading from a Decimal column can drop digits beyond about 15 to 16 significant
    ''' ones.
    ''' </summary>
    Public Property MrpToleranceAmt() As Double
        Get
            ' Double with no sign or bound check. It is recorded under "@param_MrpToleranceAmt".
            If Not IsAffected Then
                Return m_MrpToleranceAmt
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MrpToleranceAmt") = True Then
                    Throw New ExpressionFoundException("MrpToleranceAmt")
                End If
                m_MrpToleranceAmt = Value
                DirtyFields("MrpToleranceAmt") = "MrpToleranceAmt"
                AssignmentParams("@param_MrpToleranceAmt") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, held apart from MrpToleranceAmt. The two are loaded and sent independently.
    ''' </summary>
    Public Property MrpNegativeToleranceAmt() As Double
        Get
            ' The setter does not force a sign. A positive value is stored and recorded as given.
            If Not IsAffected Then
                Return m_MrpNegativeToleranceAmt
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MrpNegativeToleranceAmt") = True Then
                    Throw New ExpressionFoundException("MrpNegativeToleranceAmt")
                End If
                m_MrpNegativeToleranceAmt = Value
                DirtyFields("MrpNegativeToleranceAmt") = "MrpNegativeToleranceAmt"
                AssignmentParams("@param_MrpNegativeToleranceAmt") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer, like the other numeric codes. Loading rounds a fractional column half to even.
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            ' Integer with no check in the setter. Reassigning it is recorded like any other
            ' field.
            If Not IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") = True Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                m_MasterId = Value
                DirtyFields("MasterId") = "MasterId"
                AssignmentParams("@param_MasterId") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. GetProperties needs the exact name "PurchasePriceInclExiseDuty", letter for letter.
    ''' </summary>
    Public Property PurchasePriceInclExiseDuty() As Boolean
        Get
            If Not IsAffected Then
                Return m_PurchasePriceInclExiseDuty
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePriceInclExiseDuty") = True Then
                    Throw New ExpressionFoundException("PurchasePriceInclExiseDuty")
                End If
                m_PurchasePriceInclExiseDuty = Value
                DirtyFields("PurchasePriceInclExiseDuty") = "PurchasePriceInclExiseDuty"
                AssignmentParams("@param_PurchasePriceInclExiseDuty") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, separate from OverallDiscAffectsCost. The two names use different word forms, and
    ''' each must be spelled exactly.
    ''' </summary>
    Public Property OverallDiscountAffectsMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscountAffectsMargin
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscountAffectsMargin") = True Then
                    Throw New ExpressionFoundException("OverallDiscountAffectsMargin")
                End If
                m_OverallDiscountAffectsMargin = Value
                DirtyFields("OverallDiscountAffectsMargin") = "OverallDiscountAffectsMargin"
                AssignmentParams("@param_OverallDiscountAffectsMargin") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property CSTAffectCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_CSTAffectCost
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTAffectCost") = True Then
                    Throw New ExpressionFoundException("CSTAffectCost")
                End If
                m_CSTAffectCost = Value
                DirtyFields("CSTAffectCost") = "CSTAffectCost"
                AssignmentParams("@param_CSTAffectCost") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean that sits beside CSTAffectCost. Nothing here keeps the two in step.
    ''' </summary>
    Public Property CSTAffectMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_CSTAffectMargin
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTAffectMargin") = True Then
                    Throw New ExpressionFoundException("CSTAffectMargin")
                End If
                m_CSTAffectMargin = Value
                DirtyFields("CSTAffectMargin") = "CSTAffectMargin"
                AssignmentParams("@param_CSTAffectMargin") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte, with the range 0 to 255.
    ''' </summary>
    Public Property CSTComputation() As Byte
        Get
            ' Byte code. Assigning from an Integer outside 0 to 255 fails at the conversion,
            ' before this setter runs.
            If Not IsAffected Then
                Return m_CSTComputation
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTComputation") = True Then
                    Throw New ExpressionFoundException("CSTComputation")
                End If
                m_CSTComputation = Value
                DirtyFields("CSTComputation") = "CSTComputation"
                AssignmentParams("@param_CSTComputation") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses a longer name form than ProdDiscAffectsCost. Callers of GetProperties and SetProperties
    ''' must match each name exactly.
    ''' </summary>
    Public Property ProductDiscountAffectsMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_ProductDiscountAffectsMargin
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAffectsMargin") = True Then
                    Throw New ExpressionFoundException("ProductDiscountAffectsMargin")
                End If
                m_ProductDiscountAffectsMargin = Value
                DirtyFields("ProductDiscountAffectsMargin") = "ProductDiscountAffectsMargin"
                AssignmentParams("@param_ProductDiscountAffectsMargin") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CP1Phone. Setting one does not copy to the other.
    ''' </summary>
    Public Property ContactPerson1PhoneNo() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson1PhoneNo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson1PhoneNo") = True Then
                    Throw New ExpressionFoundException("ContactPerson1PhoneNo")
                End If
                m_ContactPerson1PhoneNo = Value
                DirtyFields("ContactPerson1PhoneNo") = "ContactPerson1PhoneNo"
                AssignmentParams("@param_ContactPerson1PhoneNo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property ContactPerson2PhoneNo() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson2PhoneNo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson2PhoneNo") = True Then
                    Throw New ExpressionFoundException("ContactPerson2PhoneNo")
                End If
                m_ContactPerson2PhoneNo = Value
                DirtyFields("ContactPerson2PhoneNo") = "ContactPerson2PhoneNo"
                AssignmentParams("@param_ContactPerson2PhoneNo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer despite the name. It carries no date type.
    ''' </summary>
    Public Property SupplierReturnRemainderFromDate() As Integer
        Get
            ' A From value larger than the To value is accepted. Nothing here compares the two.
            If Not IsAffected Then
                Return m_SupplierReturnRemainderFromDate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierReturnRemainderFromDate") = True Then
                    Throw New ExpressionFoundException("SupplierReturnRemainderFromDate")
                End If
                m_SupplierReturnRemainderFromDate = Value
                DirtyFields("SupplierReturnRemainderFromDate") = "SupplierReturnRemainderFromDate"
                AssignmentParams("@param_SupplierReturnRemainderFromDate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, like SupplierReturnRemainderFromDate.
    ''' </summary>
    Public Property SupplierReturnRemainderToDate() As Integer
        Get
            ' Set, loaded and recorded independently of SupplierReturnRemainderFromDate.
            If Not IsAffected Then
                Return m_SupplierReturnRemainderToDate
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierReturnRemainderToDate") = True Then
                    Throw New ExpressionFoundException("SupplierReturnRemainderToDate")
                End If
                m_SupplierReturnRemainderToDate = Value
                DirtyFields("SupplierReturnRemainderToDate") = "SupplierReturnRemainderToDate"
                AssignmentParams("@param_SupplierReturnRemainderToDate") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer, distinct from the String Paymentmode. A fractional column rounds half to even on
    ''' load.
    ''' </summary>
    Public Property AccountsPaymentMode() As Integer
        Get
            If Not IsAffected Then
                Return m_AccountsPaymentMode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AccountsPaymentMode") = True Then
                    Throw New ExpressionFoundException("AccountsPaymentMode")
                End If
                m_AccountsPaymentMode = Value
                DirtyFields("AccountsPaymentMode") = "AccountsPaymentMode"
                AssignmentParams("@param_AccountsPaymentMode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    Public Property POLoadingOrder() As Integer
        Get
            If Not IsAffected Then
                Return m_POLoadingOrder
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POLoadingOrder") = True Then
                    Throw New ExpressionFoundException("POLoadingOrder")
                End If
                m_POLoadingOrder = Value
                DirtyFields("POLoadingOrder") = "POLoadingOrder"
                AssignmentParams("@param_POLoadingOrder") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code, loaded and recorded on its own. It is not tied to any city-code member.
    ''' </summary>
    Public Property Areacode() As Integer
        Get
            If Not IsAffected Then
                Return m_Areacode
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Areacode") = True Then
                    Throw New ExpressionFoundException("Areacode")
                End If
                m_Areacode = Value
                DirtyFields("Areacode") = "Areacode"
                AssignmentParams("@param_Areacode") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A text column holding "True" or "False" also loads.
    ''' </summary>
    Public Property AutoMatch() As Boolean
        Get
            If Not IsAffected Then
                Return m_AutoMatch
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoMatch") = True Then
                    Throw New ExpressionFoundException("AutoMatch")
                End If
                m_AutoMatch = Value
                DirtyFields("AutoMatch") = "AutoMatch"
                AssignmentParams("@param_AutoMatch") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. The markup and markdown fields are each set, tracked and loaded independently of one
    ''' another.
    ''' </summary>
    Public Property MarkUp() As Double
        Get
            ' Double with no bound check. Negative values and 0 are stored as given.
            If Not IsAffected Then
                Return m_MarkUp
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkUp") = True Then
                    Throw New ExpressionFoundException("MarkUp")
                End If
                m_MarkUp = Value
                DirtyFields("MarkUp") = "MarkUp"
                AssignmentParams("@param_MarkUp") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of MarkUp. Setting one does not adjust the other.
    ''' </summary>
    Public Property MarkDown() As Double
        Get
            If Not IsAffected Then
                Return m_MarkDown
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkDown") = True Then
                    Throw New ExpressionFoundException("MarkDown")
                End If
                m_MarkDown = Value
                DirtyFields("MarkDown") = "MarkDown"
                AssignmentParams("@param_MarkDown") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' First markup rate, independent of MarkUp and MarkUpRate2.
    ''' </summary>
    Public Property MarkUpRate1() As Double
        Get
            If Not IsAffected Then
                Return m_MarkUpRate1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkUpRate1") = True Then
                    Throw New ExpressionFoundException("MarkUpRate1")
                End If
                m_MarkUpRate1 = Value
                DirtyFields("MarkUpRate1") = "MarkUpRate1"
                AssignmentParams("@param_MarkUpRate1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' First markdown rate, independent of MarkDown and MarkDownRate2.
    ''' </summary>
    Public Property MarkDownRate1() As Double
        Get
            If Not IsAffected Then
                Return m_MarkDownRate1
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkDownRate1") = True Then
                    Throw New ExpressionFoundException("MarkDownRate1")
                End If
                m_MarkDownRate1 = Value
                DirtyFields("MarkDownRate1") = "MarkDownRate1"
                AssignmentParams("@param_MarkDownRate1") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second markup rate. Nothing here derives it from MarkUpRate1.
    ''' </summary>
    Public Property MarkUpRate2() As Double
        Get
            If Not IsAffected Then
                Return m_MarkUpRate2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkUpRate2") = True Then
                    Throw New ExpressionFoundException("MarkUpRate2")
                End If
                m_MarkUpRate2 = Value
                DirtyFields("MarkUpRate2") = "MarkUpRate2"
                AssignmentParams("@param_MarkUpRate2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second markdown rate. Nothing here derives it from MarkDownRate1.
    ''' </summary>
    Public Property MarkDownRate2() As Double
        Get
            If Not IsAffected Then
                Return m_MarkDownRate2
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkDownRate2") = True Then
                    Throw New ExpressionFoundException("MarkDownRate2")
                End If
                m_MarkDownRate2 = Value
                DirtyFields("MarkDownRate2") = "MarkDownRate2"
                AssignmentParams("@param_MarkDownRate2") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte, with the range 0 to 255, even though the name reads like a flag.
    ''' </summary>
    Public Property AdditionalCostAffectItemCost() As Byte
        Get
            ' A numeric column loads through CType, so a value such as 1.5 rounds half to even to
            ' 2 before the Byte range check.
            If Not IsAffected Then
                Return m_AdditionalCostAffectItemCost
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdditionalCostAffectItemCost") = True Then
                    Throw New ExpressionFoundException("AdditionalCostAffectItemCost")
                End If
                m_AdditionalCostAffectItemCost = Value
                DirtyFields("AdditionalCostAffectItemCost") = "AdditionalCostAffectItemCost"
                AssignmentParams("@param_AdditionalCostAffectItemCost") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer. The name starts lower-case, and GetProperties matches names case-sensitively, so
    ''' the key must be "printDo".
    ''' </summary>
    Public Property printDo() As Integer
        Get
            ' Its parameter name is "@param_printDo", keeping the lower-case start of the property
            ' name.
            If Not IsAffected Then
                Return m_printDo
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_printDo") = True Then
                    Throw New ExpressionFoundException("printDo")
                End If
                m_printDo = Value
                DirtyFields("printDo") = "printDo"
                AssignmentParams("@param_printDo") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as one String. If several addresses are kept in it, nothing here splits or checks them.
    ''' </summary>
    Public Property CCMailId() As String
        Get
            If Not IsAffected Then
                Return m_CCMailId
            Else
                Throw New NoCurrentSupplierException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CCMailId") = True Then
                    Throw New ExpressionFoundException("CCMailId")
                End If
                m_CCMailId = Value
                DirtyFields("CCMailId") = "CCMailId"
                AssignmentParams("@param_CCMailId") = Value
            Else : Throw New NoCurrentSupplierException()
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Transaction is Nothing unless the caller passes one; the connection and transaction go to
    ''' the base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' VB accepts a MyBase.New call only as the first statement of a constructor, so within
        ' this class the base always runs before Table is set.
        MyBase.new(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so it holds "Suppliers"
        ' from that point on for every derived instance.
        MyBase.Table = "Suppliers"
    End Sub

    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired go to the base unchanged.
    ''' IsLockRequired is False unless the caller asks for it, and Transaction is Nothing unless one
    ''' is passed.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The Condition string is forwarded untouched. Nothing in this class builds or checks it,
        ' so whatever text the caller gives is what the base receives.
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        ' Same as the other constructor: Table is set after MyBase.new returns, so the base
        ' constructor runs before "Suppliers" is assigned.
        MyBase.Table = "Suppliers"
    End Sub

    ''' <summary>
    ''' Reads the reader's current row into the m_ members only. DirtyFields and AssignmentParams
    ''' are left alone, so loading itself never adds pending changes. The sub is Overridable so a
    ''' derived class can read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        '----------------------------------------------------------------------------
        ' This sub sets the field variables to values from a datareader
        '----------------------------------------------------------------------------

        Try
            ' GetOrdinal throws IndexOutOfRangeException when the result set has no column of that
            ' name. The query feeding this sub must return every column read below, even ones the
            ' caller never uses.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' CType to String also accepts a non-string column and stores its text form.
                m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            End If

            ' A NULL column leaves the member as it was instead of resetting it. If one object is
            ' loaded from a second row, it keeps the first row's value wherever the second row is
            ' NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliername")) Then
                ' Each column is looked up by name twice, once for IsDBNull and once for GetValue,
                ' so every non-NULL column costs two GetOrdinal calls.
                m_Suppliername = CType(Reader.GetValue(Reader.GetOrdinal("Suppliername")), String)
            End If

            ' Every read goes through GetOrdinal by name, so the order of columns in the result
            ' set does not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If

            ' A text Creationdate column is parsed by CType with the current culture. Text that is
            ' not a date throws InvalidCastException and stops the load here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
                ' On a fresh object a NULL Creationdate leaves m_Creationdate at
                ' DateTime.MinValue, not Nothing.
                m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), DateTime)
            End If

            ' The three address columns are each checked for NULL separately. A row with Address2
            ' NULL but Address3 set loads Address3 and keeps the old Address2.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            End If

            ' A Boolean column here would load as -1 for True and 0 for False, because CType of
            ' True to Integer gives -1.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                ' If the column holds a fractional number, CType to Integer rounds half to even:
                ' 2.5 becomes 2 and 3.5 becomes 4.
                m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
            End If

            ' CType to String returns the value itself when the column already holds text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
            End If

            ' A numeric column arrives as its digits, e.g. 600001 becomes "600001".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstnumber")) Then
                m_Tngstnumber = CType(Reader.GetValue(Reader.GetOrdinal("Tngstnumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then
                m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
            End If

            ' A text column such as "5.5" is parsed with the current culture's decimal separator.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tradediscount")) Then
                ' Narrowing to Single keeps about seven significant digits, so a stored 12.3456789
                ' reads back as about 12.34568.
                m_Tradediscount = CType(Reader.GetValue(Reader.GetOrdinal("Tradediscount")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditdays")) Then
                ' CType to Int16 throws OverflowException for a stored value outside -32768 to
                ' 32767, e.g. 40000. The same limit applies to Paymentofweek, Leadtime and
                ' Producttype below.
                m_Creditdays = CType(Reader.GetValue(Reader.GetOrdinal("Creditdays")), Int16)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentofweek")) Then
                ' Int16 conversion, which throws OverflowException outside -32768 to 32767.
                m_Paymentofweek = CType(Reader.GetValue(Reader.GetOrdinal("Paymentofweek")), Int16)
            End If

            ' CType to Integer throws OverflowException for a stored value beyond 2147483647; this
            ' holds for every Integer column here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliertype")) Then
                m_Suppliertype = CType(Reader.GetValue(Reader.GetOrdinal("Suppliertype")), Integer)
            End If

            ' A text column holding "True" or "False" also converts. Other non-numeric text throws
            ' InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountoption")) Then
                ' A numeric column converts to True for any non-zero value and to False for 0.
                m_Discountoption = CType(Reader.GetValue(Reader.GetOrdinal("Discountoption")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscountOption")) Then
                ' Read like Discountoption: any non-zero numeric value becomes True.
                m_OverallDiscountOption = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscountOption")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentmode")) Then
                m_Paymentmode = CType(Reader.GetValue(Reader.GetOrdinal("Paymentmode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productdiscount")) Then
                ' Productdiscount is narrowed to Single in the same way as Tradediscount, with the
                ' same loss of digits past about seven.
                m_Productdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Productdiscount")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Accounttype")) Then
                m_Accounttype = CType(Reader.GetValue(Reader.GetOrdinal("Accounttype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Leadtime")) Then
                ' Int16 conversion, which throws OverflowException outside -32768 to 32767.
                m_Leadtime = CType(Reader.GetValue(Reader.GetOrdinal("Leadtime")), Int16)
            End If

            ' No length check is made here, so the full text of the column lands in the member.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orderschedule")) Then
                m_Orderschedule = CType(Reader.GetValue(Reader.GetOrdinal("Orderschedule")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliveryschedule")) Then
                m_Deliveryschedule = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryschedule")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstnumber")) Then
                m_Cstnumber = CType(Reader.GetValue(Reader.GetOrdinal("Cstnumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Dlnumber")) Then
                m_Dlnumber = CType(Reader.GetValue(Reader.GetOrdinal("Dlnumber")), String)
            End If

            ' The first contact's twelve columns follow, read in the same order as their members
            ' are declared.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1")) Then
                m_Contactperson1 = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address1")) Then
                m_CP1Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address2")) Then
                m_CP1Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address3")) Then
                m_CP1Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address3")), String)
            End If

            ' Rounds half to even if the column is fractional, like Citycode.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Citycode")) Then
                m_CP1Citycode = CType(Reader.GetValue(Reader.GetOrdinal("CP1Citycode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1State")) Then
                m_CP1State = CType(Reader.GetValue(Reader.GetOrdinal("CP1State")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Pincode")) Then
                m_CP1Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CP1Pincode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Designation")) Then
                m_CP1Designation = CType(Reader.GetValue(Reader.GetOrdinal("CP1Designation")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Phone")) Then
                m_CP1Phone = CType(Reader.GetValue(Reader.GetOrdinal("CP1Phone")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1MobileNo")) Then
                m_CP1MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CP1MobileNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Fax")) Then
                m_CP1Fax = CType(Reader.GetValue(Reader.GetOrdinal("CP1Fax")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Email")) Then
                m_CP1Email = CType(Reader.GetValue(Reader.GetOrdinal("CP1Email")), String)
            End If

            ' The second contact's twelve columns follow, mirroring the CP1 block.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then
                m_Contactperson2 = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address1")) Then
                m_CP2Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address2")) Then
                m_CP2Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address3")) Then
                m_CP2Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address3")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Citycode")) Then
                m_CP2Citycode = CType(Reader.GetValue(Reader.GetOrdinal("CP2Citycode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2State")) Then
                m_CP2State = CType(Reader.GetValue(Reader.GetOrdinal("CP2State")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Pincode")) Then
                m_CP2Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CP2Pincode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Designation")) Then
                m_CP2Designation = CType(Reader.GetValue(Reader.GetOrdinal("CP2Designation")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Phone")) Then
                m_CP2Phone = CType(Reader.GetValue(Reader.GetOrdinal("CP2Phone")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2MobileNo")) Then
                m_CP2MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CP2MobileNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Fax")) Then
                m_CP2Fax = CType(Reader.GetValue(Reader.GetOrdinal("CP2Fax")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Email")) Then
                m_CP2Email = CType(Reader.GetValue(Reader.GetOrdinal("CP2Email")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Placeorder")) Then
                ' Placeorder is converted like the other Boolean columns: non-zero becomes True.
                m_Placeorder = CType(Reader.GetValue(Reader.GetOrdinal("Placeorder")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
                ' Int16 conversion, with the range -32768 to 32767. A larger stored value throws
                ' OverflowException and stops the load here.
                m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Int16)
            End If

            ' The column is named Type, and GetOrdinal matches it like any other name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then
                m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditterms")) Then
                m_Creditterms = CType(Reader.GetValue(Reader.GetOrdinal("Creditterms")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tinnumber")) Then
                m_Tinnumber = CType(Reader.GetValue(Reader.GetOrdinal("Tinnumber")), String)
            End If

            ' An Integer code column, converted and range-limited like Suppliertype.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Vatdealertype")) Then
                m_Vatdealertype = CType(Reader.GetValue(Reader.GetOrdinal("Vatdealertype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Universalsuppliercode")) Then
                m_Universalsuppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Universalsuppliercode")), String)
            End If

            ' Boolean columns from here on convert the same way: non-zero numbers become True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reworkpurchaseprice")) Then
                m_Reworkpurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Reworkpurchaseprice")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasereturnmode")) Then
                m_Purchasereturnmode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasereturnmode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasereturnpercentage")) Then
                ' A fractional percentage in this column is rounded half to even to an Integer, so
                ' 12.5 reads as 12 and 13.5 as 14.
                m_Purchasereturnpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Purchasereturnpercentage")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Calculatetaxforfree")) Then
                m_Calculatetaxforfree = CType(Reader.GetValue(Reader.GetOrdinal("Calculatetaxforfree")), Boolean)
            End If

            ' A text column is parsed with the current culture, so "2,5" and "2.5" can load
            ' differently on machines with different settings.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliertoleranceinpercentage")) Then
                ' A Decimal column converted to Double keeps only about 15 to 16 significant
                ' digits.
                m_Suppliertoleranceinpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Suppliertoleranceinpercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrdCitycode")) Then
                m_OrdCitycode = CType(Reader.GetValue(Reader.GetOrdinal("OrdCitycode")), Integer)
            End If

            ' Inceptiondate and Creationdate are read separately, so a NULL in one does not affect
            ' the other.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Inceptiondate")) Then
                ' On a fresh object a NULL Inceptiondate leaves DateTime.MinValue.
                m_Inceptiondate = CType(Reader.GetValue(Reader.GetOrdinal("Inceptiondate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transportationmode")) Then
                m_Transportationmode = CType(Reader.GetValue(Reader.GetOrdinal("Transportationmode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercategorycode")) Then
                m_Suppliercategorycode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercategorycode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mobilenumber")) Then
                m_Mobilenumber = CType(Reader.GetValue(Reader.GetOrdinal("Mobilenumber")), String)
            End If

            ' Converted to Double, so a Decimal column keeps only about 15 to 16 significant
            ' digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockToSaleRatio")) Then
                m_StockToSaleRatio = CType(Reader.GetValue(Reader.GetOrdinal("StockToSaleRatio")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpOrDamageSettlement")) Then
                m_ExpOrDamageSettlement = CType(Reader.GetValue(Reader.GetOrdinal("ExpOrDamageSettlement")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                ' On a fresh object a NULL ModifiedDate leaves DateTime.MinValue.
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then
                ' On a fresh object a NULL Importeddate leaves DateTime.MinValue.
                m_Importeddate = CType(Reader.GetValue(Reader.GetOrdinal("Importeddate")), DateTime)
            End If

            ' A numeric IsImported column loads as True for any non-zero value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            End If

            ' The three GRN header columns are copied as text, with no parsing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnHeaderInfo")) Then
                m_GrnHeaderInfo = CType(Reader.GetValue(Reader.GetOrdinal("GrnHeaderInfo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnHeaderColWidth")) Then
                m_GrnHeaderColWidth = CType(Reader.GetValue(Reader.GetOrdinal("GrnHeaderColWidth")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnHeaderLockedCol")) Then
                m_GrnHeaderLockedCol = CType(Reader.GetValue(Reader.GetOrdinal("GrnHeaderLockedCol")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' isActive also starts lower-case, so SetProperties and GetProperties callers must
                ' use exactly "isActive".
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjustmentMode")) Then
                m_ReturnAdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjustmentMode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDiscAffectsCost")) Then
                m_ProdDiscAffectsCost = CType(Reader.GetValue(Reader.GetOrdinal("ProdDiscAffectsCost")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscAffectsCost")) Then
                m_OverallDiscAffectsCost = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscAffectsCost")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginBasedOn")) Then
                m_MarginBasedOn = CType(Reader.GetValue(Reader.GetOrdinal("MarginBasedOn")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeAffectCost")) Then
                m_FreeAffectCost = CType(Reader.GetValue(Reader.GetOrdinal("FreeAffectCost")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageRateMode")) Then
                ' CType to Byte throws OverflowException outside 0 to 255, e.g. for 256 or -1. The
                ' same applies to PurchaseLocation, CSTComputation and
                ' AdditionalCostAffectItemCost.
                m_ExpiryDamageRateMode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageRateMode")), Byte)
            End If

            ' Converted to Double like the other fractional columns, with the same digit limit.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageLessPercentage")) Then
                m_ExpiryDamageLessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageLessPercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseLocation")) Then
                ' Byte conversion, which throws OverflowException outside 0 to 255.
                m_PurchaseLocation = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseLocation")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then
                m_PrintFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintFormat")), String)
            End If

            ' Integer column. A Boolean column here would load as -1 for True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierOrderLevel")) Then
                m_SupplierOrderLevel = CType(Reader.GetValue(Reader.GetOrdinal("SupplierOrderLevel")), Integer)
            End If

            ' The ratio column is copied as text with no parsing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierOrderRatio")) Then
                m_SupplierOrderRatio = CType(Reader.GetValue(Reader.GetOrdinal("SupplierOrderRatio")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeAffectMargin")) Then
                m_FreeAffectMargin = CType(Reader.GetValue(Reader.GetOrdinal("FreeAffectMargin")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DlNumber1")) Then
                m_DlNumber1 = CType(Reader.GetValue(Reader.GetOrdinal("DlNumber1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IssueSeriesName")) Then
                m_IssueSeriesName = CType(Reader.GetValue(Reader.GetOrdinal("IssueSeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNo")) Then
                ' LastIssueNo rounds half to even if the column is fractional, e.g. 4.5 becomes 4.
                m_LastIssueNo = CType(Reader.GetValue(Reader.GetOrdinal("LastIssueNo")), Integer)
            End If

            ' The two MRP tolerance columns are converted in turn; a failure on the first leaves
            ' the second unread.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MrpToleranceAmt")) Then
                m_MrpToleranceAmt = CType(Reader.GetValue(Reader.GetOrdinal("MrpToleranceAmt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MrpNegativeToleranceAmt")) Then
                m_MrpNegativeToleranceAmt = CType(Reader.GetValue(Reader.GetOrdinal("MrpNegativeToleranceAmt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                ' MasterId rounds half to even if the column is fractional, e.g. 7.5 becomes 8.
                m_MasterId = CType(Reader.GetValue(Reader.GetOrdinal("MasterId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePriceInclExiseDuty")) Then
                m_PurchasePriceInclExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePriceInclExiseDuty")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscountAffectsMargin")) Then
                m_OverallDiscountAffectsMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscountAffectsMargin")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAffectCost")) Then
                m_CSTAffectCost = CType(Reader.GetValue(Reader.GetOrdinal("CSTAffectCost")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAffectMargin")) Then
                m_CSTAffectMargin = CType(Reader.GetValue(Reader.GetOrdinal("CSTAffectMargin")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTComputation")) Then
                ' Byte conversion, which throws OverflowException outside 0 to 255.
                m_CSTComputation = CType(Reader.GetValue(Reader.GetOrdinal("CSTComputation")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAffectsMargin")) Then
                m_ProductDiscountAffectsMargin = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAffectsMargin")), Boolean)
            End If

            ' Copied as text, separate from the CP1Phone column read earlier.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson1PhoneNo")) Then
                m_ContactPerson1PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson1PhoneNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson2PhoneNo")) Then
                m_ContactPerson2PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson2PhoneNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierReturnRemainderFromDate")) Then
                ' SupplierReturnRemainderFromDate is read as an Integer, so the column must hold a
                ' number, not a date. A date value fails the conversion.
                m_SupplierReturnRemainderFromDate = CType(Reader.GetValue(Reader.GetOrdinal("SupplierReturnRemainderFromDate")), Integer)
            End If

            ' Read the same way as the From column, so a date-typed column throws
            ' InvalidCastException here too.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierReturnRemainderToDate")) Then
                m_SupplierReturnRemainderToDate = CType(Reader.GetValue(Reader.GetOrdinal("SupplierReturnRemainderToDate")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountsPaymentMode")) Then
                m_AccountsPaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("AccountsPaymentMode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POLoadingOrder")) Then
                m_POLoadingOrder = CType(Reader.GetValue(Reader.GetOrdinal("POLoadingOrder")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Areacode")) Then
                m_Areacode = CType(Reader.GetValue(Reader.GetOrdinal("Areacode")), Integer)
            End If

            ' Last Boolean column before the six Double markup columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoMatch")) Then
                m_AutoMatch = CType(Reader.GetValue(Reader.GetOrdinal("AutoMatch")), Boolean)
            End If

            ' The six markup and markdown columns follow, each converted to Double on its own.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUp")) Then
                m_MarkUp = CType(Reader.GetValue(Reader.GetOrdinal("MarkUp")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDown")) Then
                m_MarkDown = CType(Reader.GetValue(Reader.GetOrdinal("MarkDown")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate1")) Then
                m_MarkUpRate1 = CType(Reader.GetValue(Reader.GetOrdinal("MarkUpRate1")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate1")) Then
                m_MarkDownRate1 = CType(Reader.GetValue(Reader.GetOrdinal("MarkDownRate1")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate2")) Then
                m_MarkUpRate2 = CType(Reader.GetValue(Reader.GetOrdinal("MarkUpRate2")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate2")) Then
                m_MarkDownRate2 = CType(Reader.GetValue(Reader.GetOrdinal("MarkDownRate2")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCostAffectItemCost")) Then
                ' Byte conversion, which throws OverflowException outside 0 to 255.
                m_AdditionalCostAffectItemCost = CType(Reader.GetValue(Reader.GetOrdinal("AdditionalCostAffectItemCost")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("printDo")) Then
                ' printDo is looked up case-sensitively by GetOrdinal first. If no exact match
                ' exists, a case-insensitive match is used.
                m_printDo = CType(Reader.GetValue(Reader.GetOrdinal("printDo")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CCMailId")) Then
                ' This is the last column read. A derived override that reads more columns must
                ' still call this sub, or the shared members stay unloaded.
                m_CCMailId = CType(Reader.GetValue(Reader.GetOrdinal("CCMailId")), String)
            End If

        Catch ex As Exception
            ' If any conversion above throws, the members read before it already hold the new row
            ' and the rest still hold the old values. The object is then a mix of two rows.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' This public Sub registers the values of various properties from
    ''' a Hashtable passed in as a parameter
    ''' </summary>
    ''' <param name="PropertyTable">a hashtable containing the name of the property as key and its value as the value of the hashtable entry</param>
    ''' <remarks>As can be seen from the implementation, it is not necessary for the entries to be in any particular order in the hashtable</remarks>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' No conversion is applied to values: passing the String "30" for Creditdays records a
        ' String in "@param_Creditdays", where the Creditdays setter only ever records an Int16.
        Dim PropertyName As String
        ' Walks the table's keys; each value is fetched by key inside the loop rather than taken
        ' from the enumerator.
        Dim enumerator As IEnumerator
        ' A key whose type has no conversion to String throws InvalidCastException at the CType
        ' below, after earlier keys are already recorded.
        Try
            ' Names are not checked against the declared properties, so any key given is recorded
            ' as dirty together with its value. An empty table changes nothing.
            enumerator = PropertyTable.Keys.GetEnumerator()
            ' Hashtable keys come out in no set order. When two keys differ only by spaces, such
            ' as "Supplier name" and "Suppliername", which value ends up in "@param_Suppliername"
            ' depends on that order.
            Do While enumerator.MoveNext()
                ' Keys are expected to be property names as strings. A repeated call with the same
                ' name keeps one DirtyFields entry, and the last value wins in AssignmentParams.
                PropertyName = CType(enumerator.Current, String)

                ' This writes DirtyFields and AssignmentParams directly instead of going through
                ' the property setters. The IsAffected check and the ExpressionParams check are
                ' both skipped, and the m_ members are not updated, so the getters keep returning
                ' the old values after this call.
                DirtyFields(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                ' Spaces are removed from both the DirtyFields key and the parameter name. "Supplier
                ' name" is recorded in DirtyFields as "Suppliername" and its value goes to
                ' "@param_Suppliername", the pair of entries a property setter would make.
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Loop
        Catch ex As Exception
            ' Entries recorded before the failure stay in DirtyFields and AssignmentParams after
            ' this rethrow.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' This public Sub uses reflection to get the values of different properties and 
    ''' send them back in a hashtable
    ''' </summary>
    ''' <param name="PropertyTable">a hashtable containing the name of the property as key and its value as the value of the hashtable entry</param>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        ' PropertyTable is ByRef, but the same Hashtable object is updated in place and never
        ' replaced. A Nothing table fails at the first use of its Keys.
        Dim PropertyName As String
        ' Set for each key to the public property of that name on the runtime type, or Nothing
        ' when there is none. Any public property is found, not only the column properties
        ' declared here.
        Dim ThisPropInfo As PropertyInfo
        Dim thisType As [Type]
        ' This local table only snapshots the caller's keys and values and is dropped when the
        ' call ends. Add cannot hit a duplicate here because the source keys are already unique.
        Dim thisPropertyTable As New Hashtable
        ' Used for two separate walks, first over the caller's keys and then over the copy's keys;
        ' the second GetEnumerator call starts a fresh walk.
        Dim enumerator As IEnumerator
        ' The Catch adds nothing and rethrows, so any exception from GetType, the copy or a getter
        ' reaches the caller.
        Try
            ' The runtime type is used, so public properties declared on a derived class resolve
            ' here as well as the ones declared in this class.
            thisType = Me.GetType()
            ' Only the keys of PropertyTable matter. Every value the caller passes in is
            ' overwritten with the current property value, so Nothing works as a placeholder, e.g.
            ' {"Creditdays": Nothing} comes back as {"Creditdays": 30} when m_Creditdays holds 30.
            enumerator = PropertyTable.Keys.GetEnumerator()
            ' This first pass only reads PropertyTable, so no write can disturb its enumerator.
            Do While enumerator.MoveNext()
                ' A key whose type has no conversion to String throws InvalidCastException here,
                ' before any value is refreshed.
                PropertyName = CType(enumerator.Current, String)
                thisPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
            Loop
            ' The keys are walked from the copy because the loop writes back into PropertyTable.
            ' Changing a Hashtable while enumerating its own Keys collection makes the next
            ' MoveNext throw InvalidOperationException.
            enumerator = thisPropertyTable.Keys.GetEnumerator()
            Do While enumerator.MoveNext()
                ' The same text is used both to find the property and as the key written back.
                PropertyName = CType(enumerator.Current, String)
                ' Spaces are stripped only for the lookup, so a key of "Supplier name" finds the
                ' Suppliername property while the entry written back keeps the spaced key.
                ' GetProperty matches case-sensitively and only among public properties, so
                ' "suppliername" is not found and ends in PropertyNotFoundException.
                ThisPropInfo = thisType.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty returns Nothing instead of throwing for a missing name, so this test
                ' is what decides between reading the value and raising PropertyNotFoundException.
                If Not (ThisPropInfo Is Nothing) Then
                    ' GetValue runs the property getter. While IsAffected is True the getter's
                    ' NoCurrentSupplierException reaches the Catch wrapped in a
                    ' TargetInvocationException, not as itself.
                    PropertyTable(PropertyName) = ThisPropInfo.GetValue(Me, Nothing)

                Else
                    ' An unknown name stops the whole call. Entries handled before it already hold
                    ' current values and the rest still hold what the caller passed, and Hashtable
                    ' enumeration order decides which is which. The message always names
                    ' "Supplier", whatever the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type " & "Supplier", Replace(PropertyName, " ", ""), "Supplier")
                End If

            Loop
        Catch ex As Exception
            ' Rethrows without wrapping, so callers see PropertyNotFoundException,
            ' InvalidCastException or the TargetInvocationException from GetValue as it was
            ' raised.
            Throw (ex)
        End Try
    End Sub
End Class
