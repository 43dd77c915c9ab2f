Imports Fennoren


''' <summary>
''' Base record for one row of TillInformation. Each column has a private field, a public property
''' and a block in SetFieldValuesToFieldMembers. The property name, DirtyFields key, parameter
''' suffix, reader column name and ExpressionFoundException text are all the same string, so adding
''' or renaming a column means changing every one of them together. Because the class is MustInherit
''' and its constructors are protected, only a derived class can be created.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTillInformation
    Inherits GenericWrapper

#Region "Fields"
    ''' <summary>
    ''' Each field holds the last value loaded or set, and none is derived from another. A field
    ''' never loaded or set, or loaded from a NULL column, holds its type default: 0 for numbers,
    ''' False for Booleans, Nothing for strings, and Date.MinValue for dates. These cannot be told
    ''' apart from a stored zero or False.
    ''' </summary>
    Private m_ShiftNumber As Integer
    ''' <summary>
    ''' TerminalNumber is a second Integer next to ShiftNumber. The class never combines the two
    ''' into a key, and the setters and the loader treat neither of them specially.
    ''' </summary>
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' m_UserName and m_CashDenomination are the only String fields. Their getters are therefore
    ''' the only ones that can return Nothing; every other getter returns a value type.
    ''' </summary>
    Private m_UserName As String
    ''' <summary>
    ''' The start and end of a shift are held in four separate Date fields, each read from its own
    ''' column. Any link between m_StartDate and m_StartTime, or between m_EndDate and m_EndTime, is
    ''' up to the caller.
    ''' </summary>
    Private m_StartDate As Date
    Private m_StartTime As Date
    Private m_EndDate As Date
    Private m_EndTime As Date
    ''' <summary>
    ''' From here on, amounts are Double and counts are Integer. That split decides which conversion
    ''' the loader applies to each column: CDbl for amounts and CInt for counts.
    ''' </summary>
    Private m_OpeningBalance As Double
    ''' <summary>
    ''' m_Status and m_IsCashier are the only Boolean fields, and the only ones the loader reads
    ''' with CBool.
    ''' </summary>
    Private m_Status As Boolean
    Private m_IsCashier As Boolean
    Private m_CashInHand As Double
    Private m_TotalCashPickup As Double
    Private m_CashSales As Double
    Private m_CreditSales As Double
    Private m_CardSales As Double
    Private m_CouponSales As Double
    Private m_CashPayments As Double
    Private m_CashReceipts As Double
    Private m_ChequePayments As Double
    Private m_ChequeReceipts As Double
    Private m_CardPayments As Double
    Private m_CardReceipts As Double
    Private m_DDPayments As Double
    Private m_DDReceipts As Double
    Private m_OtherPayments As Double
    Private m_OtherReceipts As Double
    Private m_PettyCashIn As Double
    Private m_PettyCashOut As Double
    Private m_TotalCoupons As Integer
    Private m_TotalCards As Integer
    Private m_TotalCheques As Integer
    Private m_TotalDD As Integer
    Private m_DeclarationTime As Date
    Private m_CashDenomination As String
    ''' <summary>
    ''' The remitted group pairs Double value fields with Integer count fields: m_CardValueRemitted
    ''' with m_CardsRemitted, m_CouponValueRemitted with m_CouponsRemitted, m_ChequeValueRemitted
    ''' with m_ChequesRemitted, and m_DDValueRemitted with m_DDRemitted. m_CashRemitted has a value
    ''' field and no count field.
    ''' </summary>
    Private m_CashRemitted As Double
    Private m_CardValueRemitted As Double
    Private m_CouponValueRemitted As Double
    Private m_ChequeValueRemitted As Double
    Private m_DDValueRemitted As Double
    Private m_CardsRemitted As Integer
    Private m_CouponsRemitted As Integer
    Private m_ChequesRemitted As Integer
    Private m_DDRemitted As Integer
    ''' <summary>
    ''' m_ChequeSales is declared after the remitted group, away from the other sales fields. The
    ''' loader follows declaration order, but it finds each column by name, so this position has no
    ''' effect on loading.
    ''' </summary>
    Private m_ChequeSales As Double
    Private m_GiftVouchersSales As Double
    ''' <summary>
    ''' m_GiftsRemitted is the Integer count for the gift voucher group and m_GiftsValueRemitted its
    ''' Double amount. Their prefix is "Gifts", while the sales field is spelled GiftVouchersSales.
    ''' </summary>
    Private m_GiftsRemitted As Integer
    Private m_GiftsValueRemitted As Double
    Private m_CCNSales As Double
    ''' <summary>
    ''' The CCN group has a sales amount, an Integer remitted count, a Double remitted value and,
    ''' further down, a return amount. Each has its own field and its own column.
    ''' </summary>
    Private m_CCNRemitted As Integer
    Private m_CCNValueRemitted As Double
    Private m_UnSettledBills As Integer
    Private m_UnSettledBillsValue As Double
    Private m_GiftCardsSales As Double
    Private m_GiftCardsRemitted As Integer
    Private m_GiftCardsValueRemitted As Double
    Private m_PointsSales As Double
    Private m_PointsValueRemitted As Double
    Private m_CashSalesReturn As Double
    Private m_CreditSalesReturn As Double
    Private m_CCNSalesReturn As Double
    Private m_Refund As Double
    Private m_PrevShiftSettledBills As Integer
    Private m_PrevShiftSettledBillsValue As Double
    Private m_AdvanceAmount As Double
