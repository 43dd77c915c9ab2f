''' <summary>
''' Base for one row of the CCreditDebitnote table. Every property uses the same guards. Reads and
''' writes throw NoCurrentCCreditDebitNoteException while IsAffected is True. A write is refused
''' when an expression for that field is already held. The class is MustInherit, so a derived class
''' supplies the concrete type.
''' </summary>
<Serializable()> MustInherit Public Class GenericCCreditDebitNote
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Members keep the value last set or loaded. On a fresh instance, a column that was NULL or
    ''' never loaded leaves the type default: 0 for numbers, Nothing for strings and Date.MinValue
    ''' for dates.
    ''' </summary>
    Private m_NoteNumber As Integer
    ''' <summary>
    ''' Within this class each member is written in two places only: by its property setter, which
    ''' also records the change, and by SetFieldValuesToFieldMembers, which records nothing. A new
    ''' column therefore needs a member here, a property below and a line in that method.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Private m_SeriesName As String
    ''' <summary>
    ''' TransNo and SeriesName are both free text. Nothing in this class builds either one from
    ''' SeriesTransId or checks the three against each other.
    ''' </summary>
    Private m_TransNo As String
    ''' <summary>
    ''' TransactionDate and TransactionTime are separate Date members read from separate columns, as
    ''' are the cancelled pair below. Neither is computed from the other here.
    ''' </summary>
    Private m_TransactionDate As Date
    Private m_TransactionTime As Date
    Private m_Type As Byte
    ''' <summary>
    ''' Integer members hold -2147483648 to 2147483647. A column value outside that range, for
    ''' example 3000000000 in a wider column, makes the CType in SetFieldValuesToFieldMembers throw
    ''' OverflowException.
    ''' </summary>
    Private m_CustomerCode As Integer
    Private m_Description As String
    Private m_Amount As Double
    Private m_TransactionValidity As Byte
    Private m_Status As Byte
    Private m_TerminalNumber As Byte
    Private m_UserName As String
    Private m_ReferenceBill As String
    Private m_ReferenceDate As Date
    ''' <summary>
    ''' The four cancellation members are independent. Setting one does not set, clear or check the
    ''' others, so an instance can hold a CancelledUser with CancelledDate still at Date.MinValue.
    ''' </summary>
    Private m_CancelledDate As Date
    Private m_CancelledTime As Date
    Private m_CancelledUser As String
    Private m_CancellationReason As String
    Private m_TransactionMode As Byte
    ''' <summary>
    ''' No rule here ties AmountPaid to Amount. Either can take any Double, including a negative
    ''' value or an AmountPaid larger than Amount, and changing one never touches the other.
    ''' </summary>
    Private m_AmountPaid As Double
    Private m_SalesManCode As Integer
    Private m_DivisionCode As String
    Private m_TransactionType As Byte
