Imports Fennoren
''' <summary>
''' Base for supplier records in the Suppliers table. It keeps one member field per column and loads
''' them from a data reader. On each property set it records the change in the inherited DirtyFields
''' and AssignmentParams. Properties can also be staged or read in bulk by name through
''' SetProperties and GetProperties. Being MustInherit with Protected constructors, only a derived
''' class can create an instance. The Serializable attribute is not inherited, so every derived
''' class needs its own. Binary serialization also needs GenericWrapper to carry the attribute.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplier
    Inherits GenericWrapper

    ''' <summary>
    ''' A NULL column never overwrites a field. As a result, a String at Nothing, a number at 0, a
    ''' Boolean at False or a DateTime at DateTime.MinValue can mean either that the row held NULL
    ''' or that nothing was loaded, and the class keeps no flag to tell the two apart.
    ''' </summary>
    Private m_Suppliercode As String
    ''' <summary>
    ''' Like every m_ field, this one is Private, so a derived class cannot reach it directly. It
    ''' reads and writes through the public property, which throws NoCurrentSupplierException while
    ''' IsAffected is set. The other route is to override SetFieldValuesToFieldMembers and call the
    ''' base version, which fills the fields without any guard.
    ''' </summary>
    Private m_Suppliername As String
    Private m_Abbreviation As String
    ''' <summary>
    ''' One of four DateTime fields, with Inceptiondate, ModifiedDate and Importeddate. Whatever
    ''' DateTime.Kind the reader or a caller supplies is kept as it is. No conversion to local time
    ''' or UTC is made on load, on set or on read.
    ''' </summary>
    Private m_Creationdate As DateTime
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    ''' <summary>
    ''' Citycode, CP1Citycode, CP2Citycode and OrdCitycode are four separate Integer fields. Each is
    ''' loaded from its own column and set through its own property. Nothing in the class copies one
    ''' into another or checks that they agree, so assigning Citycode leaves the other three and
    ''' their staged values untouched.
    ''' </summary>
    Private m_Citycode As Integer
    Private m_State As String
    Private m_Pincode As String
    Private m_Tngstnumber As String
    Private m_Phone As String
    Private m_Fax As String
    Private m_Email As String
    ''' <summary>
    ''' Single, like Productdiscount, keeps about seven significant digits. The tolerance and
    ''' percentage fields further down are Double.
    ''' </summary>
    Private m_Tradediscount As Single
    ''' <summary>
    ''' Int16, like Paymentofweek, Leadtime and Producttype: -32768 to 32767.
    ''' </summary>
    Private m_Creditdays As Int16
    Private m_Paymentofweek As Int16
    Private m_Suppliertype As Integer
    Private m_Discountoption As Boolean
    Private m_OverallDiscountOption As Boolean
    Private m_Paymentmode As String
    Private m_Productdiscount As Single
    Private m_Accounttype As Integer
    Private m_Leadtime As Int16
    Private m_Orderschedule As String
    Private m_Deliveryschedule As String
    Private m_Cstnumber As String
    Private m_Dlnumber As String
    Private m_Contactperson1 As String
    Private m_CP1Address1 As String
    Private m_CP1Address2 As String
    Private m_CP1Address3 As String
    Private m_CP1Citycode As Integer
    Private m_CP1State As String
    Private m_CP1Pincode As String
    Private m_CP1Designation As String
    Private m_CP1Phone As String
    Private m_CP1MobileNo As String
    Private m_CP1Fax As String
    Private m_CP1Email As String
    Private m_Contactperson2 As String
    Private m_CP2Address1 As String
    Private m_CP2Address2 As String
    Private m_CP2Address3 As String
    Private m_CP2Citycode As Integer
    Private m_CP2State As String
    Private m_CP2Pincode As String
    Private m_CP2Designation As String
    Private m_CP2Phone As String
    Private m_CP2MobileNo As String
    Private m_CP2Fax As String
    Private m_CP2Email As String
    Private m_Placeorder As Boolean
    Private m_Producttype As Int16
    Private m_Type As String
    Private m_Creditterms As String
    Private m_Remarks As String
    Private m_Tinnumber As String
    Private m_Vatdealertype As Integer
    Private m_Universalsuppliercode As String
    Private m_Reworkpurchaseprice As Boolean
    Private m_Purchasereturnmode As Integer
    Private m_Purchasereturnpercentage As Integer
    Private m_Calculatetaxforfree As Boolean
    ''' <summary>
    ''' One of five Double fields, with StockToSaleRatio, ExpiryDamageLessPercentage,
    ''' MrpToleranceAmt and MrpNegativeToleranceAmt. None of the five setters applies a range check,
    ''' so negative values, values above 100, NaN and the infinities are all stored and staged as
    ''' given.
    ''' </summary>
    Private m_Suppliertoleranceinpercentage As Double
    Private m_OrdCitycode As Integer
    Private m_Inceptiondate As DateTime
    Private m_Transportationmode As String
    Private m_Suppliercategorycode As String
    Private m_Mobilenumber As String
    Private m_StockToSaleRatio As Double
    Private m_ExpOrDamageSettlement As String
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_Importeddate As DateTime
    Private m_IsImported As Boolean
    Private m_FileName As String
    Private m_GrnHeaderInfo As String
    Private m_GrnHeaderColWidth As String
    Private m_GrnHeaderLockedCol As String
    Private m_isActive As Boolean
    Private m_ReturnAdjustmentMode As Integer
    Private m_ProdDiscAffectsCost As Boolean
    Private m_OverallDiscAffectsCost As Boolean
    Private m_MarginBasedOn As Boolean
    Private m_FreeAffectCost As Boolean
    ''' <summary>
    ''' Byte, like PurchaseLocation and CSTComputation: 0 to 255, with no negative values.
    ''' </summary>
    Private m_ExpiryDamageRateMode As Byte
    Private m_ExpiryDamageLessPercentage As Double
    ''' <summary>
    ''' OldCode is held apart from Suppliercode and Universalsuppliercode. Setting any one of the
    ''' three leaves the other two, their dirty entries and their staged values unchanged, and no
    ''' load fills one from another's column.
    ''' </summary>
    Private m_OldCode As String
    Private m_PurchaseLocation As Byte
    Private m_PrintFormat As String
    Private m_SupplierOrderLevel As Integer
    Private m_SupplierOrderRatio As String
    Private m_FreeAffectMargin As Boolean
    ''' <summary>
    ''' A separate field from m_Dlnumber, spelled with a capital N as well as the suffix. Each
    ''' spelling is used exactly in its own property, dirty-field key, parameter key and column
    ''' name, so the two never share a staged value or a loaded one.
    ''' </summary>
    Private m_DlNumber1 As String
    Private m_IssueSeriesName As String
    ''' <summary>
    ''' Nothing in this class increments LastIssueNo. It changes only through a load or its setter,
    ''' and the Integer type caps it at 2147483647.
    ''' </summary>
    Private m_LastIssueNo As Integer
    ''' <summary>
    ''' Neither tolerance field has a sign rule. Nothing here forces MrpNegativeToleranceAmt below
    ''' zero or MrpToleranceAmt above it, so either may hold any Double, and a caller can stage the
    ''' two in any relation to each other.
    ''' </summary>
    Private m_MrpToleranceAmt As Double
    Private m_MrpNegativeToleranceAmt As Double
    ''' <summary>
    ''' The class never assigns MasterId on its own. A stored value beyond the Integer range stops
    ''' the load with OverflowException at this column, like any other Integer field.
    ''' </summary>
    Private m_MasterId As Integer
    Private m_PurchasePriceInclExiseDuty As Boolean
    Private m_OverallDiscountAffectsMargin As Boolean
    Private m_CSTAffectCost As Boolean
    Private m_CSTAffectMargin As Boolean
    Private m_CSTComputation As Byte
    Private m_ProductDiscountAffectsMargin As Boolean
    ''' <summary>
    ''' Kept apart from m_CP1Phone. Each is loaded from its own column and set by its own property,
    ''' and nothing copies one into the other, so the two can hold different text at the same time.
    ''' </summary>
    Private m_ContactPerson1PhoneNo As String
    Private m_ContactPerson2PhoneNo As String