#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property in this class follows this pattern. The getter throws
    ''' NoCurrentTillInformationException while IsAffected is True, so no value can be read from a
    ''' record in that state. The setter refuses in the same state. It then refuses a field that
    ''' already has an entry in ExpressionParams, so through the setters a field gets either a plain
    ''' value or an expression, never both.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            ' Each getter checks IsAffected again on every read instead of remembering an earlier
            ' result. A value readable a moment ago can therefore throw on the next read,
            ' depending on what IsAffected returns at that time. Nothing in this class sets
            ' IsAffected.
            If Not IsAffected Then
                Return m_ShiftNumber
            Else
                ' Throwing here, instead of returning the type default, means a caller cannot read
                ' 0 from this state and take it for a real ShiftNumber.
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. In that state,
            ' NoCurrentTillInformationException is therefore what the caller gets, even when an
            ' expression is also queued for this field.
            If Not IsAffected Then
                ' The check looks up the parameter key, not the field name. It therefore relies on
                ' ExpressionParams using the same "@param_" plus property name spelling.
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    ' The throw comes before any assignment. A refused set leaves m_ShiftNumber,
                    ' DirtyFields and AssignmentParams exactly as they were, so nothing is left
                    ' half done.
                    Throw New ExpressionFoundException("ShiftNumber")
                Else
                    ' The field, DirtyFields and AssignmentParams are updated together, so the
                    ' getter returns the value that is queued. Assigning the value the field
                    ' already holds still marks it dirty, because the setter makes no comparison.
                    m_ShiftNumber = Value
                    ' The dirty key is the bare property name, and the parameter key is "@param_"
                    ' plus that same name. SetProperties builds the same parameter key when the
                    ' name has no spaces.
                    DirtyFields.Item("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserName accepts Nothing and empty strings as given. No trimming or length check is made
    ''' here.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing passes the ExpressionParams check like any other value. It is stored in
            ' m_UserName and queued under "@param_UserName", and the getter then returns Nothing,
            ' the same as on an object that was never loaded or set.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StartDate and StartTime are separate Date values, and setting one never changes the other.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            If Not IsAffected Then
                Return m_StartDate
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            ' The whole Date is stored and queued, time of day included. A StartDate given with
            ' 14:30 keeps 14:30 here, just as the loader keeps the time part it reads.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartDate") Then
                    Throw New ExpressionFoundException("StartDate")
                Else
                    m_StartDate = Value
                    DirtyFields.Item("StartDate") = "StartDate"
                    AssignmentParams("@param_StartDate") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property StartTime() As Date
        Get
            If Not IsAffected Then
                Return m_StartTime
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            ' A Visual Basic time-only literal such as #2:30:00 PM# carries the date part
            ' 1/1/0001. StartTime stores and returns it unchanged, so that date part is queued
            ' with the time.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartTime") Then
                    Throw New ExpressionFoundException("StartTime")
                Else
                    m_StartTime = Value
                    DirtyFields.Item("StartTime") = "StartTime"
                    AssignmentParams("@param_StartTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' EndDate and EndTime are independent of the start values. Nothing here checks that the end
    ''' falls after the start.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            If Not IsAffected Then
                Return m_EndDate
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            ' The expression check looks only at "@param_EndDate". A queued expression for EndTime
            ' therefore does not block setting EndDate, and an expression on EndDate does not
            ' block EndTime, because each field has its own parameter key.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EndDate") Then
                    Throw New ExpressionFoundException("EndDate")
                Else
                    m_EndDate = Value
                    DirtyFields.Item("EndDate") = "EndDate"
                    AssignmentParams("@param_EndDate") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property EndTime() As Date
        Get
            If Not IsAffected Then
                Return m_EndTime
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EndTime") Then
                    Throw New ExpressionFoundException("EndTime")
                Else
                    m_EndTime = Value
                    DirtyFields.Item("EndTime") = "EndTime"
                    AssignmentParams("@param_EndTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amounts are Double throughout, and no range check is made. A negative OpeningBalance is
    ''' stored and queued as given.
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not IsAffected Then
                Return m_OpeningBalance
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            ' With no range check, Double.NaN or an infinity would pass this setter and be stored
            ' and queued like any ordinary amount. Whether the save accepts such a value is
            ' decided outside this class.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw New ExpressionFoundException("OpeningBalance")
                Else
                    ' Worked example: OpeningBalance 0.1 plus a CashSales of 0.2, added in caller
                    ' code, gives 0.30000000000000004 and not 0.3, because both are Double.
                    ' Comparisons against an exact total need a tolerance or rounding.
                    m_OpeningBalance = Value
                    DirtyFields.Item("OpeningBalance") = "OpeningBalance"
                    AssignmentParams("@param_OpeningBalance") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a load with a NULL column, Status keeps False, the same as a stored False. IsCashier
    ''' behaves the same way.
    ''' </summary>
    Public Property Status() As Boolean
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Only Boolean values reach this setter, so a set Status is always exactly True or
            ' False. The looser CBool rules for numbers and text apply only when a row is loaded.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    DirtyFields.Item("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property IsCashier() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsCashier
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsCashier") Then
                    Throw New ExpressionFoundException("IsCashier")
                Else
                    m_IsCashier = Value
                    DirtyFields.Item("IsCashier") = "IsCashier"
                    AssignmentParams("@param_IsCashier") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CashInHand is stored, not computed. Changing sales, pickups or petty cash leaves it as it
    ''' was: raising CashSales from 100 to 150 does not move CashInHand.
    ''' </summary>
    Public Property CashInHand() As Double
        Get
            If Not IsAffected Then
                Return m_CashInHand
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashInHand") Then
                    Throw New ExpressionFoundException("CashInHand")
                Else
                    m_CashInHand = Value
                    DirtyFields.Item("CashInHand") = "CashInHand"
                    AssignmentParams("@param_CashInHand") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalCashPickup is a plain stored Double. Nothing here subtracts it from CashInHand or
    ''' CashSales, so recording a pickup of 50 changes neither of those values.
    ''' </summary>
    Public Property TotalCashPickup() As Double
        Get
            If Not IsAffected Then
                Return m_TotalCashPickup
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCashPickup") Then
                    Throw New ExpressionFoundException("TotalCashPickup")
                Else
                    m_TotalCashPickup = Value
                    DirtyFields.Item("TotalCashPickup") = "TotalCashPickup"
                    AssignmentParams("@param_TotalCashPickup") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked example: after a load with CashSales 100, SetProperties with {"CashSales": 150}
    ''' queues 150, but this getter still returns 100 because the field was never written. Setting
    ''' this property to 150 instead makes the field and the queued value agree.
    ''' </summary>
    Public Property CashSales() As Double
        Get
            If Not IsAffected Then
                Return m_CashSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashSales") Then
                    Throw New ExpressionFoundException("CashSales")
                Else
                    m_CashSales = Value
                    DirtyFields.Item("CashSales") = "CashSales"
                    AssignmentParams("@param_CashSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreditSales is not added into CashSales or into any total held by this class. A credit
    ''' amount of 40 shows up only in this field and in its own queued parameter.
    ''' </summary>
    Public Property CreditSales() As Double
        Get
            If Not IsAffected Then
                Return m_CreditSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditSales") Then
                    Throw New ExpressionFoundException("CreditSales")
                Else
                    m_CreditSales = Value
                    DirtyFields.Item("CreditSales") = "CreditSales"
                    AssignmentParams("@param_CreditSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CardSales holds an amount, while TotalCards holds an Integer count. Setting CardSales to 250
    ''' leaves TotalCards at whatever it already held, and the reverse holds as well.
    ''' </summary>
    Public Property CardSales() As Double
        Get
            If Not IsAffected Then
                Return m_CardSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardSales") Then
                    Throw New ExpressionFoundException("CardSales")
                Else
                    m_CardSales = Value
                    DirtyFields.Item("CardSales") = "CardSales"
                    AssignmentParams("@param_CardSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CouponSales() As Double
        Get
            If Not IsAffected Then
                Return m_CouponSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponSales") Then
                    Throw New ExpressionFoundException("CouponSales")
                Else
                    m_CouponSales = Value
                    DirtyFields.Item("CouponSales") = "CouponSales"
                    AssignmentParams("@param_CouponSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Payments and receipts come in separate Double pairs for cash, cheque, card, DD and other,
    ''' each with its own dirty key. Any net figure is left to the caller: CashReceipts 80 less
    ''' CashPayments 30 gives 50, and nothing here stores that 50.
    ''' </summary>
    Public Property CashPayments() As Double
        Get
            If Not IsAffected Then
                Return m_CashPayments
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashPayments") Then
                    Throw New ExpressionFoundException("CashPayments")
                Else
                    m_CashPayments = Value
                    DirtyFields.Item("CashPayments") = "CashPayments"
                    AssignmentParams("@param_CashPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CashReceipts() As Double
        Get
            If Not IsAffected Then
                Return m_CashReceipts
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashReceipts") Then
                    Throw New ExpressionFoundException("CashReceipts")
                Else
                    m_CashReceipts = Value
                    DirtyFields.Item("CashReceipts") = "CashReceipts"
                    AssignmentParams("@param_CashReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property ChequePayments() As Double
        Get
            If Not IsAffected Then
                Return m_ChequePayments
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequePayments") Then
                    Throw New ExpressionFoundException("ChequePayments")
                Else
                    m_ChequePayments = Value
                    DirtyFields.Item("ChequePayments") = "ChequePayments"
                    AssignmentParams("@param_ChequePayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property ChequeReceipts() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeReceipts
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeReceipts") Then
                    Throw New ExpressionFoundException("ChequeReceipts")
                Else
                    m_ChequeReceipts = Value
                    DirtyFields.Item("ChequeReceipts") = "ChequeReceipts"
                    AssignmentParams("@param_ChequeReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CardPayments, CardReceipts, CardSales and CardValueRemitted are four independent card
    ''' amounts. Any one of them can be set without moving the others.
    ''' </summary>
    Public Property CardPayments() As Double
        Get
            If Not IsAffected Then
                Return m_CardPayments
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardPayments") Then
                    Throw New ExpressionFoundException("CardPayments")
                Else
                    m_CardPayments = Value
                    DirtyFields.Item("CardPayments") = "CardPayments"
                    AssignmentParams("@param_CardPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CardReceipts() As Double
        Get
            If Not IsAffected Then
                Return m_CardReceipts
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardReceipts") Then
                    Throw New ExpressionFoundException("CardReceipts")
                Else
                    m_CardReceipts = Value
                    DirtyFields.Item("CardReceipts") = "CardReceipts"
                    AssignmentParams("@param_CardReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property DDPayments() As Double
        Get
            If Not IsAffected Then
                Return m_DDPayments
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDPayments") Then
                    Throw New ExpressionFoundException("DDPayments")
                Else
                    m_DDPayments = Value
                    DirtyFields.Item("DDPayments") = "DDPayments"
                    AssignmentParams("@param_DDPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property DDReceipts() As Double
        Get
            If Not IsAffected Then
                Return m_DDReceipts
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDReceipts") Then
                    Throw New ExpressionFoundException("DDReceipts")
                Else
                    m_DDReceipts = Value
                    DirtyFields.Item("DDReceipts") = "DDReceipts"
                    AssignmentParams("@param_DDReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property OtherPayments() As Double
        Get
            If Not IsAffected Then
                Return m_OtherPayments
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherPayments") Then
                    Throw New ExpressionFoundException("OtherPayments")
                Else
                    m_OtherPayments = Value
                    DirtyFields.Item("OtherPayments") = "OtherPayments"
                    AssignmentParams("@param_OtherPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property OtherReceipts() As Double
        Get
            If Not IsAffected Then
                Return m_OtherReceipts
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherReceipts") Then
                    Throw New ExpressionFoundException("OtherReceipts")
                Else
                    m_OtherReceipts = Value
                    DirtyFields.Item("OtherReceipts") = "OtherReceipts"
                    AssignmentParams("@param_OtherReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No sign rule is applied to petty cash. A PettyCashIn of -20 and a PettyCashOut of 20 are
    ''' both accepted and stored as given, and they produce different queued values even though a
    ''' caller might read them as the same movement.
    ''' </summary>
    Public Property PettyCashIn() As Double
        Get
            If Not IsAffected Then
                Return m_PettyCashIn
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PettyCashIn") Then
                    Throw New ExpressionFoundException("PettyCashIn")
                Else
                    m_PettyCashIn = Value
                    DirtyFields.Item("PettyCashIn") = "PettyCashIn"
                    AssignmentParams("@param_PettyCashIn") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property PettyCashOut() As Double
        Get
            If Not IsAffected Then
                Return m_PettyCashOut
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PettyCashOut") Then
                    Throw New ExpressionFoundException("PettyCashOut")
                Else
                    m_PettyCashOut = Value
                    DirtyFields.Item("PettyCashOut") = "PettyCashOut"
                    AssignmentParams("@param_PettyCashOut") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalCoupons, TotalCards, TotalCheques and TotalDD are Integer counts kept apart from the
    ''' matching Double amounts. Nothing here keeps a count and its amount in step.
    ''' </summary>
    Public Property TotalCoupons() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalCoupons
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCoupons") Then
                    Throw New ExpressionFoundException("TotalCoupons")
                Else
                    m_TotalCoupons = Value
                    DirtyFields.Item("TotalCoupons") = "TotalCoupons"
                    AssignmentParams("@param_TotalCoupons") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalCards and CardsRemitted are separate Integers. A TotalCards of 5 with a CardsRemitted
    ''' of 8 is stored as given, because neither setter compares one against the other.
    ''' </summary>
    Public Property TotalCards() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalCards
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCards") Then
                    Throw New ExpressionFoundException("TotalCards")
                Else
                    m_TotalCards = Value
                    DirtyFields.Item("TotalCards") = "TotalCards"
                    AssignmentParams("@param_TotalCards") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property TotalCheques() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalCheques
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCheques") Then
                    Throw New ExpressionFoundException("TotalCheques")
                Else
                    m_TotalCheques = Value
                    DirtyFields.Item("TotalCheques") = "TotalCheques"
                    AssignmentParams("@param_TotalCheques") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property TotalDD() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalDD
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalDD") Then
                    Throw New ExpressionFoundException("TotalDD")
                Else
                    m_TotalDD = Value
                    DirtyFields.Item("TotalDD") = "TotalDD"
                    AssignmentParams("@param_TotalDD") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeclarationTime is a single Date holding whatever date and time it was given.
    ''' </summary>
    Public Property DeclarationTime() As Date
        Get
            If Not IsAffected Then
                Return m_DeclarationTime
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeclarationTime") Then
                    Throw New ExpressionFoundException("DeclarationTime")
                Else
                    m_DeclarationTime = Value
                    DirtyFields.Item("DeclarationTime") = "DeclarationTime"
                    AssignmentParams("@param_DeclarationTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' To this class CashDenomination is only text. It is stored and queued without being parsed or
    ''' checked against CashRemitted.
    ''' </summary>
    Public Property CashDenomination() As String
        Get
            ' The getter hands back the same String reference that was set or loaded. Strings are
            ' immutable, so a caller cannot change the stored text through the returned value.
            If Not IsAffected Then
                Return m_CashDenomination
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashDenomination") Then
                    Throw New ExpressionFoundException("CashDenomination")
                Else
                    m_CashDenomination = Value
                    DirtyFields.Item("CashDenomination") = "CashDenomination"
                    AssignmentParams("@param_CashDenomination") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remitted amounts are independent of the sales amounts. A CashRemitted lower than CashSales
    ''' is stored without complaint.
    ''' </summary>
    Public Property CashRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_CashRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashRemitted") Then
                    Throw New ExpressionFoundException("CashRemitted")
                Else
                    m_CashRemitted = Value
                    DirtyFields.Item("CashRemitted") = "CashRemitted"
                    AssignmentParams("@param_CashRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CardValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_CardValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardValueRemitted") Then
                    Throw New ExpressionFoundException("CardValueRemitted")
                Else
                    m_CardValueRemitted = Value
                    DirtyFields.Item("CardValueRemitted") = "CardValueRemitted"
                    AssignmentParams("@param_CardValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CouponValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_CouponValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponValueRemitted") Then
                    Throw New ExpressionFoundException("CouponValueRemitted")
                Else
                    m_CouponValueRemitted = Value
                    DirtyFields.Item("CouponValueRemitted") = "CouponValueRemitted"
                    AssignmentParams("@param_CouponValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property ChequeValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeValueRemitted") Then
                    Throw New ExpressionFoundException("ChequeValueRemitted")
                Else
                    m_ChequeValueRemitted = Value
                    DirtyFields.Item("ChequeValueRemitted") = "ChequeValueRemitted"
                    AssignmentParams("@param_ChequeValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property DDValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_DDValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDValueRemitted") Then
                    Throw New ExpressionFoundException("DDValueRemitted")
                Else
                    m_DDValueRemitted = Value
                    DirtyFields.Item("DDValueRemitted") = "DDValueRemitted"
                    AssignmentParams("@param_DDValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CardsRemitted, CouponsRemitted, ChequesRemitted and DDRemitted are Integer counts loaded
    ''' with CInt, so a fractional stored value is rounded on load.
    ''' </summary>
    Public Property CardsRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_CardsRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' This setter only ever receives an Integer. Any rounding of a fractional count
            ' happens in the caller's conversion before the call, not here; the loader's CInt
            ' rounding applies only to values read from a row.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardsRemitted") Then
                    Throw New ExpressionFoundException("CardsRemitted")
                Else
                    m_CardsRemitted = Value
                    DirtyFields.Item("CardsRemitted") = "CardsRemitted"
                    AssignmentParams("@param_CardsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CouponsRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_CouponsRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponsRemitted") Then
                    Throw New ExpressionFoundException("CouponsRemitted")
                Else
                    m_CouponsRemitted = Value
                    DirtyFields.Item("CouponsRemitted") = "CouponsRemitted"
                    AssignmentParams("@param_CouponsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property ChequesRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_ChequesRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequesRemitted") Then
                    Throw New ExpressionFoundException("ChequesRemitted")
                Else
                    m_ChequesRemitted = Value
                    DirtyFields.Item("ChequesRemitted") = "ChequesRemitted"
                    AssignmentParams("@param_ChequesRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property DDRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_DDRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDRemitted") Then
                    Throw New ExpressionFoundException("DDRemitted")
                Else
                    m_DDRemitted = Value
                    DirtyFields.Item("DDRemitted") = "DDRemitted"
                    AssignmentParams("@param_DDRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChequeSales, ChequeReceipts, ChequePayments and ChequeValueRemitted are independent.
    ''' Changing any one leaves the others, and their queued parameters, as they were.
    ''' </summary>
    Public Property ChequeSales() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeSales") Then
                    Throw New ExpressionFoundException("ChequeSales")
                Else
                    m_ChequeSales = Value
                    DirtyFields.Item("ChequeSales") = "ChequeSales"
                    AssignmentParams("@param_ChequeSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GiftVouchersSales belongs with GiftsRemitted and GiftsValueRemitted, which use the shorter
    ''' prefix. A PropertyTable key must use each property's own spelling, so "GiftVouchersRemitted"
    ''' matches no property here.
    ''' </summary>
    Public Property GiftVouchersSales() As Double
        Get
            If Not IsAffected Then
                Return m_GiftVouchersSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftVouchersSales") Then
                    Throw New ExpressionFoundException("GiftVouchersSales")
                Else
                    m_GiftVouchersSales = Value
                    DirtyFields.Item("GiftVouchersSales") = "GiftVouchersSales"
                    AssignmentParams("@param_GiftVouchersSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property GiftsRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_GiftsRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftsRemitted") Then
                    Throw New ExpressionFoundException("GiftsRemitted")
                Else
                    m_GiftsRemitted = Value
                    DirtyFields.Item("GiftsRemitted") = "GiftsRemitted"
                    AssignmentParams("@param_GiftsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property GiftsValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_GiftsValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftsValueRemitted") Then
                    Throw New ExpressionFoundException("GiftsValueRemitted")
                Else
                    m_GiftsValueRemitted = Value
                    DirtyFields.Item("GiftsValueRemitted") = "GiftsValueRemitted"
                    AssignmentParams("@param_GiftsValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CCNSales, CCNRemitted, CCNValueRemitted and CCNSalesReturn are four separate fields. Setting
    ''' the sales amount changes no remitted or return value.
    ''' </summary>
    Public Property CCNSales() As Double
        Get
            If Not IsAffected Then
                Return m_CCNSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CCNSales") Then
                    Throw New ExpressionFoundException("CCNSales")
                Else
                    m_CCNSales = Value
                    DirtyFields.Item("CCNSales") = "CCNSales"
                    AssignmentParams("@param_CCNSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CCNRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_CCNRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CCNRemitted") Then
                    Throw New ExpressionFoundException("CCNRemitted")
                Else
                    m_CCNRemitted = Value
                    DirtyFields.Item("CCNRemitted") = "CCNRemitted"
                    AssignmentParams("@param_CCNRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CCNValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_CCNValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CCNValueRemitted") Then
                    Throw New ExpressionFoundException("CCNValueRemitted")
                Else
                    m_CCNValueRemitted = Value
                    DirtyFields.Item("CCNValueRemitted") = "CCNValueRemitted"
                    AssignmentParams("@param_CCNValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UnSettledBills counts bills and UnSettledBillsValue holds their amount. They are set
    ''' separately, so either can change without the other.
    ''' </summary>
    Public Property UnSettledBills() As Integer
        Get
            If Not IsAffected Then
                Return m_UnSettledBills
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnSettledBills") Then
                    Throw New ExpressionFoundException("UnSettledBills")
                Else
                    m_UnSettledBills = Value
                    DirtyFields.Item("UnSettledBills") = "UnSettledBills"
                    AssignmentParams("@param_UnSettledBills") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property UnSettledBillsValue() As Double
        Get
            If Not IsAffected Then
                Return m_UnSettledBillsValue
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnSettledBillsValue") Then
                    Throw New ExpressionFoundException("UnSettledBillsValue")
                Else
                    m_UnSettledBillsValue = Value
                    DirtyFields.Item("UnSettledBillsValue") = "UnSettledBillsValue"
                    AssignmentParams("@param_UnSettledBillsValue") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gift cards form a group apart from gift vouchers. GiftCardsSales, GiftCardsRemitted and
    ''' GiftCardsValueRemitted each have keys distinct from GiftVouchersSales, GiftsRemitted and
    ''' GiftsValueRemitted, so setting one group never touches the other.
    ''' </summary>
    Public Property GiftCardsSales() As Double
        Get
            If Not IsAffected Then
                Return m_GiftCardsSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftCardsSales") Then
                    Throw New ExpressionFoundException("GiftCardsSales")
                Else
                    m_GiftCardsSales = Value
                    DirtyFields.Item("GiftCardsSales") = "GiftCardsSales"
                    AssignmentParams("@param_GiftCardsSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property GiftCardsRemitted() As Integer
        Get
            If Not IsAffected Then
                Return m_GiftCardsRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftCardsRemitted") Then
                    Throw New ExpressionFoundException("GiftCardsRemitted")
                Else
                    m_GiftCardsRemitted = Value
                    DirtyFields.Item("GiftCardsRemitted") = "GiftCardsRemitted"
                    AssignmentParams("@param_GiftCardsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property GiftCardsValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_GiftCardsValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftCardsValueRemitted") Then
                    Throw New ExpressionFoundException("GiftCardsValueRemitted")
                Else
                    m_GiftCardsValueRemitted = Value
                    DirtyFields.Item("GiftCardsValueRemitted") = "GiftCardsValueRemitted"
                    AssignmentParams("@param_GiftCardsValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Points have a sales amount and a remitted value, but no Integer remitted count. Cards,
    ''' coupons, cheques, DD, gifts, gift cards and CCN all have such a count. PointsValueRemitted
    ''' is therefore the only remitted figure for points.
    ''' </summary>
    Public Property PointsSales() As Double
        Get
            If Not IsAffected Then
                Return m_PointsSales
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PointsSales") Then
                    Throw New ExpressionFoundException("PointsSales")
                Else
                    m_PointsSales = Value
                    DirtyFields.Item("PointsSales") = "PointsSales"
                    AssignmentParams("@param_PointsSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property PointsValueRemitted() As Double
        Get
            If Not IsAffected Then
                Return m_PointsValueRemitted
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PointsValueRemitted") Then
                    Throw New ExpressionFoundException("PointsValueRemitted")
                Else
                    m_PointsValueRemitted = Value
                    DirtyFields.Item("PointsValueRemitted") = "PointsValueRemitted"
                    AssignmentParams("@param_PointsValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Return amounts are kept apart from the sales they reduce. Setting CashSalesReturn does not
    ''' lower CashSales.
    ''' </summary>
    Public Property CashSalesReturn() As Double
        Get
            If Not IsAffected Then
                Return m_CashSalesReturn
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashSalesReturn") Then
                    Throw New ExpressionFoundException("CashSalesReturn")
                Else
                    m_CashSalesReturn = Value
                    DirtyFields.Item("CashSalesReturn") = "CashSalesReturn"
                    AssignmentParams("@param_CashSalesReturn") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each return amount matches a sales amount by name only: CreditSalesReturn with CreditSales,
    ''' and CCNSalesReturn with CCNSales. A caller wanting net credit sales of 200 less 20 must do
    ''' the subtraction to get 180; neither field is changed by the other.
    ''' </summary>
    Public Property CreditSalesReturn() As Double
        Get
            If Not IsAffected Then
                Return m_CreditSalesReturn
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditSalesReturn") Then
                    Throw New ExpressionFoundException("CreditSalesReturn")
                Else
                    m_CreditSalesReturn = Value
                    DirtyFields.Item("CreditSalesReturn") = "CreditSalesReturn"
                    AssignmentParams("@param_CreditSalesReturn") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property CCNSalesReturn() As Double
        Get
            If Not IsAffected Then
                Return m_CCNSalesReturn
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CCNSalesReturn") Then
                    Throw New ExpressionFoundException("CCNSalesReturn")
                Else
                    m_CCNSalesReturn = Value
                    DirtyFields.Item("CCNSalesReturn") = "CCNSalesReturn"
                    AssignmentParams("@param_CCNSalesReturn") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refund is separate from the three SalesReturn amounts. A refund of 15 is recorded only in
    ''' this field and changes none of them.
    ''' </summary>
    Public Property Refund() As Double
        Get
            If Not IsAffected Then
                Return m_Refund
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Refund") Then
                    Throw New ExpressionFoundException("Refund")
                Else
                    m_Refund = Value
                    DirtyFields.Item("Refund") = "Refund"
                    AssignmentParams("@param_Refund") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrevShiftSettledBills and PrevShiftSettledBillsValue are stored like the other fields. This
    ''' class reads no other shift's record.
    ''' </summary>
    Public Property PrevShiftSettledBills() As Integer
        Get
            If Not IsAffected Then
                Return m_PrevShiftSettledBills
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrevShiftSettledBills") Then
                    Throw New ExpressionFoundException("PrevShiftSettledBills")
                Else
                    m_PrevShiftSettledBills = Value
                    DirtyFields.Item("PrevShiftSettledBills") = "PrevShiftSettledBills"
                    AssignmentParams("@param_PrevShiftSettledBills") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    Public Property PrevShiftSettledBillsValue() As Double
        Get
            If Not IsAffected Then
                Return m_PrevShiftSettledBillsValue
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrevShiftSettledBillsValue") Then
                    Throw New ExpressionFoundException("PrevShiftSettledBillsValue")
                Else
                    m_PrevShiftSettledBillsValue = Value
                    DirtyFields.Item("PrevShiftSettledBillsValue") = "PrevShiftSettledBillsValue"
                    AssignmentParams("@param_PrevShiftSettledBillsValue") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdvanceAmount is the last column handled. A column added after it needs its own field,
    ''' property and loader block, all with the same name string.
    ''' </summary>
    Public Property AdvanceAmount() As Double
        Get
            If Not IsAffected Then
                Return m_AdvanceAmount
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdvanceAmount") Then
                    Throw New ExpressionFoundException("AdvanceAmount")
                Else
                    m_AdvanceAmount = Value
                    DirtyFields.Item("AdvanceAmount") = "AdvanceAmount"
                    AssignmentParams("@param_AdvanceAmount") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException
            End If
        End Set
    End Property

#End Region

#Region "New() Methods"

    ''' <summary>
    ''' Creates a record on the given connection without reading a row. The fields keep their type
    ''' defaults until they are set or loaded. The optional Transaction is passed on unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction go straight to the base constructor and are kept in no field
        ' of this class, so this class holds no reference of its own to either.
        MyBase.new(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned. Every instance,
        ' including those of derived classes, maps to TillInformation.
        MyBase.Table = "TillInformation"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and the lock flag go to the base constructor unchanged. Nothing in
    ''' this class reads or checks Condition.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passing Condition to the base constructor is the only use this class makes of it. The m_
        ' fields are filled only when SetFieldValuesToFieldMembers is called; this constructor
        ' itself never calls it.
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only once the base constructor has returned.
        MyBase.Table = "TillInformation"
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Copies one row from the reader into the m_ fields. The reader must already be positioned on
    ''' a row, and every column named here must be in its result set. GetOrdinal throws
    ''' IndexOutOfRangeException for a missing name, which stops the load partway with the earlier
    ''' fields already replaced. A NULL column leaves its field as it was: on a reused object the
    ''' old value survives, and on a new one the type default stays. Loading bypasses the setters,
    ''' so nothing is marked dirty and no parameters are queued.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' One Try covers every column, so the first failing read ends the method. Fields before
        ' the failure hold their new values and fields after it keep their old ones. A bad
        ' TotalCards, for example, leaves CashSales reloaded and TotalCheques unchanged.
        Try
            ' Each column name appears twice, once for the NULL test and once for the read. A
            ' rename must change both strings, and each must match the column name the reader
            ' reports.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
                ' CInt rounds a fractional value to the nearest whole number and sends halves to
                ' the even neighbour, so a stored 2.5 loads as 2 and 3.5 loads as 4. A value
                ' outside the Integer range throws OverflowException.
                m_ShiftNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")))
            End If
            ' GetOrdinal finds a column by name, so these blocks need not follow the column order
            ' of the result set. A query that lists AdvanceAmount first loads exactly the same as
            ' one that lists it last.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                ' CStr returns the text exactly as the reader gives it, including any trailing
                ' spaces. No trimming is done here.
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartDate")) Then
                ' CDate keeps the full date and time the reader returns, so StartDate is not cut
                ' to midnight here.
                m_StartDate = CDate(Reader.GetValue(Reader.GetOrdinal("StartDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartTime")) Then
                ' StartTime is read as a whole Date from its own column. Nothing here combines it
                ' with StartDate or checks its date part.
                m_StartTime = CDate(Reader.GetValue(Reader.GetOrdinal("StartTime")))
            End If
            ' EndDate and EndTime are NULL-tested separately. A row with EndDate NULL and EndTime
            ' set loads only m_EndTime and leaves m_EndDate as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndDate")) Then
                m_EndDate = CDate(Reader.GetValue(Reader.GetOrdinal("EndDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndTime")) Then
                m_EndTime = CDate(Reader.GetValue(Reader.GetOrdinal("EndTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
                ' CDbl turns a Decimal column into the nearest Double. An amount such as 0.10 is
                ' then held as a binary approximation, so sums over many amounts can differ from a
                ' database total in the last digits.
                m_OpeningBalance = CDbl(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                ' CBool maps any nonzero number to True and zero to False, and it accepts the
                ' strings "True" and "False". Any other text throws InvalidCastException.
                m_Status = CBool(Reader.GetValue(Reader.GetOrdinal("Status")))
            End If
            ' IsCashier follows the same CBool rules as Status. A stored 1 or -1 loads as True and
            ' 0 loads as False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsCashier")) Then
                m_IsCashier = CBool(Reader.GetValue(Reader.GetOrdinal("IsCashier")))
            End If
            ' If the reader returns a String such as "125.50" for an amount, CDbl parses it with
            ' the current culture. Under a culture that uses a comma as the decimal separator, the
            ' same text converts to a different number or throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashInHand")) Then
                m_CashInHand = CDbl(Reader.GetValue(Reader.GetOrdinal("CashInHand")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCashPickup")) Then
                m_TotalCashPickup = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalCashPickup")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashSales")) Then
                m_CashSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CashSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditSales")) Then
                m_CreditSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CreditSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardSales")) Then
                m_CardSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CardSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponSales")) Then
                m_CouponSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CouponSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPayments")) Then
                m_CashPayments = CDbl(Reader.GetValue(Reader.GetOrdinal("CashPayments")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashReceipts")) Then
                m_CashReceipts = CDbl(Reader.GetValue(Reader.GetOrdinal("CashReceipts")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePayments")) Then
                m_ChequePayments = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequePayments")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeReceipts")) Then
                m_ChequeReceipts = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeReceipts")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardPayments")) Then
                m_CardPayments = CDbl(Reader.GetValue(Reader.GetOrdinal("CardPayments")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardReceipts")) Then
                m_CardReceipts = CDbl(Reader.GetValue(Reader.GetOrdinal("CardReceipts")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDPayments")) Then
                m_DDPayments = CDbl(Reader.GetValue(Reader.GetOrdinal("DDPayments")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDReceipts")) Then
                m_DDReceipts = CDbl(Reader.GetValue(Reader.GetOrdinal("DDReceipts")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherPayments")) Then
                m_OtherPayments = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherPayments")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherReceipts")) Then
                m_OtherReceipts = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherReceipts")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PettyCashIn")) Then
                m_PettyCashIn = CDbl(Reader.GetValue(Reader.GetOrdinal("PettyCashIn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PettyCashOut")) Then
                m_PettyCashOut = CDbl(Reader.GetValue(Reader.GetOrdinal("PettyCashOut")))
            End If
            ' CInt also accepts a Boolean, turning True into -1 and False into 0, and numeric text
            ' such as "12". Any other text throws InvalidCastException, which ends the load at
            ' this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCoupons")) Then
                m_TotalCoupons = CInt(Reader.GetValue(Reader.GetOrdinal("TotalCoupons")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCards")) Then
                m_TotalCards = CInt(Reader.GetValue(Reader.GetOrdinal("TotalCards")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCheques")) Then
                m_TotalCheques = CInt(Reader.GetValue(Reader.GetOrdinal("TotalCheques")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalDD")) Then
                m_TotalDD = CInt(Reader.GetValue(Reader.GetOrdinal("TotalDD")))
            End If
            ' If DeclarationTime arrives as text, CDate parses it with the current culture's date
            ' order. The same string can therefore give a different day and month under another
            ' culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeclarationTime")) Then
                m_DeclarationTime = CDate(Reader.GetValue(Reader.GetOrdinal("DeclarationTime")))
            End If
            ' If the column is numeric, CStr formats the number as text in the current culture,
            ' and CashDenomination then holds that formatted string.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashDenomination")) Then
                m_CashDenomination = CStr(Reader.GetValue(Reader.GetOrdinal("CashDenomination")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashRemitted")) Then
                m_CashRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("CashRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardValueRemitted")) Then
                m_CardValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("CardValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponValueRemitted")) Then
                m_CouponValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("CouponValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeValueRemitted")) Then
                m_ChequeValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDValueRemitted")) Then
                m_DDValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("DDValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardsRemitted")) Then
                m_CardsRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("CardsRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponsRemitted")) Then
                m_CouponsRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("CouponsRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequesRemitted")) Then
                m_ChequesRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("ChequesRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDRemitted")) Then
                m_DDRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("DDRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeSales")) Then
                m_ChequeSales = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftVouchersSales")) Then
                m_GiftVouchersSales = CDbl(Reader.GetValue(Reader.GetOrdinal("GiftVouchersSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftsRemitted")) Then
                m_GiftsRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("GiftsRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftsValueRemitted")) Then
                m_GiftsValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("GiftsValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNSales")) Then
                m_CCNSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CCNSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNRemitted")) Then
                m_CCNRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("CCNRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNValueRemitted")) Then
                m_CCNValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("CCNValueRemitted")))
            End If
            ' UnSettledBills and UnSettledBillsValue are NULL-tested separately. One can load
            ' while the other keeps its previous value, so after a load the count and the amount
            ' may come from different rows on a reused object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnSettledBills")) Then
                m_UnSettledBills = CInt(Reader.GetValue(Reader.GetOrdinal("UnSettledBills")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnSettledBillsValue")) Then
                m_UnSettledBillsValue = CDbl(Reader.GetValue(Reader.GetOrdinal("UnSettledBillsValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardsSales")) Then
                m_GiftCardsSales = CDbl(Reader.GetValue(Reader.GetOrdinal("GiftCardsSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardsRemitted")) Then
                m_GiftCardsRemitted = CInt(Reader.GetValue(Reader.GetOrdinal("GiftCardsRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardsValueRemitted")) Then
                m_GiftCardsValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("GiftCardsValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PointsSales")) Then
                m_PointsSales = CDbl(Reader.GetValue(Reader.GetOrdinal("PointsSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PointsValueRemitted")) Then
                m_PointsValueRemitted = CDbl(Reader.GetValue(Reader.GetOrdinal("PointsValueRemitted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashSalesReturn")) Then
                m_CashSalesReturn = CDbl(Reader.GetValue(Reader.GetOrdinal("CashSalesReturn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditSalesReturn")) Then
                m_CreditSalesReturn = CDbl(Reader.GetValue(Reader.GetOrdinal("CreditSalesReturn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNSalesReturn")) Then
                m_CCNSalesReturn = CDbl(Reader.GetValue(Reader.GetOrdinal("CCNSalesReturn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Refund")) Then
                m_Refund = CDbl(Reader.GetValue(Reader.GetOrdinal("Refund")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrevShiftSettledBills")) Then
                m_PrevShiftSettledBills = CInt(Reader.GetValue(Reader.GetOrdinal("PrevShiftSettledBills")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrevShiftSettledBillsValue")) Then
                m_PrevShiftSettledBillsValue = CDbl(Reader.GetValue(Reader.GetOrdinal("PrevShiftSettledBillsValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdvanceAmount")) Then
                m_AdvanceAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("AdvanceAmount")))
            End If
        Catch Ex As Exception
            ' Every failure here leaves as the same exception object, and no field is restored.
            ' This covers GetOrdinal's IndexOutOfRangeException, an InvalidCastException from
            ' CInt, CDbl, CDate, CBool or CStr, and an OverflowException.
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key dirty and queues its value for the save. It never writes the m_ fields, and
    ''' it skips the IsAffected and ExpressionParams checks that the property setters make. After a
    ''' call, the getters still return the loaded values while the queued ones differ. A key that
    ''' already has an expression is queued anyway. A key that matches no property is accepted here
    ''' without error.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Dim Key As String

        ' Hashtable enumerates keys in no defined order, so entries are not queued in the order
        ' the caller added them. The order matters only when two keys collapse to one name, such
        ' as "Cash Sales" and "CashSales": both write "@param_CashSales", and which value survives
        ' depends on that order.
        Try
            ' An empty table changes nothing. Values are queued exactly as given, with no
            ' conversion to the property's type, so a String "10" queued for ShiftNumber stays a
            ' String in AssignmentParams.
            For Each Key In PropertyTable.Keys
                ' As in the setters, the dirty entry holds the name without spaces. Setting the same
                ' key again overwrites the entry instead of adding one, so a field is listed once
                ' however often it is set.
                DirtyFields(Replace(Key.ToString, " ", "")) = Replace(Key.ToString, " ", "")
                ' Spaces are stripped from the parameter name as well. A key of "Cash Sales" is
                ' stored as DirtyFields("CashSales") and as AssignmentParams("@param_CashSales"), so
                ' the two collections spell the field the same way the property setters do.
                AssignmentParams("@param_" + Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch Ex As Exception
            ' A Nothing table fails at PropertyTable.Keys before anything is queued. A failure
            ' later in the loop leaves the keys already handled marked dirty and queued, and they
            ' are not removed.
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the current values for a set of names the caller supplies. Each key is read as a
    ''' property name with its spaces removed, and the value goes back under the original key, so
    ''' the table's key set does not change. Values come through the getters, so they reflect the m_
    ''' fields and not anything queued by SetProperties. ByRef is not what lets the caller see the
    ''' changes, because the entries are updated in place. The method never replaces the table
    ''' itself.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim CurObjectType As Type
        Dim Key As String
        ' KeyTable is a local copy that is discarded on return; only PropertyTable is changed.
        Dim KeyTable As New Hashtable
        ' Worked example: with CashSales loaded as 150 and ShiftNumber as 3, the table {"Cash
        ' Sales": Nothing, "ShiftNumber": 0} comes back as {"Cash Sales": 150.0, "ShiftNumber":
        ' 3}. The values are boxed as Double and Integer, the declared types of those properties.
        Dim CurProp As Reflection.PropertyInfo

        Try
            ' GetType returns the runtime type, so properties declared only on a derived class are
            ' found as well as the ones declared here.
            CurObjectType = Me.GetType
            'Do the lookup into a separate KeyTable instead of into PropertyTable because the changes are reflected
            'if we modify values in foreach
            For Each Key In PropertyTable.Keys
                ' KeyTable.Add cannot meet a duplicate key here, because the keys come from
                ' another Hashtable and are already unique.
                KeyTable.Add(Key, PropertyTable(Key))
            Next
            ' Setting the value of an existing key in a Hashtable counts as a change to it.
            ' Enumerating PropertyTable.Keys while writing PropertyTable(Key) would therefore
            ' throw InvalidOperationException, and looping over the copy's keys avoids that.
            For Each Key In KeyTable.Keys
                ' GetProperty with no binding flags matches public properties by exact,
                ' case-sensitive name. "Cash Sales" and "CashSales" both resolve to CashSales, but
                ' "cashsales" does not and ends in PropertyNotFoundException.
                CurProp = CurObjectType.GetProperty(Replace(Key, " ", ""))
                ' GetProperty also finds inherited public properties. Passing the name of any
                ' public property on this object reads it, not only the column properties. If more
                ' than one property matches the name, GetProperty throws AmbiguousMatchException
                ' before this test is reached.
                If Not CurProp Is Nothing Then
                    ' The getter runs through reflection. A NoCurrentTillInformationException
                    ' raised while IsAffected is True therefore reaches the caller wrapped in a
                    ' TargetInvocationException, not as itself.
                    PropertyTable(Key) = CurProp.GetValue(Me, Nothing)
                Else
                    ' Keys are handled one at a time. When this throws, the entries handled before
                    ' it already hold their new values, and the table is left partly filled. The
                    ' message says TillInformation even when the object is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type TillInformation", Replace(Key, " ", ""), "TillInformation")
                End If
            Next
        Catch Ex As Exception
            ' PropertyNotFoundException, TargetInvocationException and any other failure leave as
            ' the same exception object. Entries filled in before the failure are not restored to
            ' what the caller passed in.
            Throw Ex
        End Try
    End Sub

#End Region

End Class
