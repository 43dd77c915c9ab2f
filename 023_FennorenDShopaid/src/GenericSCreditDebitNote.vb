''' <summary>
''' Holds one row of the table named "SCreditDebitNote" as typed members, with one guarded property
''' per column, for subclasses to build on. The constructors pass the connection, the optional
''' transaction and, in the second form, a condition and lock flag to GenericWrapper, then set
''' Table. SetFieldValuesToFieldMembers copies a data reader's current row into the members and
''' skips NULL columns. Every getter and setter first checks IsAffected and throws
''' NoCurrentSCreditDebitNoteException when it is set. A setter also refuses a column already in
''' ExpressionParams; otherwise it stores the value and records the column in DirtyFields and the
''' value in AssignmentParams.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSCreditDebitNote
    Inherits GenericWrapper


#Region "Class Member Declarations"
    ''' <summary>
    ''' Backing members for the properties below. Each keeps its type default (0, Nothing, False or
    ''' the minimum Date) until a setter or SetFieldValuesToFieldMembers writes it. A NULL column
    ''' never overwrites it.
    ''' </summary>
    Private m_Notenumber As Integer
    ''' <summary>
    ''' Byte holds only 0 to 255. A column value of 300 makes the CType in
    ''' SetFieldValuesToFieldMembers throw an OverflowException.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_TransactionDate As Date
    Private m_TransactiionTime As Date
    Private m_Type As Integer
    Private m_SupplierCode As String
    Private m_Description As String
    ''' <summary>
    ''' Amount, GrossAmount and TaxAmount are stored and written independently. No code here derives
    ''' one from the others or checks that they agree.
    ''' </summary>
    Private m_Amount As Double
    ''' <summary>
    ''' Like Status and TransactionType, this is a Byte code whose meanings are not defined in this
    ''' class, so any value from 0 to 255 is accepted.
    ''' </summary>
    Private m_TransactionValidity As Byte
    Private m_Status As Byte
    Private m_TerminalNumber As Integer
    Private m_UserName As String
    ''' <summary>
    ''' Like CancelledTime, CancelledUser and CancellationReason, this member is only written by its
    ''' setter or by the reader. No code here ties it to Status.
    ''' </summary>
    Private m_CancelledDate As Date
    Private m_CancelledTime As Date
    Private m_CancelledUser As String
    Private m_CancellationReason As String
    Private m_ReferenceInvoice As String
    Private m_ReferenceDate As Date
    Private m_DivisionCode As String
    Private m_TransactionType As Byte
    Private m_RefVoucherNo As String
    Private m_RefVoucherDate As Date
    ''' <summary>
    ''' Boolean flag. When read from the database, CType converts the column value, so a numeric 0
    ''' becomes False and any other number becomes True.
    ''' </summary>
    Private m_AffectPurchase As Boolean
    Private m_TaxCode As Integer
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_AffectItemCost As Boolean
#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' Every property follows the same pattern. The getter returns the member unless IsAffected is
    ''' set. The setter rejects the column if an expression is already queued for it, and otherwise
    ''' updates the member, DirtyFields and AssignmentParams together.
    ''' </summary>
    Public Property [Notenumber]() As Integer
        Get
            ' While IsAffected is True the stored member is not returned at all. Reading any
            ' property then throws instead of giving a stale value.
            If (Not Me.IsAffected) Then
                Return m_Notenumber
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes before the expression check. On an affected instance the
            ' NoCurrentSCreditDebitNoteException wins, even if an expression is also queued.
            If (Not Me.IsAffected) Then
                ' A column cannot carry both a plain value and an expression, so the key tested
                ' here must be the same string written to AssignmentParams below.
                If (Me.ExpressionParams.ContainsKey("@param_Notenumber")) Then
                    Throw (New ExpressionFoundException("Notenumber"))
                Else
                    ' The three writes happen only after both checks pass, so a rejected
                    ' assignment leaves the member, DirtyFields and AssignmentParams unchanged.
                    ' For example, setting 42 stores 42, marks "Notenumber" dirty and records 42
                    ' under "@param_Notenumber".
                    m_Notenumber = Value
                    ' The key and the value are both the column name. Setting the property twice
                    ' writes the same pair again, while the member and the parameter take the
                    ' newer value.
                    DirtyFields("Notenumber") = "Notenumber"
                    Me.AssignmentParams("@param_Notenumber") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guards as Notenumber. Because the type is Byte, a caller passing an Integer above 255
    ''' gets an overflow before the setter body runs.
    ''' </summary>
    Public Property [SeriesTransId]() As Byte
        Get
            If (Not Me.IsAffected) Then
                Return m_SeriesTransId
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not Me.IsAffected) Then
                ' Each property tests only its own "@param_" key. An expression on SeriesName does
                ' not block setting SeriesTransId.
                If (Me.ExpressionParams.ContainsKey("@param_SeriesTransId")) Then
                    Throw (New ExpressionFoundException("SeriesTransId"))
                Else
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property. Nothing is trimmed or checked, so Nothing and an empty string are both
    ''' stored and recorded as given.
    ''' </summary>
    Public Property [SeriesName]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_SeriesName
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_SeriesName")) Then
                    Throw (New ExpressionFoundException("SeriesName"))
                Else
                    ' When assigned Nothing, the member becomes Nothing, and Nothing is also what
                    ' AssignmentParams records for "@param_SeriesName".
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is stored as a String with no format check, so any text the caller passes is
    ''' recorded as is.
    ''' </summary>
    Public Property [TransNo]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_TransNo
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransNo")) Then
                    Throw (New ExpressionFoundException("TransNo"))
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date property. The setter stores the full Date value passed, including any time part, with
    ''' no truncation.
    ''' </summary>
    Public Property [TransactionDate]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_TransactionDate
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionDate")) Then
                    Throw (New ExpressionFoundException("TransactionDate"))
                Else
                    m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This time value is kept as a Date separate from TransactionDate. The two are never combined
    ''' or compared here.
    ''' </summary>
    Public Property [TransactiionTime]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_TransactiionTime
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactiionTime")) Then
                    Throw (New ExpressionFoundException("TransactiionTime"))
                Else
                    m_TransactiionTime = Value
                    DirtyFields("TransactiionTime") = "TransactiionTime"
                    Me.AssignmentParams("@param_TransactiionTime") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column named Type. No range is enforced, so negative values are stored and recorded
    ''' like any other.
    ''' </summary>
    Public Property [Type]() As Integer
        Get
            If (Not Me.IsAffected) Then
                Return m_Type
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_Type")) Then
                    Throw (New ExpressionFoundException("Type"))
                Else
                    m_Type = Value
                    DirtyFields("Type") = "Type"
                    Me.AssignmentParams("@param_Type") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierCode is stored as given, with no lookup or validation against other data.
    ''' </summary>
    Public Property [SupplierCode]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_SupplierCode
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_SupplierCode")) Then
                    Throw (New ExpressionFoundException("SupplierCode"))
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [Description]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_Description
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_Description")) Then
                    Throw (New ExpressionFoundException("Description"))
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    Me.AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [Amount]() As Double
        Get
            If (Not Me.IsAffected) Then
                Return m_Amount
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_Amount")) Then
                    Throw (New ExpressionFoundException("Amount"))
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    Me.AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [TransactionValidity]() As Byte
        Get
            If (Not Me.IsAffected) Then
                Return m_TransactionValidity
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw (New ExpressionFoundException("TransactionValidity"))
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Status is a raw Byte. Setting it does not change CancelledDate, CancelledTime, CancelledUser
    ''' or CancellationReason, and a caller must set those separately.
    ''' </summary>
    Public Property [Status]() As Byte
        Get
            If (Not Me.IsAffected) Then
                Return m_Status
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_Status")) Then
                    Throw (New ExpressionFoundException("Status"))
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    Me.AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column with no range check. Zero and negative numbers are accepted.
    ''' </summary>
    Public Property [TerminalNumber]() As Integer
        Get
            If (Not Me.IsAffected) Then
                Return m_TerminalNumber
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TerminalNumber")) Then
                    Throw (New ExpressionFoundException("TerminalNumber"))
                Else
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName has no length or content check. Nothing and empty strings pass through to
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Property [UserName]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_UserName
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_UserName")) Then
                    Throw (New ExpressionFoundException("UserName"))
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Together with CancelledTime, this holds the cancellation moment as two separate Date
    ''' members, each written only through its own setter or the reader.
    ''' </summary>
    Public Property [CancelledDate]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_CancelledDate
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledDate")) Then
                    Throw (New ExpressionFoundException("CancelledDate"))
                Else
                    m_CancelledDate = Value
                    DirtyFields("CancelledDate") = "CancelledDate"
                    Me.AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [CancelledTime]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_CancelledTime
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledTime")) Then
                    Throw (New ExpressionFoundException("CancelledTime"))
                Else
                    m_CancelledTime = Value
                    DirtyFields("CancelledTime") = "CancelledTime"
                    Me.AssignmentParams("@param_CancelledTime") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [CancelledUser]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_CancelledUser
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledUser")) Then
                    Throw (New ExpressionFoundException("CancelledUser"))
                Else
                    m_CancelledUser = Value
                    DirtyFields("CancelledUser") = "CancelledUser"
                    Me.AssignmentParams("@param_CancelledUser") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free-text reason, stored and recorded without validation.
    ''' </summary>
    Public Property [CancellationReason]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_CancellationReason
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CancellationReason")) Then
                    Throw (New ExpressionFoundException("CancellationReason"))
                Else
                    m_CancellationReason = Value
                    DirtyFields("CancellationReason") = "CancellationReason"
                    Me.AssignmentParams("@param_CancellationReason") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceInvoice and ReferenceDate are independent members. Setting one neither requires nor
    ''' updates the other.
    ''' </summary>
    Public Property [ReferenceInvoice]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_ReferenceInvoice
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReferenceInvoice")) Then
                    Throw (New ExpressionFoundException("ReferenceInvoice"))
                Else
                    m_ReferenceInvoice = Value
                    DirtyFields("ReferenceInvoice") = "ReferenceInvoice"
                    Me.AssignmentParams("@param_ReferenceInvoice") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [ReferenceDate]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_ReferenceDate
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReferenceDate")) Then
                    Throw (New ExpressionFoundException("ReferenceDate"))
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is stored as a String with no normalisation, so case and spacing are kept
    ''' exactly as passed.
    ''' </summary>
    Public Property [DivisionCode]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_DivisionCode
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_DivisionCode")) Then
                    Throw (New ExpressionFoundException("DivisionCode"))
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [TransactionType]() As Byte
        Get
            If (Not Me.IsAffected) Then
                Return m_TransactionType
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionType")) Then
                    Throw (New ExpressionFoundException("TransactionType"))
                Else
                    m_TransactionType = Value
                    DirtyFields("TransactionType") = "TransactionType"
                    Me.AssignmentParams("@param_TransactionType") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' RefVoucherNo and RefVoucherDate form another reference pair, handled with no link between
    ''' them in this class.
    ''' </summary>
    Public Property [RefVoucherNo]() As String
        Get
            If (Not Me.IsAffected) Then
                Return m_RefVoucherNo
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_RefVoucherNo")) Then
                    Throw (New ExpressionFoundException("RefVoucherNo"))
                Else
                    m_RefVoucherNo = Value
                    DirtyFields("RefVoucherNo") = "RefVoucherNo"
                    Me.AssignmentParams("@param_RefVoucherNo") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [RefVoucherDate]() As Date
        Get
            If (Not Me.IsAffected) Then
                Return m_RefVoucherDate
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_RefVoucherDate")) Then
                    Throw (New ExpressionFoundException("RefVoucherDate"))
                Else
                    m_RefVoucherDate = Value
                    DirtyFields("RefVoucherDate") = "RefVoucherDate"
                    Me.AssignmentParams("@param_RefVoucherDate") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column. A False assignment is still marked dirty and recorded, so "unchanged" is
    ''' judged by DirtyFields, not by the value.
    ''' </summary>
    Public Property [AffectPurchase]() As Boolean
        Get
            If (Not Me.IsAffected) Then
                Return m_AffectPurchase
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_AffectPurchase")) Then
                    Throw (New ExpressionFoundException("AffectPurchase"))
                Else
                    m_AffectPurchase = Value
                    DirtyFields("AffectPurchase") = "AffectPurchase"
                    Me.AssignmentParams("@param_AffectPurchase") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxCode is an Integer. Nothing in this class checks it against TaxAmount or GrossAmount.
    ''' </summary>
    Public Property [TaxCode]() As Integer
        Get
            If (Not Me.IsAffected) Then
                Return m_TaxCode
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TaxCode")) Then
                    Throw (New ExpressionFoundException("TaxCode"))
                Else
                    m_TaxCode = Value
                    DirtyFields("TaxCode") = "TaxCode"
                    Me.AssignmentParams("@param_TaxCode") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrossAmount is set independently. For example, GrossAmount 100 with TaxAmount 18 does not
    ''' make Amount 118 unless the caller also sets Amount.
    ''' </summary>
    Public Property [GrossAmount]() As Double
        Get
            If (Not Me.IsAffected) Then
                Return m_GrossAmount
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_GrossAmount")) Then
                    Throw (New ExpressionFoundException("GrossAmount"))
                Else
                    m_GrossAmount = Value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    Public Property [TaxAmount]() As Double
        Get
            If (Not Me.IsAffected) Then
                Return m_TaxAmount
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TaxAmount")) Then
                    Throw (New ExpressionFoundException("TaxAmount"))
                Else
                    m_TaxAmount = Value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    Me.AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last column property. Like AffectPurchase, it records False as readily as True.
    ''' </summary>
    Public Property [AffectItemCost]() As Boolean
        Get
            If (Not Me.IsAffected) Then
                Return m_AffectItemCost
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_AffectItemCost")) Then
                    Throw (New ExpressionFoundException("AffectItemCost"))
                Else
                    m_AffectItemCost = Value
                    DirtyFields("AffectItemCost") = "AffectItemCost"
                    Me.AssignmentParams("@param_AffectItemCost") = Value
                End If
            Else
                Throw (New NoCurrentSCreditDebitNoteException())
            End If
        End Set
    End Property
#End Region

#Region "Class Constructor Declarations"
    ''' <summary>
    ''' Protected because the class is MustInherit, so only a subclass can construct it. The
    ''' transaction defaults to Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor returns. Anything the base constructor does
        ' runs before Table holds "SCreditDebitNote".
        MyBase.Table = "SCreditDebitNote"
    End Sub
    ''' <summary>
    ''' This form also passes a condition string and a lock flag, which defaults to False, straight
    ''' to the base constructor. No condition or lock handling is done in this class itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set again here because each constructor calls its own base overload. Removing this line
        ' would leave Table unset for instances built with a condition.
        MyBase.Table = "SCreditDebitNote"
    End Sub
#End Region

#Region "Class Property Setter"
    ''' <summary>
    ''' Overridable so a subclass can read further columns. It reads only the reader's current row,
    ''' so the caller must have advanced the reader to a row first. All twenty-eight columns must be
    ''' present in the result set, because GetOrdinal fails for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The ordinal is looked up twice per column, once for the NULL test and once for the
            ' read. A NULL column skips the assignment and keeps the member's previous value,
            ' whether that is a default or a value set earlier.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Notenumber"))) Then m_Notenumber = CType(Reader.GetValue(Reader.GetOrdinal("Notenumber")), Integer)
            ' CType to Byte throws when the stored number is outside 0 to 255. Any such failure
            ' ends the loading at this column, and members read before it keep their new values.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId"))) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            ' The column value must convert to Date. A string column is parsed by CType, and text
            ' that cannot be parsed throws and stops the loading here.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate"))) Then m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactiionTime"))) Then m_TransactiionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactiionTime")), Date)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Type"))) Then m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Description"))) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            ' CType to Double converts numeric column types such as decimal or integer. A decimal
            ' value is widened to the nearest Double.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Amount"))) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Status"))) Then m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber"))) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate"))) Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime"))) Then m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), Date)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser"))) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason"))) Then m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceInvoice"))) Then m_ReferenceInvoice = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceInvoice")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate"))) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType"))) Then m_TransactionType = CType(Reader.GetValue(Reader.GetOrdinal("TransactionType")), Byte)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RefVoucherNo"))) Then m_RefVoucherNo = CType(Reader.GetValue(Reader.GetOrdinal("RefVoucherNo")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RefVoucherDate"))) Then m_RefVoucherDate = CType(Reader.GetValue(Reader.GetOrdinal("RefVoucherDate")), Date)
            ' A bit or numeric column becomes a Boolean here, with zero mapping to False and
            ' nonzero to True.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AffectPurchase"))) Then m_AffectPurchase = CType(Reader.GetValue(Reader.GetOrdinal("AffectPurchase")), Boolean)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode"))) Then m_TaxCode = CType(Reader.GetValue(Reader.GetOrdinal("TaxCode")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount"))) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount"))) Then m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            ' Members are assigned directly rather than through the properties. Loading therefore
            ' skips the IsAffected and ExpressionParams checks and adds nothing to DirtyFields or
            ' AssignmentParams.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AffectItemCost"))) Then m_AffectItemCost = CType(Reader.GetValue(Reader.GetOrdinal("AffectItemCost")), Boolean)
        Catch ex As Exception
            ' Any exception from GetOrdinal, IsDBNull, GetValue or a conversion goes back to the
            ' caller. Members already assigned before the failing column are not rolled back.
            Throw (ex)
        End Try
    End Sub
#End Region

End Class