#Region "Managed Properties"

    Public Property Suppliercode() As String
        Get
            ' With IsAffected set, the getter falls through to the Throw below, so there is no
            ' path that returns a stale value.
            If Not IsAffected Then
                ' .NET strings are immutable, so handing out the field's reference lets no caller
                ' alter the stored value. Only the setter or a later load replaces it.
                Return m_Suppliercode
            End If
            ' The exception carries no property name, and every getter and setter in this class
            ' throws the same type. Only the stack trace shows which member was reached while
            ' IsAffected was set.
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            ' IsAffected is read once, on entry. The expression check and the three stores that
            ' follow do not read it again.
            If Not IsAffected Then
                ' The expression check comes before any store, so a rejected value leaves the
                ' member field, DirtyFields and AssignmentParams all unchanged. While an
                ' expression is registered for this field, every plain assignment is refused.
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    ' The exception receives the bare property name, while the lookup above uses
                    ' the prefixed "@param_" key. A new property written to this pattern needs
                    ' both spellings to agree, or the check would guard one key while reporting
                    ' another name.
                    Throw New ExpressionFoundException("Suppliercode")
                End If
                ' From this line on, the getter returns Value. The object reads back its own
                ' change at once, without waiting for any further call.
                m_Suppliercode = Value
                ' Item assignment adds the key or overwrites it. Repeated sets therefore leave a
                ' single entry and never throw for an existing key.
                DirtyFields.Item("Suppliercode") = "Suppliercode"
                ' Last value wins: a later set replaces the staged value. The value is boxed as
                ' Object, with the property's .NET type, here String.
                AssignmentParams.Item("@param_Suppliercode") = Value
            Else
                ' Writes are refused under the same condition as reads, before any of the three
                ' stores changes.
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' For a String property, Nothing is staged as Nothing, which is distinct from an empty string
    ''' in both the field and AssignmentParams.
    ''' </summary>
    Public Property Suppliername() As String
        Get
            If Not IsAffected Then
                Return m_Suppliername
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliername") Then
                    Throw New ExpressionFoundException("Suppliername")
                End If
                ' Nothing here trims, measures or validates the text. An empty string, surrounding
                ' spaces or a very long value is kept and staged exactly as given.
                m_Suppliername = Value
                DirtyFields.Item("Suppliername") = "Suppliername"
                AssignmentParams.Item("@param_Suppliername") = Value
            Else
                ' This throw comes before the ExpressionParams check. While IsAffected is set, a
                ' field that also has an expression registered reports NoCurrentSupplierException,
                ' not ExpressionFoundException.
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                ' The setter does not compare Value with the current field. Assigning the value
                ' already held still adds the DirtyFields entry and stages the parameter, so an
                ' unchanged field can appear dirty.
                m_Abbreviation = Value
                DirtyFields.Item("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Passing Nothing gives DateTime.MinValue, since DateTime is a value type. This setter
    ''' therefore cannot stage a NULL; SetProperties accepts any Object value.
    ''' </summary>
    Public Property Creationdate() As DateTime
        Get
            If Not IsAffected Then
                Return m_Creationdate
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creationdate") Then
                    Throw New ExpressionFoundException("Creationdate")
                End If
                ' The DateTime is stored and staged with its Kind as given, whether Local, Utc or
                ' Unspecified, and no conversion is made on the way in.
                m_Creationdate = Value
                DirtyFields.Item("Creationdate") = "Creationdate"
                AssignmentParams.Item("@param_Creationdate") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address1, Address2 and Address3 are separate properties with separate keys. Setting Address2
    ''' alone leaves Address1 and Address3 out of both DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                End If
                m_Address1 = Value
                DirtyFields.Item("Address1") = "Address1"
                AssignmentParams.Item("@param_Address1") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address lines are never shifted or merged. Setting Address2 to Nothing leaves Address3 where
    ''' it is, so a gap between lines is stored and staged as given.
    ''' </summary>
    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                End If
                m_Address2 = Value
                DirtyFields.Item("Address2") = "Address2"
                AssignmentParams.Item("@param_Address2") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                End If
                m_Address3 = Value
                DirtyFields.Item("Address3") = "Address3"
                AssignmentParams.Item("@param_Address3") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Where the caller's code allows implicit narrowing, a Double argument is converted before the
    ''' setter runs, rounding to even: 2.5 arrives as 2 and 3.5 as 4. Only that whole number is
    ''' stored and staged.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_Citycode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                End If
                ' No lookup or range check is made, so 0, a negative number or a code that matches
                ' nothing is stored and staged as given.
                m_Citycode = Value
                DirtyFields.Item("Citycode") = "Citycode"
                AssignmentParams.Item("@param_Citycode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' State is not compared with Citycode or Pincode, so any combination of the three is accepted
    ''' and each is staged under its own key.
    ''' </summary>
    Public Property State() As String
        Get
            If Not IsAffected Then
                Return m_State
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                End If
                m_State = Value
                DirtyFields.Item("State") = "State"
                AssignmentParams.Item("@param_State") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' As a String, a value such as "007" keeps its leading zeros when set through this property.
    ''' If the column itself is numeric, the loader's conversion turns a stored 7 into "7" and adds
    ''' no padding.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                m_Pincode = Value
                DirtyFields.Item("Pincode") = "Pincode"
                AssignmentParams.Item("@param_Pincode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Tngstnumber() As String
        Get
            If Not IsAffected Then
                Return m_Tngstnumber
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstnumber") Then
                    Throw New ExpressionFoundException("Tngstnumber")
                End If
                m_Tngstnumber = Value
                DirtyFields.Item("Tngstnumber") = "Tngstnumber"
                AssignmentParams.Item("@param_Tngstnumber") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Phone, Fax, Mobilenumber and Email are plain strings. No format check, such as digits only
    ''' or the presence of an @ sign, is made before the value is staged.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return m_Phone
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                End If
                m_Phone = Value
                DirtyFields.Item("Phone") = "Phone"
                AssignmentParams.Item("@param_Phone") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Fax() As String
        Get
            If Not IsAffected Then
                Return m_Fax
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New ExpressionFoundException("Fax")
                End If
                m_Fax = Value
                DirtyFields.Item("Fax") = "Fax"
                AssignmentParams.Item("@param_Fax") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The supplier's Email is independent of CP1Email and CP2Email. Changing it does not alter
    ''' either of those fields or their staged values.
    ''' </summary>
    Public Property Email() As String
        Get
            If Not IsAffected Then
                Return m_Email
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                End If
                m_Email = Value
                DirtyFields.Item("Email") = "Email"
                AssignmentParams.Item("@param_Email") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Staged as a boxed Single. A Double argument is narrowed by the caller's conversion before
    ''' the setter runs, so 0.1 is held as about 0.100000001 once it is widened again.
    ''' </summary>
    Public Property Tradediscount() As Single
        Get
            If Not IsAffected Then
                Return m_Tradediscount
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Single)
            ' No range is enforced. A negative discount, or one above 100, is stored and staged as
            ' given, within what Single can hold.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tradediscount") Then
                    Throw New ExpressionFoundException("Tradediscount")
                End If
                m_Tradediscount = Value
                DirtyFields.Item("Tradediscount") = "Tradediscount"
                AssignmentParams.Item("@param_Tradediscount") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Int16 accepts -32768 to 32767. A caller passing an Integer past that range gets
    ''' OverflowException from its own conversion before this setter runs, so nothing is staged.
    ''' </summary>
    Public Property Creditdays() As Int16
        Get
            If Not IsAffected Then
                Return m_Creditdays
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditdays") Then
                    Throw New ExpressionFoundException("Creditdays")
                End If
                ' A negative count such as -5 lies inside Int16's range, so it is stored and
                ' staged. No lower bound of zero is applied here.
                m_Creditdays = Value
                DirtyFields.Item("Creditdays") = "Creditdays"
                AssignmentParams.Item("@param_Creditdays") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter adds no bounds of its own. Every Int16 value is accepted, and only the caller's
    ''' conversion can reject an out-of-range number.
    ''' </summary>
    Public Property Paymentofweek() As Int16
        Get
            If Not IsAffected Then
                Return m_Paymentofweek
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Paymentofweek") Then
                    Throw New ExpressionFoundException("Paymentofweek")
                End If
                m_Paymentofweek = Value
                DirtyFields.Item("Paymentofweek") = "Paymentofweek"
                AssignmentParams.Item("@param_Paymentofweek") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Suppliertype is not checked against any list of known values. Every Integer, including 0 and
    ''' negatives, is stored and staged.
    ''' </summary>
    Public Property Suppliertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Suppliertype
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliertype") Then
                    Throw New ExpressionFoundException("Suppliertype")
                End If
                m_Suppliertype = Value
                DirtyFields.Item("Suppliertype") = "Suppliertype"
                AssignmentParams.Item("@param_Suppliertype") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loading and setting do not round-trip values other than 0 and 1. A column holding 2 loads as
    ''' True, and setting the property afterwards stages the Boolean True, not 2.
    ''' </summary>
    Public Property Discountoption() As Boolean
        Get
            If Not IsAffected Then
                Return m_Discountoption
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountoption") Then
                    Throw New ExpressionFoundException("Discountoption")
                End If
                m_Discountoption = Value
                DirtyFields.Item("Discountoption") = "Discountoption"
                AssignmentParams.Item("@param_Discountoption") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This flag is independent of Discountoption. Setting either leaves the other's field, dirty
    ''' entry and staged value untouched.
    ''' </summary>
    Public Property OverallDiscountOption() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscountOption
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscountOption") Then
                    Throw New ExpressionFoundException("OverallDiscountOption")
                End If
                m_OverallDiscountOption = Value
                DirtyFields.Item("OverallDiscountOption") = "OverallDiscountOption"
                AssignmentParams.Item("@param_OverallDiscountOption") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The text keeps its case and spacing, and nothing here compares it with a list, so "A" and
    ''' "a" are stored and staged as different values.
    ''' </summary>
    Public Property Paymentmode() As String
        Get
            If Not IsAffected Then
                Return m_Paymentmode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Paymentmode") Then
                    Throw New ExpressionFoundException("Paymentmode")
                End If
                m_Paymentmode = Value
                DirtyFields.Item("Paymentmode") = "Paymentmode"
                AssignmentParams.Item("@param_Paymentmode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because the field is Single, comparing it with a Double literal can fail. After
    ''' Productdiscount = 0.1, the test Productdiscount = 0.1 widens the held value to
    ''' 0.100000001490116 and compares it with the Double 0.1, giving False.
    ''' </summary>
    Public Property Productdiscount() As Single
        Get
            If Not IsAffected Then
                Return m_Productdiscount
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Single)
            ' Productdiscount and Tradediscount are set independently. Neither setter reads the
            ' other, or any flag such as ProdDiscAffectsCost.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productdiscount") Then
                    Throw New ExpressionFoundException("Productdiscount")
                End If
                m_Productdiscount = Value
                DirtyFields.Item("Productdiscount") = "Productdiscount"
                AssignmentParams.Item("@param_Productdiscount") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Accounttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Accounttype
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            ' Any Integer is accepted. No check ties Accounttype to Suppliertype or Vatdealertype.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Accounttype") Then
                    Throw New ExpressionFoundException("Accounttype")
                End If
                m_Accounttype = Value
                DirtyFields.Item("Accounttype") = "Accounttype"
                AssignmentParams.Item("@param_Accounttype") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Leadtime() As Int16
        Get
            If Not IsAffected Then
                Return m_Leadtime
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Int16)
            ' A lead time of zero or a negative number is accepted. Only Int16's own range of
            ' -32768 to 32767 limits what can be staged.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Leadtime") Then
                    Throw New ExpressionFoundException("Leadtime")
                End If
                m_Leadtime = Value
                DirtyFields.Item("Leadtime") = "Leadtime"
                AssignmentParams.Item("@param_Leadtime") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Orderschedule and Deliveryschedule hold text as given. Nothing in this class parses either
    ''' one, so any text is staged without error, and setting one does not copy into the other.
    ''' </summary>
    Public Property Orderschedule() As String
        Get
            If Not IsAffected Then
                Return m_Orderschedule
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderschedule") Then
                    Throw New ExpressionFoundException("Orderschedule")
                End If
                m_Orderschedule = Value
                DirtyFields.Item("Orderschedule") = "Orderschedule"
                AssignmentParams.Item("@param_Orderschedule") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Deliveryschedule() As String
        Get
            If Not IsAffected Then
                Return m_Deliveryschedule
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliveryschedule") Then
                    Throw New ExpressionFoundException("Deliveryschedule")
                End If
                m_Deliveryschedule = Value
                DirtyFields.Item("Deliveryschedule") = "Deliveryschedule"
                AssignmentParams.Item("@param_Deliveryschedule") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cstnumber is a String kept apart from CSTAffectCost, CSTAffectMargin and CSTComputation.
    ''' Setting it stages only its own key.
    ''' </summary>
    Public Property Cstnumber() As String
        Get
            If Not IsAffected Then
                Return m_Cstnumber
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cstnumber") Then
                    Throw New ExpressionFoundException("Cstnumber")
                End If
                m_Cstnumber = Value
                DirtyFields.Item("Cstnumber") = "Cstnumber"
                AssignmentParams.Item("@param_Cstnumber") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Dlnumber() As String
        Get
            If Not IsAffected Then
                Return m_Dlnumber
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dlnumber") Then
                    Throw New ExpressionFoundException("Dlnumber")
                End If
                m_Dlnumber = Value
                DirtyFields.Item("Dlnumber") = "Dlnumber"
                AssignmentParams.Item("@param_Dlnumber") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Contactperson1 does not touch any CP1 property. Each detail is a separate field with
    ''' its own dirty entry, so clearing this name leaves the CP1 address, phone and other values
    ''' stored or staged as they were.
    ''' </summary>
    Public Property Contactperson1() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson1
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1") Then
                    Throw New ExpressionFoundException("Contactperson1")
                End If
                m_Contactperson1 = Value
                DirtyFields.Item("Contactperson1") = "Contactperson1"
                AssignmentParams.Item("@param_Contactperson1") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the supplier's own address, each CP1 address line has its own key. Only the lines
    ''' actually assigned appear in DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property CP1Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address1
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address1") Then
                    Throw New ExpressionFoundException("CP1Address1")
                End If
                m_CP1Address1 = Value
                DirtyFields.Item("CP1Address1") = "CP1Address1"
                AssignmentParams.Item("@param_CP1Address1") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address2
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address2") Then
                    Throw New ExpressionFoundException("CP1Address2")
                End If
                m_CP1Address2 = Value
                DirtyFields.Item("CP1Address2") = "CP1Address2"
                AssignmentParams.Item("@param_CP1Address2") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address3
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address3") Then
                    Throw New ExpressionFoundException("CP1Address3")
                End If
                m_CP1Address3 = Value
                DirtyFields.Item("CP1Address3") = "CP1Address3"
                AssignmentParams.Item("@param_CP1Address3") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP1Citycode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Citycode") Then
                    Throw New ExpressionFoundException("CP1Citycode")
                End If
                m_CP1Citycode = Value
                DirtyFields.Item("CP1Citycode") = "CP1Citycode"
                AssignmentParams.Item("@param_CP1Citycode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1State() As String
        Get
            If Not IsAffected Then
                Return m_CP1State
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1State") Then
                    Throw New ExpressionFoundException("CP1State")
                End If
                m_CP1State = Value
                DirtyFields.Item("CP1State") = "CP1State"
                AssignmentParams.Item("@param_CP1State") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP1Pincode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Pincode") Then
                    Throw New ExpressionFoundException("CP1Pincode")
                End If
                m_CP1Pincode = Value
                DirtyFields.Item("CP1Pincode") = "CP1Pincode"
                AssignmentParams.Item("@param_CP1Pincode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text, held as given. No list of allowed values is checked before staging.
    ''' </summary>
    Public Property CP1Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP1Designation
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Designation") Then
                    Throw New ExpressionFoundException("CP1Designation")
                End If
                m_CP1Designation = Value
                DirtyFields.Item("CP1Designation") = "CP1Designation"
                AssignmentParams.Item("@param_CP1Designation") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP1Phone
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Phone") Then
                    Throw New ExpressionFoundException("CP1Phone")
                End If
                m_CP1Phone = Value
                DirtyFields.Item("CP1Phone") = "CP1Phone"
                AssignmentParams.Item("@param_CP1Phone") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CP1MobileNo is separate from both Mobilenumber and CP1Phone. Each keeps its own value,
    ''' column and keys.
    ''' </summary>
    Public Property CP1MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP1MobileNo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1MobileNo") Then
                    Throw New ExpressionFoundException("CP1MobileNo")
                End If
                m_CP1MobileNo = Value
                DirtyFields.Item("CP1MobileNo") = "CP1MobileNo"
                AssignmentParams.Item("@param_CP1MobileNo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP1Fax
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Fax") Then
                    Throw New ExpressionFoundException("CP1Fax")
                End If
                m_CP1Fax = Value
                DirtyFields.Item("CP1Fax") = "CP1Fax"
                AssignmentParams.Item("@param_CP1Fax") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP1Email() As String
        Get
            If Not IsAffected Then
                Return m_CP1Email
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Email") Then
                    Throw New ExpressionFoundException("CP1Email")
                End If
                m_CP1Email = Value
                DirtyFields.Item("CP1Email") = "CP1Email"
                AssignmentParams.Item("@param_CP1Email") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The CP2 properties mirror the CP1 set field for field but share nothing with it. Copying one
    ''' contact to the other means setting each CP2 property in turn, and each of those sets adds
    ''' its own DirtyFields entry.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson2
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2") Then
                    Throw New ExpressionFoundException("Contactperson2")
                End If
                m_Contactperson2 = Value
                DirtyFields.Item("Contactperson2") = "Contactperson2"
                AssignmentParams.Item("@param_Contactperson2") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address1
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address1") Then
                    Throw New ExpressionFoundException("CP2Address1")
                End If
                m_CP2Address1 = Value
                DirtyFields.Item("CP2Address1") = "CP2Address1"
                AssignmentParams.Item("@param_CP2Address1") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address2
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address2") Then
                    Throw New ExpressionFoundException("CP2Address2")
                End If
                m_CP2Address2 = Value
                DirtyFields.Item("CP2Address2") = "CP2Address2"
                AssignmentParams.Item("@param_CP2Address2") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address3
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address3") Then
                    Throw New ExpressionFoundException("CP2Address3")
                End If
                m_CP2Address3 = Value
                DirtyFields.Item("CP2Address3") = "CP2Address3"
                AssignmentParams.Item("@param_CP2Address3") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer like Citycode and CP1Citycode and independent of both. Assigning CP1Citycode does
    ''' not fill this one.
    ''' </summary>
    Public Property CP2Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP2Citycode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Citycode") Then
                    Throw New ExpressionFoundException("CP2Citycode")
                End If
                m_CP2Citycode = Value
                DirtyFields.Item("CP2Citycode") = "CP2Citycode"
                AssignmentParams.Item("@param_CP2Citycode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2State() As String
        Get
            If Not IsAffected Then
                Return m_CP2State
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2State") Then
                    Throw New ExpressionFoundException("CP2State")
                End If
                m_CP2State = Value
                DirtyFields.Item("CP2State") = "CP2State"
                AssignmentParams.Item("@param_CP2State") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP2Pincode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Pincode") Then
                    Throw New ExpressionFoundException("CP2Pincode")
                End If
                m_CP2Pincode = Value
                DirtyFields.Item("CP2Pincode") = "CP2Pincode"
                AssignmentParams.Item("@param_CP2Pincode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP2Designation
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Designation") Then
                    Throw New ExpressionFoundException("CP2Designation")
                End If
                m_CP2Designation = Value
                DirtyFields.Item("CP2Designation") = "CP2Designation"
                AssignmentParams.Item("@param_CP2Designation") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP2Phone
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Phone") Then
                    Throw New ExpressionFoundException("CP2Phone")
                End If
                m_CP2Phone = Value
                DirtyFields.Item("CP2Phone") = "CP2Phone"
                AssignmentParams.Item("@param_CP2Phone") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP2MobileNo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2MobileNo") Then
                    Throw New ExpressionFoundException("CP2MobileNo")
                End If
                m_CP2MobileNo = Value
                DirtyFields.Item("CP2MobileNo") = "CP2MobileNo"
                AssignmentParams.Item("@param_CP2MobileNo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP2Fax
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Fax") Then
                    Throw New ExpressionFoundException("CP2Fax")
                End If
                m_CP2Fax = Value
                DirtyFields.Item("CP2Fax") = "CP2Fax"
                AssignmentParams.Item("@param_CP2Fax") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CP2Email() As String
        Get
            If Not IsAffected Then
                Return m_CP2Email
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Email") Then
                    Throw New ExpressionFoundException("CP2Email")
                End If
                m_CP2Email = Value
                DirtyFields.Item("CP2Email") = "CP2Email"
                AssignmentParams.Item("@param_CP2Email") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Where a caller converts a number implicitly, any non-zero value such as 5 arrives as True
    ''' and 0 as False. The setter only ever sees, stores and stages the Boolean.
    ''' </summary>
    Public Property Placeorder() As Boolean
        Get
            If Not IsAffected Then
                Return m_Placeorder
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Placeorder") Then
                    Throw New ExpressionFoundException("Placeorder")
                End If
                m_Placeorder = Value
                DirtyFields.Item("Placeorder") = "Placeorder"
                AssignmentParams.Item("@param_Placeorder") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Producttype is Int16, while Suppliertype and Accounttype are Integer. A value such as 40000
    ''' is accepted by those two but overflows in the caller's conversion here.
    ''' </summary>
    Public Property Producttype() As Int16
        Get
            If Not IsAffected Then
                Return m_Producttype
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Int16)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                End If
                m_Producttype = Value
                DirtyFields.Item("Producttype") = "Producttype"
                AssignmentParams.Item("@param_Producttype") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Type is a plain String, and Producttype is a separate Int16. Neither setter reads or changes
    ''' the other.
    ''' </summary>
    Public Property Type() As String
        Get
            If Not IsAffected Then
                Return m_Type
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New ExpressionFoundException("Type")
                End If
                m_Type = Value
                DirtyFields.Item("Type") = "Type"
                AssignmentParams.Item("@param_Type") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Creditterms is free text held apart from the numeric Creditdays. Setting one neither updates
    ''' nor checks the other.
    ''' </summary>
    Public Property Creditterms() As String
        Get
            If Not IsAffected Then
                Return m_Creditterms
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creditterms") Then
                    Throw New ExpressionFoundException("Creditterms")
                End If
                m_Creditterms = Value
                DirtyFields.Item("Creditterms") = "Creditterms"
                AssignmentParams.Item("@param_Creditterms") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Remarks has no length limit in this class. Long text is held and staged in full.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' As a String, a value made only of digits keeps any leading zeros it was set with.
    ''' </summary>
    Public Property Tinnumber() As String
        Get
            If Not IsAffected Then
                Return m_Tinnumber
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tinnumber") Then
                    Throw New ExpressionFoundException("Tinnumber")
                End If
                m_Tinnumber = Value
                DirtyFields.Item("Tinnumber") = "Tinnumber"
                AssignmentParams.Item("@param_Tinnumber") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Vatdealertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Vatdealertype
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Vatdealertype") Then
                    Throw New ExpressionFoundException("Vatdealertype")
                End If
                m_Vatdealertype = Value
                DirtyFields.Item("Vatdealertype") = "Vatdealertype"
                AssignmentParams.Item("@param_Vatdealertype") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Universalsuppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Universalsuppliercode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Universalsuppliercode") Then
                    Throw New ExpressionFoundException("Universalsuppliercode")
                End If
                m_Universalsuppliercode = Value
                DirtyFields.Item("Universalsuppliercode") = "Universalsuppliercode"
                AssignmentParams.Item("@param_Universalsuppliercode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reworkpurchaseprice is a stored flag only. Nothing in this class recalculates a price when
    ''' it changes.
    ''' </summary>
    Public Property Reworkpurchaseprice() As Boolean
        Get
            If Not IsAffected Then
                Return m_Reworkpurchaseprice
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Reworkpurchaseprice") Then
                    Throw New ExpressionFoundException("Reworkpurchaseprice")
                End If
                m_Reworkpurchaseprice = Value
                DirtyFields.Item("Reworkpurchaseprice") = "Reworkpurchaseprice"
                AssignmentParams.Item("@param_Reworkpurchaseprice") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Purchasereturnmode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasereturnmode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasereturnmode") Then
                    Throw New ExpressionFoundException("Purchasereturnmode")
                End If
                m_Purchasereturnmode = Value
                DirtyFields.Item("Purchasereturnmode") = "Purchasereturnmode"
                AssignmentParams.Item("@param_Purchasereturnmode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the Double percentage properties, this one is Integer. A caller's 12.5 is rounded to
    ''' even before the setter runs and arrives as 12, while 13.5 arrives as 14, so a fractional
    ''' percentage cannot be held here.
    ''' </summary>
    Public Property Purchasereturnpercentage() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasereturnpercentage
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasereturnpercentage") Then
                    Throw New ExpressionFoundException("Purchasereturnpercentage")
                End If
                m_Purchasereturnpercentage = Value
                DirtyFields.Item("Purchasereturnpercentage") = "Purchasereturnpercentage"
                AssignmentParams.Item("@param_Purchasereturnpercentage") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A flag only. No tax is computed in this class when it is set or loaded.
    ''' </summary>
    Public Property Calculatetaxforfree() As Boolean
        Get
            If Not IsAffected Then
                Return m_Calculatetaxforfree
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Calculatetaxforfree") Then
                    Throw New ExpressionFoundException("Calculatetaxforfree")
                End If
                m_Calculatetaxforfree = Value
                DirtyFields.Item("Calculatetaxforfree") = "Calculatetaxforfree"
                AssignmentParams.Item("@param_Calculatetaxforfree") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, unlike the Single discount fields, keeps about 15 to 16 significant digits, so a
    ''' percentage such as 2.75 round-trips exactly.
    ''' </summary>
    Public Property Suppliertoleranceinpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Suppliertoleranceinpercentage
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliertoleranceinpercentage") Then
                    Throw New ExpressionFoundException("Suppliertoleranceinpercentage")
                End If
                m_Suppliertoleranceinpercentage = Value
                DirtyFields.Item("Suppliertoleranceinpercentage") = "Suppliertoleranceinpercentage"
                AssignmentParams.Item("@param_Suppliertoleranceinpercentage") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property OrdCitycode() As Integer
        Get
            If Not IsAffected Then
                Return m_OrdCitycode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrdCitycode") Then
                    Throw New ExpressionFoundException("OrdCitycode")
                End If
                m_OrdCitycode = Value
                DirtyFields.Item("OrdCitycode") = "OrdCitycode"
                AssignmentParams.Item("@param_OrdCitycode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check is made, so DateTime.MinValue, which an unloaded or NULL-loaded field holds,
    ''' can be read from Inceptiondate and set straight back. It is then staged like any real date.
    ''' </summary>
    Public Property Inceptiondate() As DateTime
        Get
            If Not IsAffected Then
                Return m_Inceptiondate
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Inceptiondate") Then
                    Throw New ExpressionFoundException("Inceptiondate")
                End If
                m_Inceptiondate = Value
                DirtyFields.Item("Inceptiondate") = "Inceptiondate"
                AssignmentParams.Item("@param_Inceptiondate") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Transportationmode() As String
        Get
            If Not IsAffected Then
                Return m_Transportationmode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transportationmode") Then
                    Throw New ExpressionFoundException("Transportationmode")
                End If
                m_Transportationmode = Value
                DirtyFields.Item("Transportationmode") = "Transportationmode"
                AssignmentParams.Item("@param_Transportationmode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String code, unlike the Integer city codes. "01" and "1" are therefore different
    ''' values here, and both are staged as given.
    ''' </summary>
    Public Property Suppliercategorycode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercategorycode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercategorycode") Then
                    Throw New ExpressionFoundException("Suppliercategorycode")
                End If
                m_Suppliercategorycode = Value
                DirtyFields.Item("Suppliercategorycode") = "Suppliercategorycode"
                AssignmentParams.Item("@param_Suppliercategorycode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property Mobilenumber() As String
        Get
            If Not IsAffected Then
                Return m_Mobilenumber
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mobilenumber") Then
                    Throw New ExpressionFoundException("Mobilenumber")
                End If
                m_Mobilenumber = Value
                DirtyFields.Item("Mobilenumber") = "Mobilenumber"
                AssignmentParams.Item("@param_Mobilenumber") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double accepts NaN and the infinities. A ratio that a caller computes as 0.0 / 0.0 gives
    ''' NaN, which is stored and staged without complaint.
    ''' </summary>
    Public Property StockToSaleRatio() As Double
        Get
            If Not IsAffected Then
                Return m_StockToSaleRatio
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockToSaleRatio") Then
                    Throw New ExpressionFoundException("StockToSaleRatio")
                End If
                m_StockToSaleRatio = Value
                DirtyFields.Item("StockToSaleRatio") = "StockToSaleRatio"
                AssignmentParams.Item("@param_StockToSaleRatio") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExpOrDamageSettlement is a String, ExpiryDamageRateMode a Byte and
    ''' ExpiryDamageLessPercentage a Double. None of the three setters checks the others for
    ''' consistency.
    ''' </summary>
    Public Property ExpOrDamageSettlement() As String
        Get
            If Not IsAffected Then
                Return m_ExpOrDamageSettlement
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpOrDamageSettlement") Then
                    Throw New ExpressionFoundException("ExpOrDamageSettlement")
                End If
                m_ExpOrDamageSettlement = Value
                DirtyFields.Item("ExpOrDamageSettlement") = "ExpOrDamageSettlement"
                AssignmentParams.Item("@param_ExpOrDamageSettlement") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The class never sets ModifiedDate itself when another property changes. The field moves only
    ''' through this setter or a load. A "ModifiedDate" key staged by SetProperties reaches
    ''' AssignmentParams but not this field.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser are ordinary strings. No setter fills them in on its own,
    ''' so they hold only what a load or a caller put there.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Importeddate and IsImported are independent. Setting either leaves the other's field and
    ''' staged value unchanged.
    ''' </summary>
    Public Property Importeddate() As DateTime
        Get
            If Not IsAffected Then
                Return m_Importeddate
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw New ExpressionFoundException("Importeddate")
                End If
                m_Importeddate = Value
                DirtyFields.Item("Importeddate") = "Importeddate"
                AssignmentParams.Item("@param_Importeddate") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                End If
                m_IsImported = Value
                DirtyFields.Item("IsImported") = "IsImported"
                AssignmentParams.Item("@param_IsImported") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FileName is text only. Nothing here opens, checks or resolves a file by that name.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = Value
                DirtyFields.Item("FileName") = "FileName"
                AssignmentParams.Item("@param_FileName") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnHeaderInfo, GrnHeaderColWidth and GrnHeaderLockedCol are held as plain text. Nothing in
    ''' this class parses or checks their content, so no particular format is enforced here.
    ''' </summary>
    Public Property GrnHeaderInfo() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderInfo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderInfo") Then
                    Throw New ExpressionFoundException("GrnHeaderInfo")
                End If
                m_GrnHeaderInfo = Value
                DirtyFields.Item("GrnHeaderInfo") = "GrnHeaderInfo"
                AssignmentParams.Item("@param_GrnHeaderInfo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property GrnHeaderColWidth() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderColWidth
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderColWidth") Then
                    Throw New ExpressionFoundException("GrnHeaderColWidth")
                End If
                m_GrnHeaderColWidth = Value
                DirtyFields.Item("GrnHeaderColWidth") = "GrnHeaderColWidth"
                AssignmentParams.Item("@param_GrnHeaderColWidth") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property GrnHeaderLockedCol() As String
        Get
            If Not IsAffected Then
                Return m_GrnHeaderLockedCol
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnHeaderLockedCol") Then
                    Throw New ExpressionFoundException("GrnHeaderLockedCol")
                End If
                m_GrnHeaderLockedCol = Value
                DirtyFields.Item("GrnHeaderLockedCol") = "GrnHeaderLockedCol"
                AssignmentParams.Item("@param_GrnHeaderLockedCol") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing isActive changes only this flag. No other property is reset, and IsAffected is not
    ''' touched.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReturnAdjustmentMode and Purchasereturnmode are separate Integer properties. Neither setter
    ''' reads or changes the other.
    ''' </summary>
    Public Property ReturnAdjustmentMode() As Integer
        Get
            If Not IsAffected Then
                Return m_ReturnAdjustmentMode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjustmentMode") Then
                    Throw New ExpressionFoundException("ReturnAdjustmentMode")
                End If
                m_ReturnAdjustmentMode = Value
                DirtyFields.Item("ReturnAdjustmentMode") = "ReturnAdjustmentMode"
                AssignmentParams.Item("@param_ReturnAdjustmentMode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProdDiscAffectsCost, ProductDiscountAffectsMargin and Discountoption are three independent
    ''' Booleans. Setting one never changes another, and each spelling, abbreviated or full, is used
    ''' exactly in its own keys.
    ''' </summary>
    Public Property ProdDiscAffectsCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_ProdDiscAffectsCost
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProdDiscAffectsCost") Then
                    Throw New ExpressionFoundException("ProdDiscAffectsCost")
                End If
                m_ProdDiscAffectsCost = Value
                DirtyFields.Item("ProdDiscAffectsCost") = "ProdDiscAffectsCost"
                AssignmentParams.Item("@param_ProdDiscAffectsCost") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OverallDiscAffectsCost sits beside OverallDiscountAffectsMargin and OverallDiscountOption,
    ''' but each is stored and staged on its own. Note the shorter "OverallDisc" spelling in this
    ''' name and its keys.
    ''' </summary>
    Public Property OverallDiscAffectsCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscAffectsCost
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscAffectsCost") Then
                    Throw New ExpressionFoundException("OverallDiscAffectsCost")
                End If
                m_OverallDiscAffectsCost = Value
                DirtyFields.Item("OverallDiscAffectsCost") = "OverallDiscAffectsCost"
                AssignmentParams.Item("@param_OverallDiscAffectsCost") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only True or False can be held. Nothing in this class computes a margin from this flag.
    ''' </summary>
    Public Property MarginBasedOn() As Boolean
        Get
            If Not IsAffected Then
                Return m_MarginBasedOn
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginBasedOn") Then
                    Throw New ExpressionFoundException("MarginBasedOn")
                End If
                m_MarginBasedOn = Value
                DirtyFields.Item("MarginBasedOn") = "MarginBasedOn"
                AssignmentParams.Item("@param_MarginBasedOn") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeAffectCost and FreeAffectMargin are independent Booleans, each with its own field,
    ''' column and keys.
    ''' </summary>
    Public Property FreeAffectCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeAffectCost
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeAffectCost") Then
                    Throw New ExpressionFoundException("FreeAffectCost")
                End If
                m_FreeAffectCost = Value
                DirtyFields.Item("FreeAffectCost") = "FreeAffectCost"
                AssignmentParams.Item("@param_FreeAffectCost") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts 0 to 255 only. An Integer argument outside that range fails in the caller's
    ''' conversion before this setter runs, so the field and the staged values stay as they were.
    ''' </summary>
    Public Property ExpiryDamageRateMode() As Byte
        Get
            If Not IsAffected Then
                Return m_ExpiryDamageRateMode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageRateMode") Then
                    Throw New ExpressionFoundException("ExpiryDamageRateMode")
                End If
                m_ExpiryDamageRateMode = Value
                DirtyFields.Item("ExpiryDamageRateMode") = "ExpiryDamageRateMode"
                AssignmentParams.Item("@param_ExpiryDamageRateMode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No 0 to 100 range is enforced. Values such as 150 or -5 are stored and staged as given, as
    ''' for the other Double fields.
    ''' </summary>
    Public Property ExpiryDamageLessPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_ExpiryDamageLessPercentage
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDamageLessPercentage") Then
                    Throw New ExpressionFoundException("ExpiryDamageLessPercentage")
                End If
                m_ExpiryDamageLessPercentage = Value
                DirtyFields.Item("ExpiryDamageLessPercentage") = "ExpiryDamageLessPercentage"
                AssignmentParams.Item("@param_ExpiryDamageLessPercentage") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields.Item("OldCode") = "OldCode"
                AssignmentParams.Item("@param_OldCode") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, like ExpiryDamageRateMode: 0 to 255, with out-of-range arguments failing before the
    ''' setter is entered.
    ''' </summary>
    Public Property PurchaseLocation() As Byte
        Get
            If Not IsAffected Then
                Return m_PurchaseLocation
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseLocation") Then
                    Throw New ExpressionFoundException("PurchaseLocation")
                End If
                m_PurchaseLocation = Value
                DirtyFields.Item("PurchaseLocation") = "PurchaseLocation"
                AssignmentParams.Item("@param_PurchaseLocation") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintFormat is held as text and not interpreted anywhere in this class.
    ''' </summary>
    Public Property PrintFormat() As String
        Get
            If Not IsAffected Then
                Return m_PrintFormat
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintFormat") Then
                    Throw New ExpressionFoundException("PrintFormat")
                End If
                m_PrintFormat = Value
                DirtyFields.Item("PrintFormat") = "PrintFormat"
                AssignmentParams.Item("@param_PrintFormat") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property SupplierOrderLevel() As Integer
        Get
            If Not IsAffected Then
                Return m_SupplierOrderLevel
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierOrderLevel") Then
                    Throw New ExpressionFoundException("SupplierOrderLevel")
                End If
                m_SupplierOrderLevel = Value
                DirtyFields.Item("SupplierOrderLevel") = "SupplierOrderLevel"
                AssignmentParams.Item("@param_SupplierOrderLevel") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierOrderRatio is a String, unlike the Double StockToSaleRatio, so no numeric parsing
    ''' takes place and any text is accepted. SupplierOrderLevel beside it is an Integer, set
    ''' independently.
    ''' </summary>
    Public Property SupplierOrderRatio() As String
        Get
            If Not IsAffected Then
                Return m_SupplierOrderRatio
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierOrderRatio") Then
                    Throw New ExpressionFoundException("SupplierOrderRatio")
                End If
                m_SupplierOrderRatio = Value
                DirtyFields.Item("SupplierOrderRatio") = "SupplierOrderRatio"
                AssignmentParams.Item("@param_SupplierOrderRatio") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property FreeAffectMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeAffectMargin
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeAffectMargin") Then
                    Throw New ExpressionFoundException("FreeAffectMargin")
                End If
                m_FreeAffectMargin = Value
                DirtyFields.Item("FreeAffectMargin") = "FreeAffectMargin"
                AssignmentParams.Item("@param_FreeAffectMargin") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property DlNumber1() As String
        Get
            If Not IsAffected Then
                Return m_DlNumber1
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DlNumber1") Then
                    Throw New ExpressionFoundException("DlNumber1")
                End If
                m_DlNumber1 = Value
                DirtyFields.Item("DlNumber1") = "DlNumber1"
                AssignmentParams.Item("@param_DlNumber1") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IssueSeriesName and LastIssueNo are set independently. Changing the series name neither
    ''' resets nor checks LastIssueNo.
    ''' </summary>
    Public Property IssueSeriesName() As String
        Get
            If Not IsAffected Then
                Return m_IssueSeriesName
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssueSeriesName") Then
                    Throw New ExpressionFoundException("IssueSeriesName")
                End If
                m_IssueSeriesName = Value
                DirtyFields.Item("IssueSeriesName") = "IssueSeriesName"
                AssignmentParams.Item("@param_IssueSeriesName") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Integer, including one lower than the current value. Nothing keeps
    ''' the number increasing.
    ''' </summary>
    Public Property LastIssueNo() As Integer
        Get
            If Not IsAffected Then
                Return m_LastIssueNo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastIssueNo") Then
                    Throw New ExpressionFoundException("LastIssueNo")
                End If
                m_LastIssueNo = Value
                DirtyFields.Item("LastIssueNo") = "LastIssueNo"
                AssignmentParams.Item("@param_LastIssueNo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' As a Double, an amount such as 0.1 is held as the nearest binary fraction, so a decimal
    ''' amount is not always held exactly.
    ''' </summary>
    Public Property MrpToleranceAmt() As Double
        Get
            If Not IsAffected Then
                Return m_MrpToleranceAmt
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MrpToleranceAmt") Then
                    Throw New ExpressionFoundException("MrpToleranceAmt")
                End If
                m_MrpToleranceAmt = Value
                DirtyFields.Item("MrpToleranceAmt") = "MrpToleranceAmt"
                AssignmentParams.Item("@param_MrpToleranceAmt") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property MrpNegativeToleranceAmt() As Double
        Get
            If Not IsAffected Then
                Return m_MrpNegativeToleranceAmt
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MrpNegativeToleranceAmt") Then
                    Throw New ExpressionFoundException("MrpNegativeToleranceAmt")
                End If
                m_MrpNegativeToleranceAmt = Value
                DirtyFields.Item("MrpNegativeToleranceAmt") = "MrpNegativeToleranceAmt"
                AssignmentParams.Item("@param_MrpNegativeToleranceAmt") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterId
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                m_MasterId = Value
                DirtyFields.Item("MasterId") = "MasterId"
                AssignmentParams.Item("@param_MasterId") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A flag only. No price is adjusted in this class when it is set or loaded.
    ''' </summary>
    Public Property PurchasePriceInclExiseDuty() As Boolean
        Get
            If Not IsAffected Then
                Return m_PurchasePriceInclExiseDuty
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePriceInclExiseDuty") Then
                    Throw New ExpressionFoundException("PurchasePriceInclExiseDuty")
                End If
                m_PurchasePriceInclExiseDuty = Value
                DirtyFields.Item("PurchasePriceInclExiseDuty") = "PurchasePriceInclExiseDuty"
                AssignmentParams.Item("@param_PurchasePriceInclExiseDuty") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property OverallDiscountAffectsMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_OverallDiscountAffectsMargin
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscountAffectsMargin") Then
                    Throw New ExpressionFoundException("OverallDiscountAffectsMargin")
                End If
                m_OverallDiscountAffectsMargin = Value
                DirtyFields.Item("OverallDiscountAffectsMargin") = "OverallDiscountAffectsMargin"
                AssignmentParams.Item("@param_OverallDiscountAffectsMargin") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CSTAffectCost, CSTAffectMargin and the Byte CSTComputation are stored separately. No setter
    ''' checks one against the others.
    ''' </summary>
    Public Property CSTAffectCost() As Boolean
        Get
            If Not IsAffected Then
                Return m_CSTAffectCost
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTAffectCost") Then
                    Throw New ExpressionFoundException("CSTAffectCost")
                End If
                m_CSTAffectCost = Value
                DirtyFields.Item("CSTAffectCost") = "CSTAffectCost"
                AssignmentParams.Item("@param_CSTAffectCost") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property CSTAffectMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_CSTAffectMargin
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTAffectMargin") Then
                    Throw New ExpressionFoundException("CSTAffectMargin")
                End If
                m_CSTAffectMargin = Value
                DirtyFields.Item("CSTAffectMargin") = "CSTAffectMargin"
                AssignmentParams.Item("@param_CSTAffectMargin") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, like ExpiryDamageRateMode: 0 to 255. A negative Integer argument also overflows,
    ''' because Byte is unsigned.
    ''' </summary>
    Public Property CSTComputation() As Byte
        Get
            If Not IsAffected Then
                Return m_CSTComputation
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTComputation") Then
                    Throw New ExpressionFoundException("CSTComputation")
                End If
                m_CSTComputation = Value
                DirtyFields.Item("CSTComputation") = "CSTComputation"
                AssignmentParams.Item("@param_CSTComputation") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property ProductDiscountAffectsMargin() As Boolean
        Get
            If Not IsAffected Then
                Return m_ProductDiscountAffectsMargin
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountAffectsMargin") Then
                    Throw New ExpressionFoundException("ProductDiscountAffectsMargin")
                End If
                m_ProductDiscountAffectsMargin = Value
                DirtyFields.Item("ProductDiscountAffectsMargin") = "ProductDiscountAffectsMargin"
                AssignmentParams.Item("@param_ProductDiscountAffectsMargin") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property ContactPerson1PhoneNo() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson1PhoneNo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson1PhoneNo") Then
                    Throw New ExpressionFoundException("ContactPerson1PhoneNo")
                End If
                m_ContactPerson1PhoneNo = Value
                DirtyFields.Item("ContactPerson1PhoneNo") = "ContactPerson1PhoneNo"
                AssignmentParams.Item("@param_ContactPerson1PhoneNo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
    Public Property ContactPerson2PhoneNo() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson2PhoneNo
            End If
            Throw New NoCurrentSupplierException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson2PhoneNo") Then
                    Throw New ExpressionFoundException("ContactPerson2PhoneNo")
                End If
                m_ContactPerson2PhoneNo = Value
                DirtyFields.Item("ContactPerson2PhoneNo") = "ContactPerson2PhoneNo"
                AssignmentParams.Item("@param_ContactPerson2PhoneNo") = Value
            Else
                Throw New NoCurrentSupplierException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' This constructor takes no Condition. Both constructors end with Table set to "Suppliers",
    ''' whichever one a derived class calls.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection is already typed IDbConnection, so the CType changes nothing at run time. A
        ' Transaction left at its default arrives here as Nothing and is passed on unchanged.
        MyBase.New(CType(Connection, System.Data.IDbConnection), Transaction)
        ' Visual Basic requires MyBase.New to be the first statement, so Table is set only after
        ' the base constructor has returned. Anything the base constructor does with Table sees
        ' its earlier value, not "Suppliers".
        Me.Table = "Suppliers"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base constructor unchanged, together with the
    ''' connection and transaction. IsLockRequired defaults to False and Transaction defaults to
    ''' Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed on exactly as received. This class neither reads, checks nor alters
        ' it.
        MyBase.New(Condition, CType(Connection, System.Data.IDbConnection), Transaction, IsLockRequired)
        ' Set after MyBase.New for the same reason as in the other constructor, so the base
        ' constructor's work runs before Table holds "Suppliers".
        Me.Table = "Suppliers"
    End Sub

    ''' <summary>
    ''' Copies the current row of the reader into the member fields, so the reader must already be
    ''' positioned on a row. Columns are found by name, so their order in the result set does not
    ''' matter, but every name used here must be present. GetOrdinal throws for a missing name,
    ''' which stops the copy part-way with the earlier fields already changed. A NULL column is
    ''' skipped, so its field keeps whatever it held before. On a new object that is the type
    ''' default: Nothing for strings, 0, False, or DateTime.MinValue. If the same object is loaded
    ''' again, it is the value from the earlier load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column name is resolved twice, once for the NULL test and once for the read. Both
        ' calls return the same ordinal for the same name, so the test and the read concern the
        ' same column.
        Try
            ' Only the m_ fields are written and the IsAffected guard is not checked. DirtyFields
            ' and AssignmentParams are left as they are, so loading neither marks fields dirty nor
            ' drops changes staged before the load. Overridable so that a derived class can read
            ' its own extra columns. An override that still wants these fields must call
            ' MyBase.SetFieldValuesToFieldMembers.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' CType on the boxed column value follows Visual Basic conversion rules rather
                ' than a plain cast, so a column of another type is converted instead of rejected;
                ' a numeric column, for example, arrives as its text.
                m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliername")) Then
                m_Suppliername = CType(Reader.GetValue(Reader.GetOrdinal("Suppliername")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
                ' A NULL here leaves the field at its previous value, which on a fresh object is
                ' DateTime.MinValue, not the current date.
                m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), DateTime)
            End If
            ' No trimming is done. Any padding the reader returns for a fixed-width text column
            ' stays in the field and in later reads.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                ' Visual Basic conversion to Integer rounds a fractional value to the nearest even
                ' whole number instead of cutting it off: a stored 2.5 loads as 2 and 3.5 loads as
                ' 4. A value beyond the Integer range throws OverflowException and ends the load
                ' at this column.
                m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
            End If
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tradediscount")) Then
                ' A Double or Decimal column is narrowed to Single, which keeps about seven
                ' significant digits: a stored 12.3456789 loads as about 12.34568.
                m_Tradediscount = CType(Reader.GetValue(Reader.GetOrdinal("Tradediscount")), Single)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creditdays")) Then
                ' Int16 holds -32768 to 32767. A larger stored value throws OverflowException and
                ' ends the load here, with the fields before it already filled. Fractional values
                ' round to even, as they do for Integer.
                m_Creditdays = CType(Reader.GetValue(Reader.GetOrdinal("Creditdays")), Int16)
            End If
            ' A text column is parsed first and then range-checked, so "40000" parses as a number
            ' but then overflows Int16 and ends the load here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentofweek")) Then
                m_Paymentofweek = CType(Reader.GetValue(Reader.GetOrdinal("Paymentofweek")), Int16)
            End If
            ' Under Visual Basic rules, a bit column loaded into this Integer field converts True
            ' to -1, not 1, and False to 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliertype")) Then
                m_Suppliertype = CType(Reader.GetValue(Reader.GetOrdinal("Suppliertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountoption")) Then
                ' A bit column arrives as Boolean. A numeric column converts with zero as False
                ' and any other value as True.
                m_Discountoption = CType(Reader.GetValue(Reader.GetOrdinal("Discountoption")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscountOption")) Then
                m_OverallDiscountOption = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscountOption")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentmode")) Then
                m_Paymentmode = CType(Reader.GetValue(Reader.GetOrdinal("Paymentmode")), String)
            End If
            ' A Decimal 0.1 becomes the nearest Single, which reads back as 0.100000001490116 once
            ' widened to Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productdiscount")) Then
                m_Productdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Productdiscount")), Single)
            End If
            ' A text column is parsed, so "12" loads as 12. Text that is not a number, such as
            ' "12a", throws InvalidCastException and ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Accounttype")) Then
                m_Accounttype = CType(Reader.GetValue(Reader.GetOrdinal("Accounttype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Leadtime")) Then
                ' Int16 follows the same Boolean rule as Integer: a bit column holding True loads
                ' as -1.
                m_Leadtime = CType(Reader.GetValue(Reader.GetOrdinal("Leadtime")), Int16)
            End If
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
                ' A text column holding "True" or "False" parses to that value, and numeric text
                ' such as "0" also converts. Other text throws InvalidCastException.
                m_Placeorder = CType(Reader.GetValue(Reader.GetOrdinal("Placeorder")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
                m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Int16)
            End If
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("Vatdealertype")) Then
                m_Vatdealertype = CType(Reader.GetValue(Reader.GetOrdinal("Vatdealertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Universalsuppliercode")) Then
                m_Universalsuppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Universalsuppliercode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reworkpurchaseprice")) Then
                m_Reworkpurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Reworkpurchaseprice")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasereturnmode")) Then
                m_Purchasereturnmode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasereturnmode")), Integer)
            End If
            ' A fractional stored percentage is rounded to a whole number: 2.75 loads as 3, and
            ' 12.5 loads as 12 under round-to-even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasereturnpercentage")) Then
                m_Purchasereturnpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Purchasereturnpercentage")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Calculatetaxforfree")) Then
                m_Calculatetaxforfree = CType(Reader.GetValue(Reader.GetOrdinal("Calculatetaxforfree")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliertoleranceinpercentage")) Then
                ' A Decimal column converts to Double, which keeps about 15 to 16 significant
                ' digits; digits beyond that are lost on load.
                m_Suppliertoleranceinpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Suppliertoleranceinpercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrdCitycode")) Then
                m_OrdCitycode = CType(Reader.GetValue(Reader.GetOrdinal("OrdCitycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Inceptiondate")) Then
                ' A text column is parsed as a date under the current culture, so the same text
                ' can load as different dates under different culture settings. A numeric column
                ' or unreadable text throws InvalidCastException.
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
            ' A Single column widens to Double exactly but keeps its binary error, so a stored
            ' Single 0.1 loads as 0.100000001490116.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockToSaleRatio")) Then
                m_StockToSaleRatio = CType(Reader.GetValue(Reader.GetOrdinal("StockToSaleRatio")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpOrDamageSettlement")) Then
                m_ExpOrDamageSettlement = CType(Reader.GetValue(Reader.GetOrdinal("ExpOrDamageSettlement")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                ' The value is copied as the reader returns it. No time-zone adjustment is
                ' applied.
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then
                m_Importeddate = CType(Reader.GetValue(Reader.GetOrdinal("Importeddate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            End If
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
                ' Byte holds 0 to 255, so a negative or larger stored value throws
                ' OverflowException here.
                m_ExpiryDamageRateMode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageRateMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDamageLessPercentage")) Then
                m_ExpiryDamageLessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDamageLessPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseLocation")) Then
                ' For unsigned Byte, Visual Basic converts Boolean True to 255, so a bit column
                ' holding True loads as 255 and False as 0.
                m_PurchaseLocation = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseLocation")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then
                m_PrintFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintFormat")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierOrderLevel")) Then
                m_SupplierOrderLevel = CType(Reader.GetValue(Reader.GetOrdinal("SupplierOrderLevel")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierOrderRatio")) Then
                m_SupplierOrderRatio = CType(Reader.GetValue(Reader.GetOrdinal("SupplierOrderRatio")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeAffectMargin")) Then
                m_FreeAffectMargin = CType(Reader.GetValue(Reader.GetOrdinal("FreeAffectMargin")), Boolean)
            End If
            ' Read from column "DlNumber1", which is not the "Dlnumber" column read earlier. The
            ' two fields are never filled from the same value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DlNumber1")) Then
                m_DlNumber1 = CType(Reader.GetValue(Reader.GetOrdinal("DlNumber1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssueSeriesName")) Then
                m_IssueSeriesName = CType(Reader.GetValue(Reader.GetOrdinal("IssueSeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNo")) Then
                ' Round-to-even applies here too: a stored 7.5 becomes 8 and 6.5 becomes 6.
                m_LastIssueNo = CType(Reader.GetValue(Reader.GetOrdinal("LastIssueNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MrpToleranceAmt")) Then
                ' A Decimal amount converts to the nearest Double. 12.50 is exact, because .5 is a
                ' binary fraction, while 12.10 is held only approximately.
                m_MrpToleranceAmt = CType(Reader.GetValue(Reader.GetOrdinal("MrpToleranceAmt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MrpNegativeToleranceAmt")) Then
                m_MrpNegativeToleranceAmt = CType(Reader.GetValue(Reader.GetOrdinal("MrpNegativeToleranceAmt")), Double)
            End If
            ' A bigint value above 2147483647 throws OverflowException here. MasterId and every
            ' column after it keep their previous values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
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
                m_CSTComputation = CType(Reader.GetValue(Reader.GetOrdinal("CSTComputation")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAffectsMargin")) Then
                m_ProductDiscountAffectsMargin = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAffectsMargin")), Boolean)
            End If
            ' These two columns are read last. If any earlier column throws, they keep their
            ' previous values while the fields before the failure already hold the new row's data.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson1PhoneNo")) Then
                m_ContactPerson1PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson1PhoneNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson2PhoneNo")) Then
                m_ContactPerson2PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson2PhoneNo")), String)
            End If

        Catch ex As Exception
            ' Any failure, including a missing column or an overflowing conversion, goes to the
            ' caller. Fields assigned before the failing column keep their new values, so the
            ' object can hold part of one row.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Stages a batch of column values by name without going through the property setters. Unlike a
    ''' setter, it never checks IsAffected or ExpressionParams and never writes the m_ member
    ''' fields. After a call, the property getters and GetProperties still return the values loaded
    ''' or set earlier, not the staged ones. Keys are not checked against the properties of this
    ''' class, so any name is accepted and marked dirty. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        ' A PropertyTable of Nothing makes the For Each throw NullReferenceException before any
        ' key is staged, and the Catch passes it on.
        Try
            ' Each key is read into a String variable. Nothing is checked against the properties
            ' of this class, so a misspelled name is staged just as a correct one is.
            For Each PropertyName In PropertyTable.Keys
                ' This dirty-field key keeps any spaces in the name as given, while the parameter
                ' key below has them removed. A setter uses the bare property name for both keys.
                ' The concatenation with empty strings yields the same text as PropertyName.
                Me.DirtyFields(PropertyName) = "" & PropertyName & ""
                ' The parameter key is "@param_" plus the name with every space removed, which is
                ' the key a setter uses for the same property: "Supplier name" becomes
                ' "@param_Suppliername". Only the space character is removed, so tabs or other
                ' whitespace stay in the key. Values are staged as given, with no conversion to
                ' the property's type, so a DBNull or a value of another type can be staged here
                ' where a setter would not allow it. Two keys that become the same after removal,
                ' such as "Supplier name" and "Suppliername", leave whichever value the Hashtable
                ' yields last, and Hashtable enumeration order is not defined.
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            ' A failure part-way leaves the keys handled before it already staged in DirtyFields
            ' and AssignmentParams.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the current values of the properties named by the keys of PropertyTable; the
    ''' incoming values are ignored and replaced. Results reach the caller through the same
    ''' Hashtable object, which is changed in place. Spaces in a key are ignored when finding the
    ''' property, but each result is stored back under the caller's original key. An empty table
    ''' comes back unchanged.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim pi As Reflection.PropertyInfo
        Dim objType As System.Type
        ' A new TempTable is made on every call, so the copy always starts empty and is discarded
        ' when the method returns.
        Dim TempTable As New Hashtable

        Try
            ' GetType returns the runtime class, so the lookup also covers public properties that
            ' a derived class adds.
            objType = Me.GetType

            ' Assigning PropertyTable(PropertyName) while a For Each walks PropertyTable.Keys
            ' would change the Hashtable under its own enumerator, and the next loop step would
            ' throw InvalidOperationException. Copying the entries into TempTable first lets the
            ' second loop walk the copy while it writes results back into the caller's table, so
            ' keep the two loops separate. Add cannot fail on a duplicate here because a
            ' Hashtable's own keys are already unique.
            For Each PropertyName In PropertyTable.Keys
                ' A Hashtable accepts Nothing as a value, so a key whose caller value is Nothing
                ' is copied like any other.
                TempTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            ' Hashtable enumeration order is not defined. When an unknown name aborts the loop,
            ' which keys are already filled does not follow the order in which the caller added
            ' them.
            For Each PropertyName In TempTable.Keys
                ' Type.GetProperty(String) matches public properties only and is case-sensitive.
                ' The key, once spaces are removed, must therefore match the declared name
                ' exactly: "isActive" finds the property, while "IsActive" or "isactive" does not.
                pi = objType.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty searches the runtime type and its base classes, so a key can also
                ' match a public property declared on GenericWrapper, not only the supplier
                ' columns. If a derived class declares a second public property with the same
                ' name, GetProperty can raise AmbiguousMatchException. The Catch passes that on in
                ' place of PropertyNotFoundException.
                If Not pi Is Nothing Then
                    ' The value is read through the property getter, so the IsAffected guard
                    ' applies here too. An exception thrown inside a getter reaches the caller
                    ' wrapped in a TargetInvocationException, not as NoCurrentSupplierException
                    ' itself. The getter returns the member field, so a name staged through
                    ' SetProperties reads back the field's value, not the staged one.
                    PropertyTable(PropertyName) = pi.GetValue(Me, Nothing)
                Else
                    ' An unknown name aborts the whole call, but keys handled earlier in the loop
                    ' have already been overwritten in the caller's table. After this exception
                    ' the table therefore holds a mix of fetched values and the caller's
                    ' originals. The message and arguments carry the name with spaces removed. The
                    ' type name given is always "Supplier", even when the object is a derived
                    ' type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Supplier", Replace(PropertyName, " ", ""), "Supplier")
                End If
            Next

        Catch ex As Exception
            ' Any failure, including PropertyNotFoundException, leaves the caller's table partly
            ' filled with values fetched before the failing key.
            Throw ex
        End Try
    End Sub
End Class
