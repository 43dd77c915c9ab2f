<Serializable()> _
Public MustInherit Class GenericTillInformation
    Inherits GenericWrapper
#Region " Public properties "
    ''' <summary>
    ''' Each getter checks IsAffected before anything else and throws
    ''' NoCurrentTillInformationException when it is True, so a read never returns the field in that
    ''' state. Otherwise it returns m_ShiftNumber, which is 0 until a row with a non-NULL
    ''' ShiftNumber has been loaded or a value has been set.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test runs before every other step, so a rejected set touches neither
            ' the field nor either collection.
            If Not Me.IsAffected Then
                ' The key tested here and the key written below are the same literal. Renaming the
                ' column means changing both, plus the DirtyFields entry and the exception
                ' argument, or a pending expression would stop blocking the plain assignment.
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    ' Throwing here leaves m_ShiftNumber, DirtyFields and AssignmentParams as they
                    ' were. A column that already has an entry in ExpressionParams therefore
                    ' cannot also receive a plain value through this property.
                    Throw New ExpressionFoundException("ShiftNumber")
                Else
                    ' The order is the field first, then the column name in DirtyFields, then the
                    ' value under its parameter key. Both collections are written by key, so a
                    ' later set of the same property writes to the same keys as an earlier one.
                    m_ShiftNumber = Value
                    DirtyFields("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer like ShiftNumber. Reading it before any row is loaded gives 0, which cannot be
    ''' told apart from a stored 0 or from a NULL column, because the loader skips NULL columns.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String field, so unlike the numeric properties this getter returns Nothing when no row has
    ''' been loaded or the UserName column was NULL. Setting Nothing is accepted and is recorded in
    ''' DirtyFields and AssignmentParams like any other value.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The shift start is held in two separate Date properties, StartDate and StartTime, each
    ''' loaded from its own column. Nothing in this class combines them into one value.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_StartDate
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartDate") Then
                    Throw New ExpressionFoundException("StartDate")
                Else
                    m_StartDate = Value
                    DirtyFields("StartDate") = "StartDate"
                    AssignmentParams("@param_StartDate") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    Public Property StartTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_StartTime
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartTime") Then
                    Throw New ExpressionFoundException("StartTime")
                Else
                    m_StartTime = Value
                    DirtyFields("StartTime") = "StartTime"
                    AssignmentParams("@param_StartTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Until a row with a non-NULL EndDate is loaded or a value is set, the getter returns Date's
    ''' default value (Date.MinValue), not Nothing, because Date is a value type.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_EndDate
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_EndDate") Then
                    Throw New ExpressionFoundException("EndDate")
                Else
                    m_EndDate = Value
                    DirtyFields("EndDate") = "EndDate"
                    AssignmentParams("@param_EndDate") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with StartDate and StartTime, EndDate and EndTime are set and tracked independently.
    ''' Changing only one of them records only that one in DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property EndTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_EndTime
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_EndTime") Then
                    Throw New ExpressionFoundException("EndTime")
                Else
                    m_EndTime = Value
                    DirtyFields("EndTime") = "EndTime"
                    AssignmentParams("@param_EndTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Money amounts in this class are Double, so their sums are subject to binary rounding. For
    ''' example, adding 0.1 and 0.2 gives 0.30000000000000004 rather than 0.3.
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OpeningBalance
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw New ExpressionFoundException("OpeningBalance")
                Else
                    m_OpeningBalance = Value
                    DirtyFields("OpeningBalance") = "OpeningBalance"
                    AssignmentParams("@param_OpeningBalance") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Before loading, or after a NULL Status column, the value is False. An unloaded object
    ''' therefore reads the same as a row whose Status is False.
    ''' </summary>
    Public Property Status() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting False on a fresh object still marks IsCashier dirty and puts False into
    ''' AssignmentParams. No setter compares the new value with the old one, so any set counts as a
    ''' change, even one to the current value.
    ''' </summary>
    Public Property IsCashier() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsCashier
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsCashier") Then
                    Throw New ExpressionFoundException("IsCashier")
                Else
                    m_IsCashier = Value
                    DirtyFields("IsCashier") = "IsCashier"
                    AssignmentParams("@param_IsCashier") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here derives CashInHand from the sales, payment or receipt properties. It is only
    ''' the stored column value, so keeping it consistent with them is up to whoever sets them.
    ''' </summary>
    Public Property CashInHand() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CashInHand
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashInHand") Then
                    Throw New ExpressionFoundException("CashInHand")
                Else
                    m_CashInHand = Value
                    DirtyFields("CashInHand") = "CashInHand"
                    AssignmentParams("@param_CashInHand") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative amounts are not rejected. As in every setter here, the only checks are IsAffected
    ''' and a pending expression under the same key.
    ''' </summary>
    Public Property TotalCashPickup() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalCashPickup
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCashPickup") Then
                    Throw New ExpressionFoundException("TotalCashPickup")
                Else
                    m_TotalCashPickup = Value
                    DirtyFields("TotalCashPickup") = "TotalCashPickup"
                    AssignmentParams("@param_TotalCashPickup") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CashSales, CreditSales, CardSales and CouponSales are four independent Double columns, and
    ''' no property sums them. A caller wanting the shift total adds them itself, e.g. 100 + 20 + 30
    ''' + 5 = 155.
    ''' </summary>
    Public Property CashSales() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CashSales
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashSales") Then
                    Throw New ExpressionFoundException("CashSales")
                Else
                    m_CashSales = Value
                    DirtyFields("CashSales") = "CashSales"
                    AssignmentParams("@param_CashSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A failed read here throws the same NoCurrentTillInformationException as every other getter.
    ''' The exception type alone therefore does not show which property was being read.
    ''' </summary>
    Public Property CreditSales() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CreditSales
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditSales") Then
                    Throw New ExpressionFoundException("CreditSales")
                Else
                    m_CreditSales = Value
                    DirtyFields("CreditSales") = "CreditSales"
                    AssignmentParams("@param_CreditSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CardSales is an amount, while the matching card count lives in the Integer TotalCards. The
    ''' two are set separately, so updating one leaves the other and its dirty state untouched.
    ''' </summary>
    Public Property CardSales() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CardSales
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardSales") Then
                    Throw New ExpressionFoundException("CardSales")
                Else
                    m_CardSales = Value
                    DirtyFields("CardSales") = "CardSales"
                    AssignmentParams("@param_CardSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CouponSales sits beside the TotalCoupons count and the remitted figures CouponValueRemitted
    ''' and CouponsRemitted. All four are separate columns with separate dirty entries.
    ''' </summary>
    Public Property CouponSales() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CouponSales
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponSales") Then
                    Throw New ExpressionFoundException("CouponSales")
                Else
                    m_CouponSales = Value
                    DirtyFields("CouponSales") = "CouponSales"
                    AssignmentParams("@param_CouponSales") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Payments and receipts come in pairs for cash, cheque, card, DD and other, each a Double. A
    ''' net figure such as CashReceipts minus CashPayments, e.g. 80 - 30 = 50, is not stored
    ''' anywhere in this class.
    ''' </summary>
    Public Property CashPayments() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CashPayments
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashPayments") Then
                    Throw New ExpressionFoundException("CashPayments")
                Else
                    m_CashPayments = Value
                    DirtyFields("CashPayments") = "CashPayments"
                    AssignmentParams("@param_CashPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    Public Property CashReceipts() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CashReceipts
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashReceipts") Then
                    Throw New ExpressionFoundException("CashReceipts")
                Else
                    m_CashReceipts = Value
                    DirtyFields("CashReceipts") = "CashReceipts"
                    AssignmentParams("@param_CashReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter and setter test IsAffected separately. If IsAffected changes between a read and a
    ''' write, one can succeed while the other throws.
    ''' </summary>
    Public Property ChequePayments() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChequePayments
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequePayments") Then
                    Throw New ExpressionFoundException("ChequePayments")
                Else
                    m_ChequePayments = Value
                    DirtyFields("ChequePayments") = "ChequePayments"
                    AssignmentParams("@param_ChequePayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader writes m_ChequeReceipts directly, bypassing this setter. A freshly loaded row
    ''' therefore has no ChequeReceipts entry in DirtyFields or AssignmentParams; only assignments
    ''' made through the property are recorded.
    ''' </summary>
    Public Property ChequeReceipts() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChequeReceipts
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeReceipts") Then
                    Throw New ExpressionFoundException("ChequeReceipts")
                Else
                    m_ChequeReceipts = Value
                    DirtyFields("ChequeReceipts") = "ChequeReceipts"
                    AssignmentParams("@param_ChequeReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader also skips the ExpressionParams check. A pending expression blocks only this
    ''' setter, not a reload that overwrites m_CardPayments.
    ''' </summary>
    Public Property CardPayments() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CardPayments
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardPayments") Then
                    Throw New ExpressionFoundException("CardPayments")
                Else
                    m_CardPayments = Value
                    DirtyFields("CardPayments") = "CardPayments"
                    AssignmentParams("@param_CardPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' With IsAffected True even reading CardReceipts throws. Code that reads several totals in a
    ''' row stops at the first getter it reaches.
    ''' </summary>
    Public Property CardReceipts() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CardReceipts
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardReceipts") Then
                    Throw New ExpressionFoundException("CardReceipts")
                Else
                    m_CardReceipts = Value
                    DirtyFields("CardReceipts") = "CardReceipts"
                    AssignmentParams("@param_CardReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DD follows the same layout as cheques and cards: DDPayments, DDReceipts, the count TotalDD,
    ''' and the remitted DDValueRemitted and DDRemitted.
    ''' </summary>
    Public Property DDPayments() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DDPayments
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDPayments") Then
                    Throw New ExpressionFoundException("DDPayments")
                Else
                    m_DDPayments = Value
                    DirtyFields("DDPayments") = "DDPayments"
                    AssignmentParams("@param_DDPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    Public Property DDReceipts() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DDReceipts
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDReceipts") Then
                    Throw New ExpressionFoundException("DDReceipts")
                Else
                    m_DDReceipts = Value
                    DirtyFields("DDReceipts") = "DDReceipts"
                    AssignmentParams("@param_DDReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A value such as 12.345 is stored and passed on unrounded, because nothing here limits the
    ''' number of decimal places of an amount.
    ''' </summary>
    Public Property OtherPayments() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OtherPayments
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherPayments") Then
                    Throw New ExpressionFoundException("OtherPayments")
                Else
                    m_OtherPayments = Value
                    DirtyFields("OtherPayments") = "OtherPayments"
                    AssignmentParams("@param_OtherPayments") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this property does not write to the database by itself. The code here only changes
    ''' the field and the two inherited collections.
    ''' </summary>
    Public Property OtherReceipts() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OtherReceipts
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherReceipts") Then
                    Throw New ExpressionFoundException("OtherReceipts")
                Else
                    m_OtherReceipts = Value
                    DirtyFields("OtherReceipts") = "OtherReceipts"
                    AssignmentParams("@param_OtherReceipts") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Petty cash in and out are kept apart. PettyCashIn 50 and PettyCashOut 20 give a net of 30
    ''' only if a caller computes it.
    ''' </summary>
    Public Property PettyCashIn() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PettyCashIn
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PettyCashIn") Then
                    Throw New ExpressionFoundException("PettyCashIn")
                Else
                    m_PettyCashIn = Value
                    DirtyFields("PettyCashIn") = "PettyCashIn"
                    AssignmentParams("@param_PettyCashIn") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting 0 still marks PettyCashOut dirty. DirtyFields thus tells "set to zero" apart from
    ''' "never set", even though the getter returns 0 in both cases.
    ''' </summary>
    Public Property PettyCashOut() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PettyCashOut
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PettyCashOut") Then
                    Throw New ExpressionFoundException("PettyCashOut")
                Else
                    m_PettyCashOut = Value
                    DirtyFields("PettyCashOut") = "PettyCashOut"
                    AssignmentParams("@param_PettyCashOut") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Counts are Integer, unlike the Double amounts, so a loaded column value with a fraction is
    ''' rounded when the loader converts it.
    ''' </summary>
    Public Property TotalCoupons() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalCoupons
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCoupons") Then
                    Throw New ExpressionFoundException("TotalCoupons")
                Else
                    m_TotalCoupons = Value
                    DirtyFields("TotalCoupons") = "TotalCoupons"
                    AssignmentParams("@param_TotalCoupons") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Integer type caps the count at Integer.MaxValue (2,147,483,647). A loaded value beyond
    ''' that fails conversion in the loader with an OverflowException.
    ''' </summary>
    Public Property TotalCards() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalCards
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCards") Then
                    Throw New ExpressionFoundException("TotalCards")
                Else
                    m_TotalCards = Value
                    DirtyFields("TotalCards") = "TotalCards"
                    AssignmentParams("@param_TotalCards") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer, negatives included. Nothing ties it to ChequePayments,
    ''' ChequeReceipts or ChequesRemitted.
    ''' </summary>
    Public Property TotalCheques() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalCheques
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalCheques") Then
                    Throw New ExpressionFoundException("TotalCheques")
                Else
                    m_TotalCheques = Value
                    DirtyFields("TotalCheques") = "TotalCheques"
                    AssignmentParams("@param_TotalCheques") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    Public Property TotalDD() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalDD
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalDD") Then
                    Throw New ExpressionFoundException("TotalDD")
                Else
                    m_TotalDD = Value
                    DirtyFields("TotalDD") = "TotalDD"
                    AssignmentParams("@param_TotalDD") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    Public Property DeclarationTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_DeclarationTime
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeclarationTime") Then
                    Throw New ExpressionFoundException("DeclarationTime")
                Else
                    m_DeclarationTime = Value
                    DirtyFields("DeclarationTime") = "DeclarationTime"
                    AssignmentParams("@param_DeclarationTime") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as one String that is neither parsed nor checked here. Its content is whatever the
    ''' column or the caller supplies, and it is Nothing when never loaded.
    ''' </summary>
    Public Property CashDenomination() As String
        Get
            If Not Me.IsAffected Then
                Return m_CashDenomination
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashDenomination") Then
                    Throw New ExpressionFoundException("CashDenomination")
                Else
                    m_CashDenomination = Value
                    DirtyFields("CashDenomination") = "CashDenomination"
                    AssignmentParams("@param_CashDenomination") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remitted amounts are separate columns from the sales and receipts. For example, CashSales
    ''' 155 and CashRemitted 150 are both stored as given, and the difference of 5 is not computed
    ''' here.
    ''' </summary>
    Public Property CashRemitted() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CashRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashRemitted") Then
                    Throw New ExpressionFoundException("CashRemitted")
                Else
                    m_CashRemitted = Value
                    DirtyFields("CashRemitted") = "CashRemitted"
                    AssignmentParams("@param_CashRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The remitted card value (Double) and the remitted card count (CardsRemitted, Integer) are
    ''' set independently. Setting one leaves the other's dirty state unchanged.
    ''' </summary>
    Public Property CardValueRemitted() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CardValueRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardValueRemitted") Then
                    Throw New ExpressionFoundException("CardValueRemitted")
                Else
                    m_CardValueRemitted = Value
                    DirtyFields("CardValueRemitted") = "CardValueRemitted"
                    AssignmentParams("@param_CardValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CouponValueRemitted holds a Double amount, while CouponsRemitted below holds an Integer
    ''' count. They share no field or key.
    ''' </summary>
    Public Property CouponValueRemitted() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CouponValueRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponValueRemitted") Then
                    Throw New ExpressionFoundException("CouponValueRemitted")
                Else
                    m_CouponValueRemitted = Value
                    DirtyFields("CouponValueRemitted") = "CouponValueRemitted"
                    AssignmentParams("@param_CouponValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' While IsAffected is True this getter throws even if a value was set earlier. A value set
    ''' before that point cannot be read back through the property.
    ''' </summary>
    Public Property ChequeValueRemitted() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChequeValueRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeValueRemitted") Then
                    Throw New ExpressionFoundException("ChequeValueRemitted")
                Else
                    m_ChequeValueRemitted = Value
                    DirtyFields("ChequeValueRemitted") = "ChequeValueRemitted"
                    AssignmentParams("@param_ChequeValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last of the five remitted amounts (cash, card, coupon, cheque, DD). Their sum,
    ''' e.g. 150 + 30 + 5 + 10 + 0 = 195, is not stored in this class.
    ''' </summary>
    Public Property DDValueRemitted() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DDValueRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDValueRemitted") Then
                    Throw New ExpressionFoundException("DDValueRemitted")
                Else
                    m_DDValueRemitted = Value
                    DirtyFields("DDValueRemitted") = "DDValueRemitted"
                    AssignmentParams("@param_DDValueRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set independently of TotalCards, and nothing checks that it stays within TotalCards: 7
    ''' remitted against 5 is accepted.
    ''' </summary>
    Public Property CardsRemitted() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CardsRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CardsRemitted") Then
                    Throw New ExpressionFoundException("CardsRemitted")
                Else
                    m_CardsRemitted = Value
                    DirtyFields("CardsRemitted") = "CardsRemitted"
                    AssignmentParams("@param_CardsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As in every setter, the field and both collection writes happen only after both guards pass.
    ''' </summary>
    Public Property CouponsRemitted() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CouponsRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponsRemitted") Then
                    Throw New ExpressionFoundException("CouponsRemitted")
                Else
                    m_CouponsRemitted = Value
                    DirtyFields("CouponsRemitted") = "CouponsRemitted"
                    AssignmentParams("@param_CouponsRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader fills this count through the same Visual Basic conversion as the other Integer
    ''' columns, so a fractional or out-of-range column value is handled there, not here.
    ''' </summary>
    Public Property ChequesRemitted() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChequesRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequesRemitted") Then
                    Throw New ExpressionFoundException("ChequesRemitted")
                Else
                    m_ChequesRemitted = Value
                    DirtyFields("ChequesRemitted") = "ChequesRemitted"
                    AssignmentParams("@param_ChequesRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last property, using the same three-step setter. A new column needs a property,
    ''' a field below and a line in SetFieldValuesToFieldMembers, or it will never be filled from a
    ''' row.
    ''' </summary>
    Public Property DDRemitted() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DDRemitted
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DDRemitted") Then
                    Throw New ExpressionFoundException("DDRemitted")
                Else
                    m_DDRemitted = Value
                    DirtyFields("DDRemitted") = "DDRemitted"
                    AssignmentParams("@param_DDRemitted") = Value
                End If
            Else
                Throw New NoCurrentTillInformationException()
            End If
        End Set
    End Property
#End Region

#Region " Private fields "
    ''' <summary>
    ''' The backing fields hold the last loaded or assigned value. They start at their type defaults
    ''' (0, 0.0, False, Date.MinValue, Nothing) and are included when the object is serialized.
    ''' </summary>
    Private m_ShiftNumber As Integer
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' This and m_CashDenomination are the only fields that can hold Nothing.
    ''' </summary>
    Private m_UserName As String
    ''' <summary>
    ''' The start, end and declaration fields are Date values, so an unset one holds Date.MinValue
    ''' rather than Nothing.
    ''' </summary>
    Private m_StartDate As Date
    Private m_StartTime As Date
    Private m_EndDate As Date
    Private m_EndTime As Date
    ''' <summary>
    ''' Amount fields are Double; the Integer fields further down hold counts.
    ''' </summary>
    Private m_OpeningBalance As Double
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
    Private m_CashRemitted As Double
    Private m_CardValueRemitted As Double
    Private m_CouponValueRemitted As Double
    Private m_ChequeValueRemitted As Double
    Private m_DDValueRemitted As Double
    Private m_CardsRemitted As Integer
    Private m_CouponsRemitted As Integer
    Private m_ChequesRemitted As Integer
    Private m_DDRemitted As Integer
#End Region

#Region " Methods "
    ''' <summary>
    ''' Builds an object bound to a connection and an optional transaction, which defaults to
    ''' Nothing. Table is assigned only after the base constructor returns, so anything the base
    ''' constructor does runs before Table becomes "TillInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Every instance names the same table, whatever the subclass, unless a subclass assigns
        ' Table again after this constructor.
        Me.Table = "TillInformation"
    End Sub

    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag to the base constructor
    ''' unchanged; IsLockRequired defaults to False. As in the other constructor, Table is set
    ''' afterwards, so work in the base constructor happens before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TillInformation"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the backing fields, in declaration order, without going
    ''' through the properties. No IsAffected or ExpressionParams check runs, and nothing is added
    ''' to DirtyFields or AssignmentParams. The reader must already be positioned on a row, and the
    ''' method is Overridable so a subclass can replace or extend the copy.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each line looks up the column ordinal by name twice. GetOrdinal throws when the named
        ' column is not in the result, so every column listed here must be selected.
        Try
            ' A NULL column is skipped, so the field keeps what it held before. Reusing an object
            ' for a second row can leave a value from the first row in any column that is NULL in
            ' the second.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then m_ShiftNumber = Reader.GetValue(Reader.GetOrdinal("ShiftNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            ' GetValue returns Object, and the assignment relies on Visual Basic's implicit
            ' conversion, so a non-string column value is turned into its string form here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            ' A value that Visual Basic cannot convert to Date throws InvalidCastException, which
            ' stops the remaining columns from being copied.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartDate")) Then m_StartDate = Reader.GetValue(Reader.GetOrdinal("StartDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartTime")) Then m_StartTime = Reader.GetValue(Reader.GetOrdinal("StartTime"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndDate")) Then m_EndDate = Reader.GetValue(Reader.GetOrdinal("EndDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndTime")) Then m_EndTime = Reader.GetValue(Reader.GetOrdinal("EndTime"))
            ' A Decimal or Single column value is converted to the Double field; for example, a
            ' Decimal 12.50 becomes 12.5.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then m_OpeningBalance = Reader.GetValue(Reader.GetOrdinal("OpeningBalance"))
            ' Visual Basic's conversion to Boolean turns a numeric 0 into False and any other
            ' number, e.g. 1 or -1, into True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsCashier")) Then m_IsCashier = Reader.GetValue(Reader.GetOrdinal("IsCashier"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashInHand")) Then m_CashInHand = Reader.GetValue(Reader.GetOrdinal("CashInHand"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCashPickup")) Then m_TotalCashPickup = Reader.GetValue(Reader.GetOrdinal("TotalCashPickup"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashSales")) Then m_CashSales = Reader.GetValue(Reader.GetOrdinal("CashSales"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditSales")) Then m_CreditSales = Reader.GetValue(Reader.GetOrdinal("CreditSales"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardSales")) Then m_CardSales = Reader.GetValue(Reader.GetOrdinal("CardSales"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponSales")) Then m_CouponSales = Reader.GetValue(Reader.GetOrdinal("CouponSales"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPayments")) Then m_CashPayments = Reader.GetValue(Reader.GetOrdinal("CashPayments"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashReceipts")) Then m_CashReceipts = Reader.GetValue(Reader.GetOrdinal("CashReceipts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePayments")) Then m_ChequePayments = Reader.GetValue(Reader.GetOrdinal("ChequePayments"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeReceipts")) Then m_ChequeReceipts = Reader.GetValue(Reader.GetOrdinal("ChequeReceipts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardPayments")) Then m_CardPayments = Reader.GetValue(Reader.GetOrdinal("CardPayments"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardReceipts")) Then m_CardReceipts = Reader.GetValue(Reader.GetOrdinal("CardReceipts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDPayments")) Then m_DDPayments = Reader.GetValue(Reader.GetOrdinal("DDPayments"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDReceipts")) Then m_DDReceipts = Reader.GetValue(Reader.GetOrdinal("DDReceipts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherPayments")) Then m_OtherPayments = Reader.GetValue(Reader.GetOrdinal("OtherPayments"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherReceipts")) Then m_OtherReceipts = Reader.GetValue(Reader.GetOrdinal("OtherReceipts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PettyCashIn")) Then m_PettyCashIn = Reader.GetValue(Reader.GetOrdinal("PettyCashIn"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PettyCashOut")) Then m_PettyCashOut = Reader.GetValue(Reader.GetOrdinal("PettyCashOut"))
            ' Integer fields go through a Visual Basic conversion that rounds a fractional number
            ' to the nearest integer, with ties going to the even one: 2.5 becomes 2 and 3.5
            ' becomes 4. A value outside Integer's range throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCoupons")) Then m_TotalCoupons = Reader.GetValue(Reader.GetOrdinal("TotalCoupons"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCards")) Then m_TotalCards = Reader.GetValue(Reader.GetOrdinal("TotalCards"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalCheques")) Then m_TotalCheques = Reader.GetValue(Reader.GetOrdinal("TotalCheques"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalDD")) Then m_TotalDD = Reader.GetValue(Reader.GetOrdinal("TotalDD"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeclarationTime")) Then m_DeclarationTime = Reader.GetValue(Reader.GetOrdinal("DeclarationTime"))
            ' The denomination text is copied as one string, with no parsing or splitting.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashDenomination")) Then m_CashDenomination = Reader.GetValue(Reader.GetOrdinal("CashDenomination"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashRemitted")) Then m_CashRemitted = Reader.GetValue(Reader.GetOrdinal("CashRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardValueRemitted")) Then m_CardValueRemitted = Reader.GetValue(Reader.GetOrdinal("CardValueRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponValueRemitted")) Then m_CouponValueRemitted = Reader.GetValue(Reader.GetOrdinal("CouponValueRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeValueRemitted")) Then m_ChequeValueRemitted = Reader.GetValue(Reader.GetOrdinal("ChequeValueRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDValueRemitted")) Then m_DDValueRemitted = Reader.GetValue(Reader.GetOrdinal("DDValueRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardsRemitted")) Then m_CardsRemitted = Reader.GetValue(Reader.GetOrdinal("CardsRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponsRemitted")) Then m_CouponsRemitted = Reader.GetValue(Reader.GetOrdinal("CouponsRemitted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequesRemitted")) Then m_ChequesRemitted = Reader.GetValue(Reader.GetOrdinal("ChequesRemitted"))
            ' The Try block covers every column, so an error on any one of them reaches the Catch
            ' below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DDRemitted")) Then m_DDRemitted = Reader.GetValue(Reader.GetOrdinal("DDRemitted"))
        Catch ex As Exception
            ' Passes the same exception object on to the caller. Fields assigned by earlier lines
            ' keep their new values, so a failed load can leave the object holding part of the new
            ' row and part of the old.
            Throw ex
        End Try
    End Sub
#End Region

End Class
