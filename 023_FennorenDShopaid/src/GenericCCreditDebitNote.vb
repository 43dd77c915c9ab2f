' Wraps one row of the CCreditDebitNote table as a serializable base class for concrete note
' classes, built on Fennoren.GenericWrapper. Values reach the private members in two ways.
' SetFieldValuesToFieldMembers copies them from an open data reader and marks nothing. Each
' property setter stores the value, records the field name in DirtyFields, and queues the value
' under "@param_<Name>" in AssignmentParams for the base class to use. Every getter and setter
' first checks the inherited IsAffected flag and throws NoCurrentCCreditDebitNoteException when it
' is True; a setter also refuses a field already present in ExpressionParams. SetProperties and
' GetProperties move values by name through a Hashtable, with spaces stripped from the names.
Imports Fennoren
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data
''' <summary>
''' Serializable lets the runtime serialize instances. MustInherit, together with the Protected
''' constructors, means only a subclass can create one.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCCreditDebitNote
    Inherits Fennoren.GenericWrapper

#Region "Class Member Declarations"
    ''' <summary>
    ''' Integer members for the note's numeric codes. Like every member here, each starts at its
    ''' type's default (0 here) and keeps it until a reader row or a setter supplies a value.
    ''' </summary>
    Private m_NoteNumber, m_CustomerCode, m_SalesManCode, m_BilledCustomerCode, m_TaxCode As Integer
    ''' <summary>
    ''' Byte members can hold only 0 to 255. A column value outside that range makes the Byte
    ''' conversion in SetFieldValuesToFieldMembers fail.
    ''' </summary>
    Private m_SeriesTransId, m_Type, m_TransactionValidity, m_Status, m_TerminalNumber, m_TransactionMode, m_TransactionType As Byte
    ''' <summary>
    ''' String members stay Nothing, not empty, on a fresh object whose column is NULL, because the
    ''' reader step skips NULL columns instead of assigning them.
    ''' </summary>
    Private m_SeriesName, m_TransNo, m_Description, m_UserName, m_ReferenceBill, m_CancelledUser, m_CancellationReason, m_DivisionCode, m_RefReceiptNo As String
    ''' <summary>
    ''' Date members default to Date.MinValue. Transaction, reference, cancellation and receipt
    ''' dates and times are each a separate full Date, and nothing here joins a date with its time.
    ''' </summary>
    Private m_TransactionDate, m_TransactionTime, m_ReferenceDate, m_CancelledDate, m_CancelledTime, m_RefReceiptDate As Date
    ''' <summary>
    ''' Double members are binary floating point, and no rounding is applied anywhere in this class.
    ''' </summary>
    Private m_Amount, m_AmountPaid, m_BankCharges, m_GrossAmount, m_TaxAmount As Double
    ''' <summary>
    ''' AffectSales is False until a reader row or the setter says otherwise.
    ''' </summary>
    Private m_AffectSales As Boolean

#End Region

#Region "Class Property Declarations"
    Public Property NoteNumber() As Integer
        Get
            ' Reading is refused as well as writing once IsAffected is True, so GetProperties also
            ' fails in that state.
            If Not IsAffected Then
                Return m_NoteNumber
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field already bound to an expression cannot also take a plain value. The check
                ' runs before the member changes, so after the throw the old value is still in
                ' place.
                If ExpressionParams.ContainsKey("@param_NoteNumber") Then
                    Throw New ExpressionFoundException("NoteNumber")
                Else
                    ' The member, the dirty mark and the parameter are written together. Setting
                    ' the property a second time rewrites the same keys, so only the last value
                    ' stays queued.
                    m_NoteNumber = Value
                    DirtyFields("NoteNumber") = "NoteNumber"
                    AssignmentParams("@param_NoteNumber") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte property. Callers must supply a value from 0 to 255, and the value is queued as given.
    ''' </summary>
    Public Property SeriesTransId() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing or any length of text is accepted and queued unchanged; this setter does no trimming
    ''' or validation.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is a String kept apart from the Integer NoteNumber, and neither setter looks at the
    ''' other.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionDate and TransactionTime are set independently; nothing here combines them or
    ''' keeps them consistent.
    ''' </summary>
    Public Property TransactionDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionTime holds a full Date value, so its date part is whatever the caller or the
    ''' column supplied.
    ''' </summary>
    Public Property TransactionTime() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                Else
                    m_TransactionTime = Value
                    DirtyFields("TransactionTime") = "TransactionTime"
                    AssignmentParams("@param_TransactionTime") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    Public Property Type() As Byte
        Get
            If Not IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New ExpressionFoundException("Type")
                Else
                    m_Type = Value
                    DirtyFields("Type") = "Type"
                    AssignmentParams("@param_Type") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CustomerCode and BilledCustomerCode are independent Integer members; setting one never
    ''' changes the other.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Description is queued exactly as given, including Nothing.
    ''' </summary>
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Amount is stored and queued unrounded. For example, 0.1 + 0.2 goes out as
    ''' 0.30000000000000004.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte property with the same 0 to 255 range as the other Byte members.
    ''' </summary>
    Public Property TransactionValidity() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Status is a plain Byte, and no transition between values is checked here.
    ''' </summary>
    Public Property Status() As Byte
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TerminalNumber is limited to 0 to 255 by its Byte type.
    ''' </summary>
    Public Property TerminalNumber() As Byte
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName is stored as given; no lookup or check is made against any other data.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceBill and ReferenceDate are separate properties, so one can be set without the
    ''' other.
    ''' </summary>
    Public Property ReferenceBill() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceBill
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceBill") Then
                    Throw New ExpressionFoundException("ReferenceBill")
                Else
                    m_ReferenceBill = Value
                    DirtyFields("ReferenceBill") = "ReferenceBill"
                    AssignmentParams("@param_ReferenceBill") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceDate goes through the same IsAffected and ExpressionParams guards as every other
    ''' setter.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancelledDate, CancelledTime, CancelledUser and CancellationReason are four independent
    ''' properties. Setting one neither requires nor clears the others.
    ''' </summary>
    Public Property CancelledDate() As Date
        Get
            If Not IsAffected Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    m_CancelledDate = Value
                    DirtyFields("CancelledDate") = "CancelledDate"
                    AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancelledTime is a full Date, like TransactionTime.
    ''' </summary>
    Public Property CancelledTime() As Date
        Get
            If Not IsAffected Then
                Return m_CancelledTime
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledTime") Then
                    Throw New ExpressionFoundException("CancelledTime")
                Else
                    m_CancelledTime = Value
                    DirtyFields("CancelledTime") = "CancelledTime"
                    AssignmentParams("@param_CancelledTime") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancelledUser is a String queued unchanged.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    m_CancelledUser = Value
                    DirtyFields("CancelledUser") = "CancelledUser"
                    AssignmentParams("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancellationReason is queued as given, with no length limit applied here.
    ''' </summary>
    Public Property CancellationReason() As String
        Get
            If Not IsAffected Then
                Return m_CancellationReason
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancellationReason") Then
                    Throw New ExpressionFoundException("CancellationReason")
                Else
                    m_CancellationReason = Value
                    DirtyFields("CancellationReason") = "CancellationReason"
                    AssignmentParams("@param_CancellationReason") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionMode is a Byte, kept apart from Type and TransactionType.
    ''' </summary>
    Public Property TransactionMode() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionMode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionMode") Then
                    Throw New ExpressionFoundException("TransactionMode")
                Else
                    m_TransactionMode = Value
                    DirtyFields("TransactionMode") = "TransactionMode"
                    AssignmentParams("@param_TransactionMode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No relation to Amount is enforced. AmountPaid may exceed Amount or be negative as far as
    ''' this class is concerned.
    ''' </summary>
    Public Property AmountPaid() As Double
        Get
            If Not IsAffected Then
                Return m_AmountPaid
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPaid") Then
                    Throw New ExpressionFoundException("AmountPaid")
                Else
                    m_AmountPaid = Value
                    DirtyFields("AmountPaid") = "AmountPaid"
                    AssignmentParams("@param_AmountPaid") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesManCode is an Integer queued unchanged.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                Else
                    m_SalesManCode = Value
                    DirtyFields("SalesManCode") = "SalesManCode"
                    AssignmentParams("@param_SalesManCode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is a String, unlike the Integer codes, so "7" and "07" are different values.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    Public Property TransactionType() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionType
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionType") Then
                    Throw New ExpressionFoundException("TransactionType")
                Else
                    m_TransactionType = Value
                    DirtyFields("TransactionType") = "TransactionType"
                    AssignmentParams("@param_TransactionType") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BilledCustomerCode is set independently of CustomerCode.
    ''' </summary>
    Public Property BilledCustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BilledCustomerCode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledCustomerCode") Then
                    Throw New ExpressionFoundException("BilledCustomerCode")
                Else
                    m_BilledCustomerCode = Value
                    DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
                    AssignmentParams("@param_BilledCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' RefReceiptNo and RefReceiptDate are separate properties with no link enforced between them.
    ''' </summary>
    Public Property RefReceiptNo() As String
        Get
            If Not IsAffected Then
                Return m_RefReceiptNo
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefReceiptNo") Then
                    Throw New ExpressionFoundException("RefReceiptNo")
                Else
                    m_RefReceiptNo = Value
                    DirtyFields("RefReceiptNo") = "RefReceiptNo"
                    AssignmentParams("@param_RefReceiptNo") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' RefReceiptDate defaults to Date.MinValue until it is loaded or set.
    ''' </summary>
    Public Property RefReceiptDate() As Date
        Get
            If Not IsAffected Then
                Return m_RefReceiptDate
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefReceiptDate") Then
                    Throw New ExpressionFoundException("RefReceiptDate")
                Else
                    m_RefReceiptDate = Value
                    DirtyFields("RefReceiptDate") = "RefReceiptDate"
                    AssignmentParams("@param_RefReceiptDate") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BankCharges is a Double, stored unrounded and unrelated to the other amounts here.
    ''' </summary>
    Public Property BankCharges() As Double
        Get
            If Not IsAffected Then
                Return m_BankCharges
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCharges") Then
                    Throw New ExpressionFoundException("BankCharges")
                Else
                    m_BankCharges = Value
                    DirtyFields("BankCharges") = "BankCharges"
                    AssignmentParams("@param_BankCharges") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    Public Property AffectSales() As Boolean
        Get
            If Not IsAffected Then
                Return m_AffectSales
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AffectSales") Then
                    Throw New ExpressionFoundException("AffectSales")
                Else
                    m_AffectSales = Value
                    DirtyFields("AffectSales") = "AffectSales"
                    AssignmentParams("@param_AffectSales") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxCode is an Integer code queued unchanged.
    ''' </summary>
    Public Property TaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_TaxCode
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxCode") Then
                    Throw New ExpressionFoundException("TaxCode")
                Else
                    m_TaxCode = Value
                    DirtyFields("TaxCode") = "TaxCode"
                    AssignmentParams("@param_TaxCode") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No arithmetic link to Amount or TaxAmount is computed or checked. For example, GrossAmount
    ''' 1180 and TaxAmount 180 are stored as given, whatever Amount holds.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = Value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentCCreditDebitNoteException()
            End If
        End Set
    End Property


#End Region

#Region "Constructors"

    'Custructor
    Protected Sub New( _
    ByVal Connection As IDbConnection _
    , Optional ByVal Transaction As IDbTransaction = Nothing _
    )
        ' The base constructor runs first with the connection and the optional transaction. The
        ' table name is set only after it returns.
        MyBase.New(Connection, Transaction)
        ' All subclasses share this table name. The base class and the column reader's error
        ' message both use it.
        MyBase.Table = "CCreditDebitNote"
    End Sub

    ''' <summary>
    ''' This constructor passes a condition and a lock flag through to the base class.
    ''' IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
    ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing _
    , Optional ByVal IsLockRequired As Boolean = False _
    )
        ' The Condition, Connection, Transaction and IsLockRequired arguments are forwarded
        ' unchanged.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The table name is set after the base call, as in the first constructor.
        MyBase.Table = "CCreditDebitNote"

    End Sub
#End Region

#Region "SetFieldValuesToFieldMembers"

    'Reader methods for Assignment of values from the Reader
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Each column is looked up by name, and a NULL column leaves its member untouched. An
        ' object loaded from a second row therefore keeps the first row's value wherever the
        ' second row is NULL. Members are written directly, so a load creates no dirty marks or
        ' parameters.
        Try
            ' CType from Object follows Visual Basic conversion rules. For example, a Decimal
            ' column value of 12.5 becomes the Integer 12 through round-half-to-even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoteNumber")) Then
                m_NoteNumber = CType(Reader.GetValue(Reader.GetOrdinal("NoteNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' A column value of 300 cannot become a Byte. The resulting OverflowException is
                ' handled by the general catch below.
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                ' The column value is converted to Date; a value that cannot convert fails into
                ' the general catch.
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then
                m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                ' A Decimal column such as 19.99 becomes the nearest Double, which may not equal
                ' the decimal value exactly.
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBill")) Then
                m_ReferenceBill = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceBill")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
                m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
                m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then
                m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) Then
                m_AmountPaid = CType(Reader.GetValue(Reader.GetOrdinal("AmountPaid")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
                m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then
                m_TransactionType = CType(Reader.GetValue(Reader.GetOrdinal("TransactionType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) Then
                m_BilledCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefReceiptNo")) Then
                m_RefReceiptNo = CType(Reader.GetValue(Reader.GetOrdinal("RefReceiptNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefReceiptDate")) Then
                m_RefReceiptDate = CType(Reader.GetValue(Reader.GetOrdinal("RefReceiptDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCharges")) Then
                m_BankCharges = CType(Reader.GetValue(Reader.GetOrdinal("BankCharges")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AffectSales")) Then
                ' CType to Boolean maps a bit column directly, and any nonzero numeric value
                ' becomes True.
                m_AffectSales = CType(Reader.GetValue(Reader.GetOrdinal("AffectSales")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode")) Then
                m_TaxCode = CType(Reader.GetValue(Reader.GetOrdinal("TaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                ' The last column read. A missing column anywhere in this list stops the load, and
                ' members already assigned keep their new values.
                m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            End If
        Catch e As IndexOutOfRangeException
            ' The reader is closed before the throw, so the caller cannot read further from it
            ' after a failure.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name. The
            ' provider's message text is placed before the table name, for example "... does not
            ' exist in table CCreditDebitNote".
            Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & MyBase.Table)
        Catch e As Exception
            ' Any other failure, such as a conversion overflow, also closes the reader before the
            ' exception goes back to the caller.
            Reader.Close()
            Throw e
        End Try
    End Sub
#End Region

#Region "SetProperties"

    ''' <summary>
    ''' Values are queued straight into DirtyFields and AssignmentParams. The members stay
    ''' unchanged, so getters keep returning the old values. No IsAffected or ExpressionParams check
    ''' is made, and the key is not checked against any property. For example, after passing
    ''' "Amount" = 500, the Amount getter still returns the previous value.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            ' Hashtable keys arrive as Object, and each one is converted to String here.
            Dim Key As String
            ' Keys are processed in the Hashtable's own order, which does not follow insertion
            ' order.
            For Each Key In PropertyTable.Keys
                ' The dirty entry drops the key's spaces, as the parameter name does.
                DirtyFields(Replace(Key.ToString(), " ", "")) = Replace(Key.ToString(), " ", "")
                ' Spaces are removed for both the DirtyFields key and the parameter name. For
                ' example, the key "Tax Code" with value 5 queues "@param_TaxCode" = 5, while
                ' DirtyFields receives "TaxCode". A key that already exists overwrites the earlier
                ' queued value.
                AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch e As Exception
            ' The exception goes back to the caller, and entries queued before the failure stay
            ' queued.
            Throw e
        End Try
    End Sub

#End Region

#Region "GetProperties"
    ''' <summary>
    ''' Fills the caller's table in place. Each key names a property, and its value is replaced by
    ''' that property's current value. Spaces in a key are ignored for the lookup, and the original
    ''' key is kept.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim ReflectedPropertyInfo As Reflection.PropertyInfo
        Dim ReflectedType As System.Type
        ' Values are written back into PropertyTable inside the loop. Enumerating
        ' PropertyTable.Keys at the same time would throw InvalidOperationException, so the loop
        ' walks this copy instead.
        Dim TempPropertyTable As New Hashtable
        Try
            ' The runtime type is used, so properties declared by a subclass are found as well as
            ' these.
            ReflectedType = Me.GetType()

            ' Copies every key and its current value before any entry is changed.
            For Each Key In PropertyTable.Keys
                TempPropertyTable.Add(Key, PropertyTable(Key))
            Next

            For Each Key In TempPropertyTable.Keys
                ' GetProperty matches the name case-sensitively by default. For example, "Gross
                ' Amount" finds GrossAmount, but "grossamount" finds nothing.
                ReflectedPropertyInfo = ReflectedType.GetProperty(Replace(Key, " ", ""))
                If ReflectedPropertyInfo IsNot Nothing Then
                    ' GetValue runs the property getter. If IsAffected is True, the getter's
                    ' exception reaches the caller wrapped in a TargetInvocationException.
                    PropertyTable(Key) = ReflectedPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The lookup stops at the first unknown name. Keys handled before it have
                    ' already been replaced in the caller's table.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type CCreditDebitNote", Replace(Key, " ", ""), "CCreditDebitNote")
                End If
            Next
        Catch ex As Exception
            ' The exception goes back to the caller after whatever replacements were made before
            ' the failure.
            Throw ex
        End Try
    End Sub

#End Region

End Class
