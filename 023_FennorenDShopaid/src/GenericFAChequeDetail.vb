''' <summary>Generic object for the FAChequeDetail table.</summary>
<Serializable()> _
Public MustInherit Class GenericFAChequeDetail
    Inherits Fennoren.GenericWrapper
    'Field Members
    '* Use these field members to hold the field values in their native types.
    Private m_LinkId As Integer
    ''' <summary>
    ''' Each m_ member holds one FAChequeDetail column in its .NET type and is filled either by
    ''' SetFieldValuesToFieldMembers or by the matching property setter. A String member such as
    ''' this one stays Nothing until a non-null value is read or assigned.
    ''' </summary>
    Private m_LedgerId As String
    Private m_SubId As Integer
    Private m_VoucherId As Integer
    Private m_CollectingBank As String
    ''' <summary>
    ''' VoucherDate and VoucherTime are two separate DateTime columns. A DateTime member that is
    ''' never filled holds DateTime.MinValue, because the reader skips null columns instead of
    ''' clearing the member.
    ''' </summary>
    Private m_VoucherDate As DateTime
    Private m_VoucherTime As DateTime
    Private m_ChequeNumber As String
    Private m_ChequeDate As DateTime
    Private m_ChequePresentedDate As DateTime
    Private m_ChequeCCollectedDate As DateTime
    Private m_CollectionStatus As String
    Private m_TransactionValidity As Integer
    ''' <summary>
    ''' The amount is held as a Double, not a Decimal, so whatever numeric type the column returns
    ''' passes through a conversion to Double when it is read.
    ''' </summary>
    Private m_ChequeAmount As Double
    Private m_WithdrawDate As DateTime
    Private m_CollectingBankCode As Integer
    Private m_PartyName As String
    Private m_IssuingBankName As String
    Private m_IssuingBankCode As Integer
    Private m_IssuingBankPincode As String
    Private m_OriginalVoucherId As Integer
    Private m_IssuingBankStation As Integer
    Private m_VoucherNumber As String
    Private m_ReconcileNo As Integer
    Private m_ReconcileDate As DateTime
    ''' <summary>
    ''' A Byte member, so only 0 through 255 fit. A larger value read from the column makes CType
    ''' throw an OverflowException inside SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_ChequeProcessMethod As Byte

    'Properties
    '* The properties throw an error when no current record is present.

    ''' <summary>Field for manipulating the LinkId field.</summary>
    Public Property LinkId() As Integer
        Get
            ' The getter only returns the cached member and never touches the database. When
            ' IsAffected is True, every read fails with NoCurrentFAChequeDetailException instead
            ' of returning the member.
            If Not MyBase.IsAffected() Then
                Return m_LinkId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' A successful set does three things in order: it stores the value in the member,
            ' marks the column in DirtyFields, and puts the value under its parameter key in
            ' AssignmentParams. Because of this, the getter returns the new value at once, before
            ' anything is written to the table.
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. The key must be exactly '@param_' plus the column name, or this check and
                ' the AssignmentParams entry two lines below would stop referring to the same
                ' parameter.
                If ExpressionParams.ContainsKey("@param_LinkId") Then
                    Throw New ExpressionFoundException("LinkId")
                Else
                    m_LinkId = Value
                    ' DirtyFields is keyed by the column name itself, so setting LinkId twice
                    ' writes the same key again rather than adding a second entry.
                    DirtyFields("LinkId") = "LinkId"
                    ' The last value set wins. A second assignment replaces the value stored under
                    ' '@param_LinkId', so only the final value reaches AssignmentParams.
                    AssignmentParams("@param_LinkId") = Value
                End If
            Else
                ' The IsAffected test comes before the ExpressionParams test. With IsAffected
                ' True, a caller gets NoCurrentFAChequeDetailException even when an expression is
                ' also registered for LinkId.
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the LedgerId field.</summary>
    Public Property LedgerId() As String
        Get
            ' For a String column this can return Nothing. That happens when the column was null
            ' on load or was never set, because null columns are skipped and never written into
            ' m_LedgerId.
            If Not MyBase.IsAffected() Then
                Return m_LedgerId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LedgerId") Then
                    Throw New ExpressionFoundException("LedgerId")
                Else
                    ' Nothing is accepted and stored as given. No trimming, length or null check
                    ' is made in this setter, so it places no limit on LedgerId.
                    m_LedgerId = Value
                    DirtyFields("LedgerId") = "LedgerId"
                    AssignmentParams("@param_LedgerId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the SubId field.</summary>
    Public Property SubId() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_SubId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubId") Then
                    Throw New ExpressionFoundException("SubId")
                Else
                    ' SubId is a plain Integer with no range check. Zero or a negative number is
                    ' stored and passed into AssignmentParams exactly like any other value.
                    m_SubId = Value
                    DirtyFields("SubId") = "SubId"
                    AssignmentParams("@param_SubId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the VoucherId field.</summary>
    Public Property VoucherId() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_VoucherId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherId") Then
                    Throw New ExpressionFoundException("VoucherId")
                Else
                    ' VoucherId is set independently of VoucherNumber and OriginalVoucherId.
                    ' Changing one does not update the others, so a caller that needs them
                    ' consistent must assign each one.
                    m_VoucherId = Value
                    DirtyFields("VoucherId") = "VoucherId"
                    AssignmentParams("@param_VoucherId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the CollectingBank field.</summary>
    Public Property CollectingBank() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then
                    Throw New ExpressionFoundException("CollectingBank")
                Else
                    ' Only the bank name changes here. CollectingBankCode is a separate column
                    ' with its own setter and is not kept in step with this one.
                    m_CollectingBank = Value
                    DirtyFields("CollectingBank") = "CollectingBank"
                    AssignmentParams("@param_CollectingBank") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the VoucherDate field.</summary>
    Public Property VoucherDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_VoucherDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' The full DateTime, including any time part, is stored and passed as the parameter
            ' value. VoucherTime is a separate column and is not derived from this one.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherDate") Then
                    Throw New ExpressionFoundException("VoucherDate")
                Else
                    m_VoucherDate = Value
                    DirtyFields("VoucherDate") = "VoucherDate"
                    AssignmentParams("@param_VoucherDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the VoucherTime field.</summary>
    Public Property VoucherTime() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_VoucherTime
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherTime") Then
                    Throw New ExpressionFoundException("VoucherTime")
                Else
                    ' VoucherTime is also a full DateTime. Whatever date part the caller supplies
                    ' is passed unchanged in AssignmentParams, since nothing here strips it.
                    m_VoucherTime = Value
                    DirtyFields("VoucherTime") = "VoucherTime"
                    AssignmentParams("@param_VoucherTime") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequeNumber field.</summary>
    Public Property ChequeNumber() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequeNumber
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNumber") Then
                    Throw New ExpressionFoundException("ChequeNumber")
                Else
                    ' Kept as a String, so a cheque number such as '000123' keeps its leading
                    ' zeros, which an Integer member would drop to 123.
                    m_ChequeNumber = Value
                    DirtyFields("ChequeNumber") = "ChequeNumber"
                    AssignmentParams("@param_ChequeNumber") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequeDate field.</summary>
    Public Property ChequeDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else
                    ' No ordering is checked between ChequeDate, ChequePresentedDate and
                    ' ChequeCCollectedDate. Each date setter accepts any DateTime on its own.
                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequePresentedDate field.</summary>
    Public Property ChequePresentedDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequePresentedDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then
                    Throw New ExpressionFoundException("ChequePresentedDate")
                Else
                    ' Assigning Nothing to this DateTime property stores DateTime.MinValue, and
                    ' that value, not a null, is what goes into AssignmentParams.
                    m_ChequePresentedDate = Value
                    DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
                    AssignmentParams("@param_ChequePresentedDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequeCCollectedDate field.</summary>
    Public Property ChequeCCollectedDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequeCCollectedDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeCCollectedDate") Then
                    Throw New ExpressionFoundException("ChequeCCollectedDate")
                Else
                    ' The double C in ChequeCCollectedDate appears in four places: the member, the
                    ' DirtyFields key, the parameter key and the reader column name. All four must
                    ' change together if the column is renamed.
                    m_ChequeCCollectedDate = Value
                    DirtyFields("ChequeCCollectedDate") = "ChequeCCollectedDate"
                    AssignmentParams("@param_ChequeCCollectedDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the CollectionStatus field.</summary>
    Public Property CollectionStatus() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_CollectionStatus
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectionStatus") Then
                    Throw New ExpressionFoundException("CollectionStatus")
                Else
                    ' Any string is stored as the status. This setter does not check it against a
                    ' set of allowed values.
                    m_CollectionStatus = Value
                    DirtyFields("CollectionStatus") = "CollectionStatus"
                    AssignmentParams("@param_CollectionStatus") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the TransactionValidity field.</summary>
    Public Property TransactionValidity() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    ' Stored as a plain Integer with no range check, so any value the caller
                    ' passes reaches AssignmentParams.
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequeAmount field.</summary>
    Public Property ChequeAmount() As Double
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New ExpressionFoundException("ChequeAmount")
                Else
                    ' Any Double is accepted, including zero, negative values and NaN. No rounding
                    ' to a currency precision is applied before the value goes into
                    ' AssignmentParams.
                    m_ChequeAmount = Value
                    DirtyFields("ChequeAmount") = "ChequeAmount"
                    AssignmentParams("@param_ChequeAmount") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the WithdrawDate field.</summary>
    Public Property WithdrawDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_WithdrawDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WithdrawDate") Then
                    Throw New ExpressionFoundException("WithdrawDate")
                Else
                    ' A DateTime cannot be Nothing. An unset WithdrawDate therefore reads as
                    ' DateTime.MinValue (1/1/0001), and if assigned it is sent as that value
                    ' rather than as a null.
                    m_WithdrawDate = Value
                    DirtyFields("WithdrawDate") = "WithdrawDate"
                    AssignmentParams("@param_WithdrawDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the CollectingBankCode field.</summary>
    Public Property CollectingBankCode() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_CollectingBankCode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBankCode") Then
                    Throw New ExpressionFoundException("CollectingBankCode")
                Else
                    ' The code is an Integer kept apart from the CollectingBank name. Assigning
                    ' one leaves the other unchanged.
                    m_CollectingBankCode = Value
                    DirtyFields("CollectingBankCode") = "CollectingBankCode"
                    AssignmentParams("@param_CollectingBankCode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the PartyName field.</summary>
    Public Property PartyName() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_PartyName
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PartyName") Then
                    Throw New ExpressionFoundException("PartyName")
                Else
                    ' PartyName is stored as given, with no trimming or length check. A value
                    ' longer than the column allows is not caught here.
                    m_PartyName = Value
                    DirtyFields("PartyName") = "PartyName"
                    AssignmentParams("@param_PartyName") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the IssuingBankName field.</summary>
    Public Property IssuingBankName() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_IssuingBankName
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankName") Then
                    Throw New ExpressionFoundException("IssuingBankName")
                Else
                    ' IssuingBankName, IssuingBankCode, IssuingBankPincode and IssuingBankStation
                    ' are four independent columns. This class does not link or validate them
                    ' against each other.
                    m_IssuingBankName = Value
                    DirtyFields("IssuingBankName") = "IssuingBankName"
                    AssignmentParams("@param_IssuingBankName") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the IssuingBankCode field.</summary>
    Public Property IssuingBankCode() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_IssuingBankCode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankCode") Then
                    Throw New ExpressionFoundException("IssuingBankCode")
                Else
                    m_IssuingBankCode = Value
                    DirtyFields("IssuingBankCode") = "IssuingBankCode"
                    AssignmentParams("@param_IssuingBankCode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the IssuingBankPincode field.</summary>
    Public Property IssuingBankPincode() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_IssuingBankPincode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankPincode") Then
                    Throw New ExpressionFoundException("IssuingBankPincode")
                Else
                    ' Kept as a String, so a pincode with leading zeros keeps them, and non-digit
                    ' characters are not rejected.
                    m_IssuingBankPincode = Value
                    DirtyFields("IssuingBankPincode") = "IssuingBankPincode"
                    AssignmentParams("@param_IssuingBankPincode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the OriginalVoucherId field.</summary>
    Public Property OriginalVoucherId() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_OriginalVoucherId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalVoucherId") Then
                    Throw New ExpressionFoundException("OriginalVoucherId")
                Else
                    ' OriginalVoucherId is a separate Integer column. Setting it does not read or
                    ' change VoucherId.
                    m_OriginalVoucherId = Value
                    DirtyFields("OriginalVoucherId") = "OriginalVoucherId"
                    AssignmentParams("@param_OriginalVoucherId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the IssuingBankStation field.</summary>
    Public Property IssuingBankStation() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_IssuingBankStation
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankStation") Then
                    Throw New ExpressionFoundException("IssuingBankStation")
                Else
                    ' IssuingBankStation is an Integer, unlike the pincode, so any leading zeros
                    ' in a value supplied as text are lost before the value reaches this setter.
                    m_IssuingBankStation = Value
                    DirtyFields("IssuingBankStation") = "IssuingBankStation"
                    AssignmentParams("@param_IssuingBankStation") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the VoucherNumber field.</summary>
    Public Property VoucherNumber() As String
        Get
            If Not MyBase.IsAffected() Then
                Return m_VoucherNumber
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherNumber") Then
                    Throw New ExpressionFoundException("VoucherNumber")
                Else
                    ' VoucherNumber is the String counterpart of the Integer VoucherId. Each is
                    ' stored under its own parameter key, so both can be set in one update.
                    m_VoucherNumber = Value
                    DirtyFields("VoucherNumber") = "VoucherNumber"
                    AssignmentParams("@param_VoucherNumber") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ReconcileNo field.</summary>
    Public Property ReconcileNo() As Integer
        Get
            If Not MyBase.IsAffected() Then
                Return m_ReconcileNo
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReconcileNo") Then
                    Throw New ExpressionFoundException("ReconcileNo")
                Else
                    ' ReconcileNo and ReconcileDate are set separately. Assigning one does not
                    ' assign the other, so an update may carry only one of them.
                    m_ReconcileNo = Value
                    DirtyFields("ReconcileNo") = "ReconcileNo"
                    AssignmentParams("@param_ReconcileNo") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ReconcileDate field.</summary>
    Public Property ReconcileDate() As DateTime
        Get
            If Not MyBase.IsAffected() Then
                Return m_ReconcileDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReconcileDate") Then
                    Throw New ExpressionFoundException("ReconcileDate")
                Else
                    ' As with the other dates, Nothing becomes DateTime.MinValue here, so a
                    ' cleared ReconcileDate is written as 1/1/0001 rather than as a null.
                    m_ReconcileDate = Value
                    DirtyFields("ReconcileDate") = "ReconcileDate"
                    AssignmentParams("@param_ReconcileDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property
    ''' <summary>Field for manipulating the ChequeProcessMethod field.</summary>
    Public Property ChequeProcessMethod() As Byte
        Get
            If Not MyBase.IsAffected() Then
                Return m_ChequeProcessMethod
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeProcessMethod") Then
                    Throw New ExpressionFoundException("ChequeProcessMethod")
                Else
                    ' A Byte parameter means an out-of-range value, such as an Integer 300, fails
                    ' in the caller's conversion to Byte before this setter runs.
                    m_ChequeProcessMethod = Value
                    DirtyFields("ChequeProcessMethod") = "ChequeProcessMethod"
                    AssignmentParams("@param_ChequeProcessMethod") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property


    ''' <summary>Constructor accepting a Connection.</summary>
    ''' <param name="Connection">Database Connection object.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The connection and transaction go straight to the base. Transaction defaults to Nothing,
        ' in which case Nothing is passed on. Table is set only after the base constructor
        ' returns, so any code in the base constructor runs before Table names FAChequeDetail.
        MyBase.New(Connection, Transaction)
        Me.Table = "FAChequeDetail"
    End Sub
    ''' <summary>Constructor accepting a Condition Clause for pulling a record.</summary>
    ''' <param name="Connection">Database Connection object used for the SELECT statement.</param>
    ''' <remarks>Pass a condition clause targetted to one and only one record as the 
    ''' WHERE clause.</remarks>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed through unchanged. Table is
        ' assigned after MyBase.New returns, so any work the base constructor does with Condition
        ' happens before Table is set to FAChequeDetail here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "FAChequeDetail"
    End Sub

    'Protected Methods
    '* Set Field Values to the Field Members.  Close the DataReader if an error occurs.
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Copies one row from Reader into the members by column name. Nothing here calls Read, so
        ' the caller must already have placed Reader on a row. The method is Overridable, so a
        ' subclass can extend the mapping.
        Try
            ' GetOrdinal is called twice per column, once for the null test and once for the read.
            ' A column missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException, which the first Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkId")) Then
                ' CType on the boxed value converts rather than only unboxing, so a Short or
                ' Decimal column still fits the Integer member. For example, a Decimal 2.5 becomes
                ' 2 under banker's rounding.
                m_LinkId = CType(Reader.GetValue(Reader.GetOrdinal("LinkId")), Integer)
            End If
            ' A null column is skipped and does not reset the member. If one instance is loaded
            ' from a second row, a null in that row leaves the first row's value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) Then
                m_LedgerId = CType(Reader.GetValue(Reader.GetOrdinal("LedgerId")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubId")) Then
                m_SubId = CType(Reader.GetValue(Reader.GetOrdinal("SubId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherId")) Then
                m_VoucherId = CType(Reader.GetValue(Reader.GetOrdinal("VoucherId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then
                m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
                ' VoucherDate and VoucherTime are read from their own columns and never combined.
                ' Each keeps whatever date and time parts the database returns.
                m_VoucherDate = CType(Reader.GetValue(Reader.GetOrdinal("VoucherDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) Then
                m_VoucherTime = CType(Reader.GetValue(Reader.GetOrdinal("VoucherTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then
                m_ChequeNumber = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
                m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) Then
                m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeCCollectedDate")) Then
                m_ChequeCCollectedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeCCollectedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionStatus")) Then
                m_CollectionStatus = CType(Reader.GetValue(Reader.GetOrdinal("CollectionStatus")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
                ' The column value is converted to Double whatever its stored numeric type, so a
                ' decimal amount arrives as the nearest Double.
                m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WithdrawDate")) Then
                m_WithdrawDate = CType(Reader.GetValue(Reader.GetOrdinal("WithdrawDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) Then
                m_CollectingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBankCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PartyName")) Then
                m_PartyName = CType(Reader.GetValue(Reader.GetOrdinal("PartyName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankName")) Then
                m_IssuingBankName = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankCode")) Then
                m_IssuingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPincode")) Then
                m_IssuingBankPincode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankPincode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalVoucherId")) Then
                m_OriginalVoucherId = CType(Reader.GetValue(Reader.GetOrdinal("OriginalVoucherId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) Then
                m_IssuingBankStation = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankStation")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
                m_VoucherNumber = CType(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReconcileNo")) Then
                m_ReconcileNo = CType(Reader.GetValue(Reader.GetOrdinal("ReconcileNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReconcileDate")) Then
                m_ReconcileDate = CType(Reader.GetValue(Reader.GetOrdinal("ReconcileDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeProcessMethod")) Then
                ' A stored value above 255 makes this CType throw OverflowException. The general
                ' Catch below then closes the reader and rethrows.
                m_ChequeProcessMethod = CType(Reader.GetValue(Reader.GetOrdinal("ChequeProcessMethod")), Byte)
            End If

        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the new exception is raised, so a missing column does
            ' not leave the reader open. The message uses ex.Message as the field part and
            ' Me.Table, which is FAChequeDetail once construction has finished.
            Reader.Close()
            ' Callers receive an ApplicationException here, not IndexOutOfRangeException. The
            ' original exception is not passed on as InnerException.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure during the copy, such as a cast or overflow error, also closes the
            ' reader before the exception propagates.
            Reader.Close()
            ' Throw ex rethrows the same exception object, but its stack trace now begins at this
            ' line rather than at the failing read inside the Try.
            Throw ex
        End Try
    End Sub

End Class
