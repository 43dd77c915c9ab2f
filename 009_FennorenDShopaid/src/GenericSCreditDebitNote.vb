<Serializable()> _
Public MustInherit Class GenericSCreditDebitNote
    Inherits GenericWrapper

    ''' <summary>
    ''' Each backing field holds either the value read last by SetFieldValuesToFieldMembers or the
    ''' value assigned last through its property. A column that is DBNull in the row leaves its
    ''' field unchanged, so on a fresh instance the field keeps its type default: 0 for numbers,
    ''' Nothing for strings, DateTime.MinValue for dates.
    ''' </summary>
    Private m_Notenumber As Integer

    ''' <summary>
    ''' This field, m_TransactionValidity, m_Status and m_TransactionType are Byte, so they only
    ''' hold 0 to 255. A column value outside that range makes the CType conversion in
    ''' SetFieldValuesToFieldMembers overflow and throw.
    ''' </summary>
    Private m_SeriesTransId As Byte

    Private m_SeriesName As String

    Private m_TransNo As String

    Private m_TransactionDate As DateTime

    Private m_TransactiionTime As DateTime

    Private m_Type As Integer

    Private m_SupplierCode As String

    Private m_Description As String

    ''' <summary>
    ''' Amount is a Double, so a decimal column is converted to binary floating point when it is
    ''' read, and the setter passes the Double on as it stands.
    ''' </summary>
    Private m_Amount As Double

    Private m_TransactionValidity As Byte

    Private m_Status As Byte

    Private m_TerminalNumber As Integer

    Private m_UserName As String

    ''' <summary>
    ''' The cancellation date, time, user and reason are four independent fields. No code here sets
    ''' them together, so a caller that records a cancellation must assign each property itself.
    ''' </summary>
    Private m_CancelledDate As DateTime

    Private m_CancelledTime As DateTime

    Private m_CancelledUser As String

    Private m_CancellationReason As String

    Private m_ReferenceInvoice As String

    ''' <summary>
    ''' ReferenceDate stays at DateTime.MinValue on a fresh instance when the row's column is
    ''' DBNull.
    ''' </summary>
    Private m_ReferenceDate As DateTime

    Private m_DivisionCode As String

    Private m_TransactionType As Byte

    ''' <summary>
    ''' Every property below follows the same pattern, so changing the rule here means changing all
    ''' of them. The key string, the DirtyFields name and the reader column must stay spelled alike.
    ''' </summary>
    Public Property Notenumber() As Integer
        Get
            ' The getter returns the field only while IsAffected is False; otherwise it throws
            ' NoCurrentSCreditDebitNoteException instead of returning a stale or default value.
            If Not Me.IsAffected() Then
                Return m_Notenumber
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Integer)
            ' The IsAffected check runs before the ExpressionParams check, so in the affected
            ' state a caller always gets NoCurrentSCreditDebitNoteException, even if an expression
            ' entry also exists.
            If Not Me.IsAffected() Then
                ' A property whose "@param_" key is already in ExpressionParams cannot take a
                ' plain value. The setter throws ExpressionFoundException with the property name
                ' and leaves the field, DirtyFields and AssignmentParams untouched.
                If (Me.ExpressionParams.ContainsKey("@param_Notenumber")) Then
                    Throw New ExpressionFoundException("Notenumber")
                Else
                    m_Notenumber = value
                    ' The field, the DirtyFields entry and the AssignmentParams entry change only
                    ' after both checks pass, so a rejected set changes none of the three.
                    Me.DirtyFields("Notenumber") = "Notenumber"
                    ' Setting Notenumber to 5 and then to 7 leaves m_Notenumber at 7 and writes 7
                    ' under "@param_Notenumber" the second time. The value stored for the key is
                    ' the last one assigned.
                    Me.AssignmentParams("@param_Notenumber") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property SeriesTransId() As Byte
        Get
            If Not Me.IsAffected() Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_SeriesTransId")) Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    ' The Byte type limits this setter to 0 to 255 at compile or conversion time
                    ' on the caller's side, before the setter runs.
                    m_SeriesTransId = value
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_SeriesTransId") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected() Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_SeriesName")) Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    ' The string is stored as given; the setter neither checks it nor trims it. A
                    ' value of Nothing is stored and written to AssignmentParams like any other.
                    m_SeriesName = value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If Not Me.IsAffected() Then
                Return m_TransNo
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TransNo")) Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    ' TransNo is stored alongside m_Notenumber, and neither setter checks the
                    ' value against the other.
                    m_TransNo = value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TransactionDate() As DateTime
        Get
            If Not Me.IsAffected() Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionDate")) Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    ' The whole DateTime is stored, including any time part, even though a
                    ' separate time property exists.
                    m_TransactionDate = value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TransactiionTime() As DateTime
        Get
            If Not Me.IsAffected() Then
                Return m_TransactiionTime
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactiionTime")) Then
                    Throw New ExpressionFoundException("TransactiionTime")
                Else
                    ' The value is stored and passed to AssignmentParams as a full DateTime.
                    ' Whatever date part the caller supplies goes along with the time.
                    m_TransactiionTime = value
                    Me.DirtyFields("TransactiionTime") = "TransactiionTime"
                    Me.AssignmentParams("@param_TransactiionTime") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property Type() As Integer
        Get
            If Not Me.IsAffected() Then
                Return m_Type
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_Type")) Then
                    Throw New ExpressionFoundException("Type")
                Else
                    ' Type is an Integer with no range check; any Integer value is stored and
                    ' recorded as given.
                    m_Type = value
                    Me.DirtyFields("Type") = "Type"
                    Me.AssignmentParams("@param_Type") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected() Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_SupplierCode")) Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' The supplier code is stored as given, without any lookup against another
                    ' table.
                    m_SupplierCode = value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            If Not Me.IsAffected() Then
                Return m_Description
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_Description")) Then
                    Throw New ExpressionFoundException("Description")
                Else
                    ' The description goes to AssignmentParams exactly as given, including Nothing
                    ' or an empty string.
                    m_Description = value
                    Me.DirtyFields("Description") = "Description"
                    Me.AssignmentParams("@param_Description") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property Amount() As Double
        Get
            If Not Me.IsAffected() Then
                Return m_Amount
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_Amount")) Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    ' Setting Amount to 12.5 stores 12.5 and records the Double 12.5 under
                    ' "@param_Amount". No rounding to currency precision happens here.
                    m_Amount = value
                    Me.DirtyFields("Amount") = "Amount"
                    Me.AssignmentParams("@param_Amount") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Byte
        Get
            If Not Me.IsAffected() Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    ' Byte value stored unchanged. This class gives no meaning to particular
                    ' numbers, so callers decide which values they write.
                    m_TransactionValidity = value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property Status() As Byte
        Get
            If Not Me.IsAffected() Then
                Return m_Status
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_Status")) Then
                    Throw New ExpressionFoundException("Status")
                Else
                    ' Status follows the same Byte rules as TransactionValidity, and the two
                    ' setters are independent of each other.
                    m_Status = value
                    Me.DirtyFields("Status") = "Status"
                    Me.AssignmentParams("@param_Status") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected() Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TerminalNumber")) Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    ' TerminalNumber is an Integer stored as given, with no range check.
                    m_TerminalNumber = value
                    Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams("@param_TerminalNumber") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not Me.IsAffected() Then
                Return m_UserName
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_UserName")) Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    ' The user name is stored as given; nothing here fills it in automatically.
                    m_UserName = value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property CancelledDate() As DateTime
        Get
            If Not Me.IsAffected() Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledDate")) Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    ' Setting CancelledDate alone does not touch CancelledTime, CancelledUser or
                    ' CancellationReason.
                    m_CancelledDate = value
                    Me.DirtyFields("CancelledDate") = "CancelledDate"
                    Me.AssignmentParams("@param_CancelledDate") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property CancelledTime() As DateTime
        Get
            If Not Me.IsAffected() Then
                Return m_CancelledTime
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledTime")) Then
                    Throw New ExpressionFoundException("CancelledTime")
                Else
                    ' The time is stored as a full DateTime, apart from CancelledDate, with the
                    ' same spelling rules as the other keys.
                    m_CancelledTime = value
                    Me.DirtyFields("CancelledTime") = "CancelledTime"
                    Me.AssignmentParams("@param_CancelledTime") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property CancelledUser() As String
        Get
            If Not Me.IsAffected() Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_CancelledUser")) Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    ' The user is stored as given and recorded in DirtyFields and AssignmentParams
                    ' on its own.
                    m_CancelledUser = value
                    Me.DirtyFields("CancelledUser") = "CancelledUser"
                    Me.AssignmentParams("@param_CancelledUser") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property CancellationReason() As String
        Get
            If Not Me.IsAffected() Then
                Return m_CancellationReason
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_CancellationReason")) Then
                    Throw New ExpressionFoundException("CancellationReason")
                Else
                    ' The reason text is passed on unchanged, including Nothing.
                    m_CancellationReason = value
                    Me.DirtyFields("CancellationReason") = "CancellationReason"
                    Me.AssignmentParams("@param_CancellationReason") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property ReferenceInvoice() As String
        Get
            If Not Me.IsAffected() Then
                Return m_ReferenceInvoice
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_ReferenceInvoice")) Then
                    Throw New ExpressionFoundException("ReferenceInvoice")
                Else
                    ' The referenced invoice is stored as a string; nothing here checks it against
                    ' ReferenceDate.
                    m_ReferenceInvoice = value
                    Me.DirtyFields("ReferenceInvoice") = "ReferenceInvoice"
                    Me.AssignmentParams("@param_ReferenceInvoice") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property ReferenceDate() As DateTime
        Get
            If Not Me.IsAffected() Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_ReferenceDate")) Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    ' This setter stores the reference date independently of ReferenceInvoice.
                    m_ReferenceDate = value
                    Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams("@param_ReferenceDate") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected() Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_DivisionCode")) Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    ' The division code is stored as given and recorded under
                    ' "@param_DivisionCode".
                    m_DivisionCode = value
                    Me.DirtyFields("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams("@param_DivisionCode") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    Public Property TransactionType() As Byte
        Get
            If Not Me.IsAffected() Then
                Return m_TransactionType
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected() Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionType")) Then
                    Throw New ExpressionFoundException("TransactionType")
                Else
                    ' TransactionType is a Byte kept separately from the Integer Type property;
                    ' each has its own field, key and DirtyFields entry.
                    m_TransactionType = value
                    Me.DirtyFields("TransactionType") = "TransactionType"
                    Me.AssignmentParams("@param_TransactionType") = value
                End If
            Else
                Throw New NoCurrentSCreditDebitNoteException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This constructor passes the connection and the optional transaction (Nothing when omitted)
    ''' to the base. Table is set only after MyBase.New returns, so any work the base constructor
    ''' does runs before Table holds "SCreditDebitnote".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SCreditDebitnote"
    End Sub

    ''' <summary>
    ''' The Condition string and IsLockRequired (False when omitted) go to the base unchanged. As
    ''' with the other constructor, Table is assigned only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SCreditDebitnote"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields. The reader must already be positioned on a
    ''' row, because GetValue on an unpositioned reader fails. Every column name used below must
    ''' exist in the result, or GetOrdinal fails for the first missing one. Subclasses may override
    ''' this to read more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try
            ' Each column is looked up by name twice, once for the DBNull test and once for
            ' GetValue. The test keeps the CType call from meeting DBNull.Value, which cannot
            ' convert to Integer.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Notenumber")) Then
                m_Notenumber = CType(Reader.GetValue(Reader.GetOrdinal("Notenumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                ' The column value is converted with CType, so a value that is not a date and
                ' cannot convert to DateTime throws here.
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactiionTime")) Then
                m_TransactiionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactiionTime")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then
                ' A numeric column wider than Integer converts through CType and throws on
                ' overflow, for example a value above 2147483647.
                m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                ' A decimal column value such as 12.50 becomes the Double 12.5 through CType.
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' A Byte target makes CType throw for values outside 0 to 255. A stored 300 fails
                ' here, and the assignments from earlier columns stay in place.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                ' A DBNull cancellation date is skipped, so a row that was never cancelled leaves
                ' m_CancelledDate at its previous value.
                m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
                m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
                m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceInvoice")) Then
                m_ReferenceInvoice = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceInvoice")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' The string columns, this one included, only assign when the column is not
                ' DBNull. A DBNull column therefore leaves the previous string, or Nothing on a
                ' fresh instance, in place.
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then
                m_TransactionType = CType(Reader.GetValue(Reader.GetOrdinal("TransactionType")), Byte)
            End If

        Catch ex As System.Exception
            ' Any failure is thrown again to the caller. Fields assigned before the failing column
            ' keep their new values, and the rest keep their old ones.
            Throw (ex)
        End Try

    End Sub

End Class
