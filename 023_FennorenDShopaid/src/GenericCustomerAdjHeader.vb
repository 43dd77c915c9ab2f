Imports Fennoren.DShopaid.Exceptions
Imports System.Data
''' <summary>
''' Both constructors are Protected and the class is MustInherit, so only a derived class can create
''' an instance, and it must pick one of the two base setups. Every public property follows one
''' pattern: the getter returns the backing field, and the setter updates the field and records the
''' column in DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers is the only member here
''' that fills the fields from the database. Any member of the class can throw
''' NoCurrentCustomerAdjHeaderException once IsAffected is true.
''' </summary>
<Serializable()> Public MustInherit Class GenericCustomerAdjHeader
    Inherits [GenericWrapper]


    ''' <summary>
    ''' Backing fields hold the last value read or assigned. The loader writes them directly,
    ''' bypassing the setters, so loaded values never appear in DirtyFields or AssignmentParams;
    ''' only property writes put them there.
    ''' </summary>
    Private m_CustomerCode As Integer
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A NULL column therefore reads back
    ''' as Nothing on a fresh object, and callers comparing with "" must allow for both.
    ''' </summary>
    Private m_TransNo As String
    Private m_SeriesTransId As Integer
    Private m_SeriesName As String
    Private m_AdjustmentNumber As Integer
    ''' <summary>
    ''' Date fields start at Date.MinValue. A NULL date column and a stored Date.MinValue both read
    ''' back as the same value, so a caller cannot tell them apart through the getter.
    ''' </summary>
    Private m_AdjustmentDate As Date
    Private m_AdjustmentTime As Date
    ''' <summary>
    ''' Byte fields hold 0 to 255 only. Wider values from the caller or the database are rejected by
    ''' conversion before they reach the field, not by any check in this class.
    ''' </summary>
    Private m_AdjustmentMode As Byte
    ''' <summary>
    ''' The quantity and amount fields are Double, so decimal fractions are kept in binary
    ''' approximation. For example, 0.1 plus 0.2 held here compares unequal to 0.3.
    ''' </summary>
    Private m_TotalQuantity As Double
    Private m_TotalFreeQty As Double
    Private m_AcceptedQuantity As Double
    Private m_RejectedQuantity As Double
    Private m_DiscAmt As Double
    Private m_OverallDisc As Double
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_UserName As String
    Private m_TransactionValidity As Byte
    Private m_CreditNoteMode As Byte
    Private m_TerminalNumber As Integer
    Private m_CancellationDate As Date
    Private m_CancelledUser As String
    Private m_CreditNoteNumber As String
    Private m_CreditNoteDate As Date
    Private m_PrintCount As Integer
    Private m_ReferenceBillNo As String
    ''' <summary>
    ''' The mixed-case spelling "BIll" is the key used for this field in the property, the
    ''' DirtyFields entry, the parameter key and the loader's column lookup. Correcting it in one
    ''' place alone breaks the match with the others.
    ''' </summary>
    Private m_ReferenceBIllDate As Date
    Private m_Remarks As String
    Private m_ROD As Single

    ''' <summary>
    ''' The getter is guarded as well as the setter, so once IsAffected is true even reading a value
    ''' throws; a caller that still needs a value afterwards has to copy it first.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            ' IsAffected is evaluated on every read, not cached. The getter consults neither
            ' DirtyFields nor ExpressionParams, so a column bound to an expression still reads
            ' back whatever the field last held, loaded or default.
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before the expression key. When both conditions hold, the
            ' caller gets NoCurrentCustomerAdjHeaderException, not ExpressionFoundException.
            If Not IsAffected Then
                ' The expression key is checked before anything changes, so a rejected write
                ' leaves the field, DirtyFields and AssignmentParams as they were. A column
                ' already bound to an expression cannot also take a plain value through this
                ' property.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                ' The field is written before the bookkeeping entries. The getter returns the new
                ' value at once, before anything is persisted, and a second assignment simply
                ' replaces the field with the later value.
                m_CustomerCode = Value
                ' The exception argument, the DirtyFields entry and the parameter key in each
                ' setter all spell the same column name, and the loader reads that name too; when
                ' renaming, change all of them together.
                DirtyFields("CustomerCode") = "CustomerCode"
                ' The value is stored exactly as assigned, with no range, sign or Nothing check.
                AssignmentParams("@param_CustomerCode") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' TransNo is a String even though other identifiers such as SeriesTransId and AdjustmentNumber
    ''' are Integer. Numeric-looking values are kept as text, so "007" and "7" stay distinct.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The lookup key is the column name prefixed with "@param_". An expression
                ' registered under any other spelling of the key would not be detected here, and
                ' the plain assignment would go ahead.
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                ' Nothing and the empty string are both accepted and stored as given. Each one is
                ' put into AssignmentParams unchanged.
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' SeriesTransId and SeriesName are set independently. Assigning one does not update or check
    ''' the other.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property AdjustmentNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_AdjustmentNumber
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then Throw New ExpressionFoundException("AdjustmentNumber")
                m_AdjustmentNumber = Value
                DirtyFields("AdjustmentNumber") = "AdjustmentNumber"
                AssignmentParams("@param_AdjustmentNumber") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter keeps any time-of-day part of the Date it is given. The field holds exactly the
    ''' full value assigned, not just the date.
    ''' </summary>
    Public Property AdjustmentDate() As Date
        Get
            If Not IsAffected Then
                Return m_AdjustmentDate
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then Throw New ExpressionFoundException("AdjustmentDate")
                m_AdjustmentDate = Value
                DirtyFields("AdjustmentDate") = "AdjustmentDate"
                AssignmentParams("@param_AdjustmentDate") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' AdjustmentTime is a full Date like AdjustmentDate, and the loader converts its column with
    ''' CType to Date, so the column must hold a value that converts to Date.
    ''' </summary>
    Public Property AdjustmentTime() As Date
        Get
            If Not IsAffected Then
                Return m_AdjustmentTime
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then Throw New ExpressionFoundException("AdjustmentTime")
                m_AdjustmentTime = Value
                DirtyFields("AdjustmentTime") = "AdjustmentTime"
                AssignmentParams("@param_AdjustmentTime") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' AdjustmentMode, TransactionValidity and CreditNoteMode are Byte, range 0 to 255. A stored
    ''' value outside that range makes the loader's CType throw OverflowException, which reaches the
    ''' caller through the general Catch after the reader is closed.
    ''' </summary>
    Public Property AdjustmentMode() As Byte
        Get
            If Not IsAffected Then
                Return m_AdjustmentMode
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' The setter only ever receives 0 to 255, because narrowing happens at the call site.
            ' For example, CByte(300) raises OverflowException in the caller, before IsAffected is
            ' even tested.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then Throw New ExpressionFoundException("AdjustmentMode")
                m_AdjustmentMode = Value
                DirtyFields("AdjustmentMode") = "AdjustmentMode"
                AssignmentParams("@param_AdjustmentMode") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' No relation is kept between TotalQuantity, TotalFreeQty, AcceptedQuantity and
    ''' RejectedQuantity, or between the discount, VAT and total amounts; each is set and loaded on
    ''' its own.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then Throw New ExpressionFoundException("TotalQuantity")
                m_TotalQuantity = Value
                DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' No range check means Double.NaN and the infinities are accepted. They are stored in the
    ''' field and in AssignmentParams like any other number.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then Throw New ExpressionFoundException("TotalFreeQty")
                m_TotalFreeQty = Value
                DirtyFields("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams("@param_TotalFreeQty") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property AcceptedQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_AcceptedQuantity
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then Throw New ExpressionFoundException("AcceptedQuantity")
                m_AcceptedQuantity = Value
                DirtyFields("AcceptedQuantity") = "AcceptedQuantity"
                AssignmentParams("@param_AcceptedQuantity") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property RejectedQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_RejectedQuantity
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedQuantity") Then Throw New ExpressionFoundException("RejectedQuantity")
                m_RejectedQuantity = Value
                DirtyFields("RejectedQuantity") = "RejectedQuantity"
                AssignmentParams("@param_RejectedQuantity") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property DiscAmt() As Double
        Get
            If Not IsAffected Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
                m_DiscAmt = Value
                DirtyFields("DiscAmt") = "DiscAmt"
                AssignmentParams("@param_DiscAmt") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property OverallDisc() As Double
        Get
            If Not IsAffected Then
                Return m_OverallDisc
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDisc") Then Throw New ExpressionFoundException("OverallDisc")
                m_OverallDisc = Value
                DirtyFields("OverallDisc") = "OverallDisc"
                AssignmentParams("@param_OverallDisc") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property VatAmount() As Double
        Get
            If Not IsAffected Then
                Return m_VatAmount
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VatAmount") Then Throw New ExpressionFoundException("VatAmount")
                m_VatAmount = Value
                DirtyFields("VatAmount") = "VatAmount"
                AssignmentParams("@param_VatAmount") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then Throw New ExpressionFoundException("TotalAmount")
                m_TotalAmount = Value
                DirtyFields("TotalAmount") = "TotalAmount"
                AssignmentParams("@param_TotalAmount") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing here fills UserName automatically. The value stays whatever was loaded or last
    ''' assigned, including Nothing on a fresh object with a NULL column.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Being Byte, the property takes numeric codes rather than Boolean. In VB, CByte(True) is 255,
    ''' not 1, so converting a Boolean before assigning stores 255.
    ''' </summary>
    Public Property TransactionValidity() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property CreditNoteMode() As Byte
        Get
            If Not IsAffected Then
                Return m_CreditNoteMode
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteMode") Then Throw New ExpressionFoundException("CreditNoteMode")
                m_CreditNoteMode = Value
                DirtyFields("CreditNoteMode") = "CreditNoteMode"
                AssignmentParams("@param_CreditNoteMode") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' TerminalNumber is an Integer, so the loader's CType rounds a fractional stored value. A
    ''' non-numeric stored value makes the conversion throw.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value
                DirtyFields("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property CancellationDate() As Date
        Get
            If Not IsAffected Then
                ' A header with a NULL CancellationDate column returns Date.MinValue here on a
                ' fresh object. A caller checking for cancellation by date has to compare against
                ' that value.
                Return m_CancellationDate
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancellationDate") Then Throw New ExpressionFoundException("CancellationDate")
                m_CancellationDate = Value
                DirtyFields("CancellationDate") = "CancellationDate"
                AssignmentParams("@param_CancellationDate") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value
                DirtyFields("CancelledUser") = "CancelledUser"
                AssignmentParams("@param_CancelledUser") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' CreditNoteNumber is a String. If the column is numeric, the loader's CType turns it into its
    ''' digit text, so a stored 15 reads back as "15".
    ''' </summary>
    Public Property CreditNoteNumber() As String
        Get
            If Not IsAffected Then
                Return m_CreditNoteNumber
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteNumber") Then Throw New ExpressionFoundException("CreditNoteNumber")
                m_CreditNoteNumber = Value
                DirtyFields("CreditNoteNumber") = "CreditNoteNumber"
                AssignmentParams("@param_CreditNoteNumber") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property CreditNoteDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreditNoteDate
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteDate") Then Throw New ExpressionFoundException("CreditNoteDate")
                m_CreditNoteDate = Value
                DirtyFields("CreditNoteDate") = "CreditNoteDate"
                AssignmentParams("@param_CreditNoteDate") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' PrintCount is never incremented by this class. A caller counting a print does a read, add
    ''' and assign, such as PrintCount = PrintCount + 1, turning a loaded 2 into 3 and marking the
    ''' column dirty.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property ReferenceBillNo() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceBillNo
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceBillNo") Then Throw New ExpressionFoundException("ReferenceBillNo")
                m_ReferenceBillNo = Value
                DirtyFields("ReferenceBillNo") = "ReferenceBillNo"
                AssignmentParams("@param_ReferenceBillNo") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property ReferenceBIllDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceBIllDate
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' The key "@param_ReferenceBIllDate" keeps the same "BIll" spelling. An expression
                ' registered as "@param_ReferenceBillDate" would not be seen by this check.
                If ExpressionParams.ContainsKey("@param_ReferenceBIllDate") Then Throw New ExpressionFoundException("ReferenceBIllDate")
                m_ReferenceBIllDate = Value
                DirtyFields("ReferenceBIllDate") = "ReferenceBIllDate"
                AssignmentParams("@param_ReferenceBIllDate") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Remarks has no length limit in this class. Any limit is met only when the value
                ' reaches the column.
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' ROD is Single while the other amounts are Double. A value needing more than about seven
    ''' significant digits loses precision on the way in; for example 16777217 is held as 16777216.
    ''' </summary>
    Public Property ROD() As Single
        Get
            ' The getter returns the Single as held. Callers that widen it to Double see the
            ' binary approximation; for example, a Single 0.1 widens to about 0.100000001490116.
            If Not IsAffected Then
                Return m_ROD
            Else
                Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                ' ROD follows the same expression check as the Double amounts, even though its
                ' type differs.
                If ExpressionParams.ContainsKey("@param_ROD") Then Throw New ExpressionFoundException("ROD")
                m_ROD = Value
                DirtyFields("ROD") = "ROD"
                AssignmentParams("@param_ROD") = Value
            Else : Throw New NoCurrentCustomerAdjHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Creates a wrapper bound to the connection and optional transaction. VB requires MyBase.New
    ''' as the first statement, so Table is assigned only after the base constructor returns;
    ''' anything that constructor does runs before Table is "CustomerAdjHeader".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs first with the connection and transaction. When Transaction is
        ' Nothing, it receives Nothing unchanged.
        MyBase.New(Connection, Transaction)
        ' Table is the text the loader puts in its missing-column error message. Changing it
        ' changes that message as well as the table name the base class sees.
        MyBase.Table = "CustomerAdjHeader"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired pass unchanged to the base constructor; this class neither
    ''' reads nor checks them. Here too, Table is set only after the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The argument order differs from this constructor's own parameter order: Condition comes
        ' first, then Connection, Transaction and IsLockRequired. Reordering the call would pass
        ' the wrong value to each base parameter.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "CustomerAdjHeader"
    End Sub
    ''' <summary>
    ''' Copies one row from an already positioned reader into the backing fields. A DBNull column
    ''' leaves its field untouched, holding the type default on a fresh object (0, Nothing or
    ''' Date.MinValue) or whatever an earlier load or assignment left there. Every listed column
    ''' must be present in the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' On success the reader is left open and still on the same row, so the caller keeps
        ' ownership and must close it. The m_ fields are Private, so a derived override can only
        ' fill them by calling this method through MyBase or by using the setters, and the setters
        ' mark every column dirty. If one column fails partway, the fields before it keep their
        ' new values and the ones after keep their old ones.
        Try
            ' Each column is looked up by name twice, once for the null test and once for the
            ' value. CType converts the stored value, so a numeric column of another type, such as
            ' Decimal, is accepted for a Double field, while a value that will not convert throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            ' CType to String converts non-text values to their string form. For example, a
            ' numeric 42 becomes "42" rather than failing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then m_AdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber")), Integer)
            ' A value the provider already returns as DateTime passes straight through. Other
            ' types go through VB's Date conversion and throw if they cannot be read as a date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then m_AdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), Byte)
            ' A Decimal column such as 12.345 converts to the nearest Double. Values with more
            ' than about fifteen significant digits lose their last digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then m_AcceptedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) Then m_RejectedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then m_OverallDisc = CType(Reader.GetValue(Reader.GetOrdinal("OverallDisc")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            ' TransactionValidity and CreditNoteMode are read by separate lookups. A missing
            ' column for either one stops the load at that point.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteMode")) Then m_CreditNoteMode = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteMode")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then m_CancellationDate = CType(Reader.GetValue(Reader.GetOrdinal("CancellationDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteNumber")) Then m_CreditNoteNumber = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteNumber")), String)
            ' The date columns are read one after another, each as its own statement. A NULL
            ' CreditNoteDate leaves that field as it was without affecting the dates read before
            ' it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteDate")) Then m_CreditNoteDate = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBillNo")) Then m_ReferenceBillNo = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceBillNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBIllDate")) Then m_ReferenceBIllDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceBIllDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            ' A Double column is narrowed to Single here. For example, 0.1 is held as the nearest
            ' Single, and 16777217 becomes 16777216.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
        Catch nref As IndexOutOfRangeException
            ' The reader is closed on every failure path, so after an exception here the caller
            ' cannot read further rows from it.
            Reader.Close()
            ' A column name not found by GetOrdinal ends up here. The provider's own message text
            ' is embedded, and the table name comes from MyBase.Table. Callers see
            ' ApplicationException, not IndexOutOfRangeException, so catching the latter type will
            ' not see this case.
            Throw New ApplicationException("The Field " & nref.Message & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            ' This clause sits after the IndexOutOfRangeException handler, so only other failures
            ' reach it, such as a conversion overflow or an invalid cast. Moving it first would
            ' take over the missing-column case.
            Reader.Close()
            ' The same exception object is rethrown after the reader is closed, so its type
            ' reaches the caller unchanged, for example OverflowException from a Byte column.
            Throw ex
        End Try
    End Sub


End Class