#End Region
#Region "Properties"
    Public Property NoteNumber() As Integer
        Get
            ' Reads pass through the same IsAffected guard as writes, so even looking at a value
            ' fails once no current record is held.
            If Not IsAffected Then
                ' The member is returned as it stands. A 0 here cannot tell a stored zero from a
                ' number that was never set or loaded.
                Return m_NoteNumber
            Else
                ' No getter returns a fallback value. A caller that may hold an instance with
                ' IsAffected True must test it before reading any property.
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Setting a field twice writes to the same keys again and does not add new entries.
            ' After NoteNumber = 5 and then NoteNumber = 7, DirtyFields holds one NoteNumber entry
            ' and AssignmentParams holds 7 under "@param_NoteNumber".
            If Not IsAffected Then
                ' This check runs before anything changes, so a refused write leaves the member,
                ' DirtyFields and AssignmentParams untouched. A field takes either a plain value
                ' or an expression, never both.
                If ExpressionParams.ContainsKey("@param_NoteNumber") Then Throw New ExpressionFoundException("NoteNumber")
                ' The field is recorded as dirty with its own name as both key and value. Only
                ' values passed through a setter are recorded this way.
                m_NoteNumber = Value : DirtyFields("NoteNumber") = "NoteNumber"
                ' The value is stored under the same "@param_" name that the expression check
                ' above looks up, so both collections use one name per field.
                AssignmentParams("@param_NoteNumber") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte properties hold only 0 to 255. Converting an Integer such as 300 to Byte throws
    ''' OverflowException before this setter runs.
    ''' </summary>
    Public Property SeriesTransId() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                ' No comparison with the current member is made. Assigning the value the field
                ' already holds still marks SeriesTransId dirty and still writes it to
                ' AssignmentParams.
                m_SeriesTransId = Value : DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The key tested here and the key written two lines below must be the same string.
                ' If they differed, SeriesName could hold both a plain value and an expression.
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                ' Nothing and the empty string are both accepted without a check, and Nothing is
                ' stored as is in the member and in AssignmentParams. No length limit is tested in
                ' this setter.
                m_SeriesName = Value : DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value : DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransactionDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then Throw New ExpressionFoundException("TransactionDate")
                ' Setting TransactionDate leaves TransactionTime as it was. To record a moment, a
                ' caller sets both, and each goes into its own "@param_" entry.
                m_TransactionDate = Value : DirtyFields("TransactionDate") = "TransactionDate"
                AssignmentParams("@param_TransactionDate") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransactionTime() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionTime") Then Throw New ExpressionFoundException("TransactionTime")
                m_TransactionTime = Value : DirtyFields("TransactionTime") = "TransactionTime"
                AssignmentParams("@param_TransactionTime") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property Type() As Byte
        Get
            If Not IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Type") Then Throw New ExpressionFoundException("Type")
                ' Type, TransactionType and TransactionMode are separate Byte members. No setter
                ' checks one against another, and each accepts any value from 0 to 255.
                m_Type = Value : DirtyFields("Type") = "Type"
                AssignmentParams("@param_Type") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                ' Any Integer is accepted here, including 0 and negative numbers. This class does
                ' not look up whether the code refers to an existing customer.
                m_CustomerCode = Value : DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then Throw New ExpressionFoundException("Description")
                ' The string reference is stored directly. Because .NET strings are immutable,
                ' later use of the caller's variable cannot change what was stored.
                m_Description = Value : DirtyFields("Description") = "Description"
                AssignmentParams("@param_Description") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Amount and AmountPaid are Double, so decimal arithmetic is inexact. For example, 0.1 + 0.2
    ''' gives 0.30000000000000004, and equality tests on sums can fail.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                ' The Double is stored exactly as given. NaN, positive or negative infinity and
                ' negative amounts all pass, since this setter does no range or sign check.
                m_Amount = Value : DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransactionValidity() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value : DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property Status() As Byte
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then Throw New ExpressionFoundException("Status")
                ' Status is written like any other field. Nothing here reacts to its value, for
                ' example by requiring the cancellation members to be filled for a particular
                ' status.
                m_Status = Value : DirtyFields("Status") = "Status"
                AssignmentParams("@param_Status") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TerminalNumber() As Byte
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value : DirtyFields("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value : DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property ReferenceBill() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceBill
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceBill") Then Throw New ExpressionFoundException("ReferenceBill")
                m_ReferenceBill = Value : DirtyFields("ReferenceBill") = "ReferenceBill"
                AssignmentParams("@param_ReferenceBill") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
                ' ReferenceDate is not compared with TransactionDate. A reference dated after the
                ' transaction is stored like any other date.
                m_ReferenceDate = Value : DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams("@param_ReferenceDate") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property CancelledDate() As Date
        Get
            If Not IsAffected Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then Throw New ExpressionFoundException("CancelledDate")
                ' Assigning Date.MinValue is recorded like any other value. Read back through the
                ' property, it looks the same as a date that was never set or loaded.
                m_CancelledDate = Value : DirtyFields("CancelledDate") = "CancelledDate"
                AssignmentParams("@param_CancelledDate") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property CancelledTime() As Date
        Get
            If Not IsAffected Then
                Return m_CancelledTime
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledTime") Then Throw New ExpressionFoundException("CancelledTime")
                m_CancelledTime = Value : DirtyFields("CancelledTime") = "CancelledTime"
                AssignmentParams("@param_CancelledTime") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value : DirtyFields("CancelledUser") = "CancelledUser"
                AssignmentParams("@param_CancelledUser") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property CancellationReason() As String
        Get
            If Not IsAffected Then
                Return m_CancellationReason
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancellationReason") Then Throw New ExpressionFoundException("CancellationReason")
                m_CancellationReason = Value : DirtyFields("CancellationReason") = "CancellationReason"
                AssignmentParams("@param_CancellationReason") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransactionMode() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionMode
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionMode") Then Throw New ExpressionFoundException("TransactionMode")
                m_TransactionMode = Value : DirtyFields("TransactionMode") = "TransactionMode"
                AssignmentParams("@param_TransactionMode") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property AmountPaid() As Double
        Get
            If Not IsAffected Then
                Return m_AmountPaid
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPaid") Then Throw New ExpressionFoundException("AmountPaid")
                m_AmountPaid = Value : DirtyFields("AmountPaid") = "AmountPaid"
                AssignmentParams("@param_AmountPaid") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property SalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
                m_SalesManCode = Value : DirtyFields("SalesManCode") = "SalesManCode"
                AssignmentParams("@param_SalesManCode") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                ' Unlike CustomerCode and SalesManCode, DivisionCode is a String. Leading zeros or
                ' letters are kept as given, and the reader converts that column to String rather
                ' than to a number.
                m_DivisionCode = Value : DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
    Public Property TransactionType() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionType
            Else
                Throw New NoCurrentCCreditDebitNoteException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionType") Then Throw New ExpressionFoundException("TransactionType")
                m_TransactionType = Value : DirtyFields("TransactionType") = "TransactionType"
                AssignmentParams("@param_TransactionType") = Value
            Else : Throw New NoCurrentCCreditDebitNoteException
            End If
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Table is assigned only after the base constructor returns. Anything the base constructor
    ''' runs sees Table as it was before this line.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Both constructors are Protected, so only a derived class can create an instance.
        ' Omitting Transaction passes Nothing to the base. The literal table name appears in both
        ' constructors, so a change to it must be made in both places.
        MyBase.New(Connection, Transaction) : MyBase.Table = "CCreditDebitnote"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to the base. This class only adds
    ''' the table name, which is set after the base constructor completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' IsLockRequired defaults to False, and Condition is handed over unchanged. Whatever the
        ' base does with either of them, this constructor only adds the table name afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired) : MyBase.Table = "CCreditDebitnote"
    End Sub
    ''' <summary>
    ''' Copies the current reader row into the members directly, bypassing the setters. There is no
    ''' IsAffected or expression check, and nothing is added to DirtyFields or AssignmentParams. The
    ''' reader must already be positioned on a row and expose every column named here, since
    ''' GetOrdinal throws IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Members are assigned one column at a time. An exception partway through leaves earlier
        ' members holding the new row and later ones their old values, and the exception still
        ' reaches the caller.
        Try
            ' A NULL column is skipped, so the member keeps what it held before. On an instance
            ' loaded twice, that is the earlier row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoteNumber")) Then m_NoteNumber = CType(Reader.GetValue(Reader.GetOrdinal("NoteNumber")), Integer)
            ' CType converts from whatever type the provider returns. A wider integer column fits
            ' a Byte member only for values 0 to 255, and 256 throws OverflowException here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            ' Columns are found by name, so their order in the query does not matter, but each
            ' name must match. GetOrdinal runs twice per column: once for the NULL test and once
            ' for the read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            ' A non-NULL value goes through CType to Date. A DateTime value passes straight
            ' through, and any other value type must be convertible to Date or
            ' InvalidCastException is raised and leaves the earlier members already changed.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            ' A column value beyond about 15 significant digits loses precision when converted to
            ' Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            ' CType to String also converts non-string values to text. A numeric value arriving in
            ' this column would therefore load as its digits rather than fail.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceBill")) Then m_ReferenceBill = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceBill")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            ' A row where only some cancellation columns are NULL updates the others and leaves
            ' those members at their prior values. On an instance loaded twice, this can mix
            ' cancellation details from two rows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) Then m_AmountPaid = CType(Reader.GetValue(Reader.GetOrdinal("AmountPaid")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            ' The method ends without touching IsAffected, DirtyFields, AssignmentParams or
            ' ExpressionParams, so loading does not clear changes recorded earlier. If Amount was
            ' set to 10 and a row with Amount 20 is then loaded, the property reads 20 while
            ' "@param_Amount" still holds 10.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then m_TransactionType = CType(Reader.GetValue(Reader.GetOrdinal("TransactionType")), Byte)
        Catch Ex As Exception : Throw Ex
        End Try
    End Sub
#End Region
End Class
