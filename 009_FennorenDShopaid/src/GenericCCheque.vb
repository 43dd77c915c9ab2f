' Maps one row of the CCheques table onto an abstract record object that sits on top of
' GenericWrapper. SetFieldValuesToFieldMembers copies a data reader's current row into private
' fields, and the public properties read those fields back. Each setter also records the changed
' column in DirtyFields and its new value in AssignmentParams, keyed "@param_<Name>", for the base
' class to use. Every getter and setter first checks IsAffected and throws
' NoCurrentCChequeException when it is True. A setter also throws ExpressionFoundException when
' ExpressionParams already holds an entry for the same parameter name, so a column cannot get both
' a plain value and an expression.
Imports System.Data

''' <summary>
''' Marked Serializable, so the private fields below travel with the object when it is serialized.
''' Being MustInherit, it is only used through a derived class, which reaches it via the protected
''' constructors.
''' </summary>
<Serializable()> Public MustInherit Class GenericCCheque : Inherits GenericWrapper
    ''' <summary>
    ''' The backing fields hold the last value read from the reader or assigned through a property.
    ''' An unset field keeps the language default: Nothing for String, 0 for numeric types and
    ''' 1/1/0001 00:00:00 for Date.
    ''' </summary>
    Private m_ReceiptNumber As String
    Private m_ReceiptDate As Date
    ''' <summary>
    ''' Byte fields accept only 0 to 255, and a setter cannot be given a value outside that range.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_CustomerCode As Integer
    Private m_ChequeNumber As String
    Private m_ChequeDate As Date
    Private m_IssuingBankCode As String
    Private m_IssuingBankPincode As String
    Private m_IssuingBankStation As String
    Private m_CollectingBank As String
    Private m_ChequePresentedDate As Date
    ''' <summary>
    ''' The spelling ChequecCollectedDate must match the column name read in
    ''' SetFieldValuesToFieldMembers and the dirty-field key written by its setter.
    ''' </summary>
    Private m_ChequecCollectedDate As Date
    Private m_CollectionStatus As String
    Private m_TransactionValidity As Byte
    ''' <summary>
    ''' Double holds the amount as binary floating point, so a decimal value such as 0.1 is stored
    ''' approximately.
    ''' </summary>
    Private m_ChequeAmount As Double
    Private m_WithdrawnDate As Date
    Private m_IssuingBankName As String
    Private m_CollectionSmanCode As Integer
    Private m_CollectingBankCode As Integer
    Private m_AdvanceCheque As Byte

    ''' <summary>
    ''' All properties below follow the same guard-then-record pattern, and only the name, type and
    ''' parameter key change between them. The getter returns the cached field and never goes to the
    ''' database.
    ''' </summary>
    Public Property ReceiptNumber() As String
        Get
            ' A getter throws when IsAffected is True, so a caller must not read values in that
            ' state, even ones loaded earlier.
            If IsAffected = False Then
                Return m_ReceiptNumber
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The check comes before the field is changed, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_ReceiptNumber") Then Throw New ExpressionFoundException("ReceiptNumber")
                m_ReceiptNumber = Value
                ' Both key and value are the column name. Assigning the same property twice
                ' targets the same key, so the column is recorded once with the latest value.
                DirtyFields("ReceiptNumber") = "ReceiptNumber"
                ' The parameter key is "@param_" plus the property name, the same key
                ' ExpressionParams is checked against above. For example, setting ReceiptNumber to
                ' "R-17" stores "R-17" under "@param_ReceiptNumber".
                AssignmentParams("@param_ReceiptNumber") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date setters record the Date value as given. Any time-of-day part is kept, because nothing
    ''' here truncates it.
    ''' </summary>
    Public Property ReceiptDate() As Date
        Get
            If IsAffected = False Then
                Return m_ReceiptDate
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReceiptDate") Then Throw New ExpressionFoundException("ReceiptDate")
                m_ReceiptDate = Value
                DirtyFields("ReceiptDate") = "ReceiptDate"
                AssignmentParams("@param_ReceiptDate") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property SeriesTransId() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransId
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code property. Zero is both the default for a column that was never read and a value
    ''' a caller can set, and the getter cannot tell the two apart.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CustomerCode
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property ChequeNumber() As String
        Get
            If IsAffected = False Then
                Return m_ChequeNumber
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChequeNumber") Then Throw New ExpressionFoundException("ChequeNumber")
                m_ChequeNumber = Value
                DirtyFields("ChequeNumber") = "ChequeNumber"
                AssignmentParams("@param_ChequeNumber") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property ChequeDate() As Date
        Get
            If IsAffected = False Then
                Return m_ChequeDate
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")
                m_ChequeDate = Value
                DirtyFields("ChequeDate") = "ChequeDate"
                AssignmentParams("@param_ChequeDate") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IssuingBankCode is a String, while CollectingBankCode further down is an Integer. Values
    ''' copied between them need conversion.
    ''' </summary>
    Public Property IssuingBankCode() As String
        Get
            If IsAffected = False Then
                Return m_IssuingBankCode
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuingBankCode") Then Throw New ExpressionFoundException("IssuingBankCode")
                m_IssuingBankCode = Value
                DirtyFields("IssuingBankCode") = "IssuingBankCode"
                AssignmentParams("@param_IssuingBankCode") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property IssuingBankPincode() As String
        Get
            If IsAffected = False Then
                Return m_IssuingBankPincode
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuingBankPincode") Then Throw New ExpressionFoundException("IssuingBankPincode")
                m_IssuingBankPincode = Value
                DirtyFields("IssuingBankPincode") = "IssuingBankPincode"
                AssignmentParams("@param_IssuingBankPincode") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property IssuingBankStation() As String
        Get
            If IsAffected = False Then
                Return m_IssuingBankStation
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuingBankStation") Then Throw New ExpressionFoundException("IssuingBankStation")
                m_IssuingBankStation = Value
                DirtyFields("IssuingBankStation") = "IssuingBankStation"
                AssignmentParams("@param_IssuingBankStation") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property CollectingBank() As String
        Get
            If IsAffected = False Then
                Return m_CollectingBank
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then Throw New ExpressionFoundException("CollectingBank")
                m_CollectingBank = Value
                DirtyFields("CollectingBank") = "CollectingBank"
                AssignmentParams("@param_CollectingBank") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This date and the three other date-valued properties follow the same rule: if the reader saw
    ''' NULL, the getter returns whatever the field already held.
    ''' </summary>
    Public Property ChequePresentedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ChequePresentedDate
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then Throw New ExpressionFoundException("ChequePresentedDate")
                m_ChequePresentedDate = Value
                DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
                AssignmentParams("@param_ChequePresentedDate") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property ChequecCollectedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ChequecCollectedDate
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChequecCollectedDate") Then Throw New ExpressionFoundException("ChequecCollectedDate")
                m_ChequecCollectedDate = Value
                DirtyFields("ChequecCollectedDate") = "ChequecCollectedDate"
                AssignmentParams("@param_ChequecCollectedDate") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property CollectionStatus() As String
        Get
            If IsAffected = False Then
                Return m_CollectionStatus
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CollectionStatus") Then Throw New ExpressionFoundException("CollectionStatus")
                m_CollectionStatus = Value
                DirtyFields("CollectionStatus") = "CollectionStatus"
                AssignmentParams("@param_CollectionStatus") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property TransactionValidity() As Byte
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property ChequeAmount() As Double
        Get
            If IsAffected = False Then
                Return m_ChequeAmount
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then Throw New ExpressionFoundException("ChequeAmount")
                m_ChequeAmount = Value
                DirtyFields("ChequeAmount") = "ChequeAmount"
                AssignmentParams("@param_ChequeAmount") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property WithdrawnDate() As Date
        Get
            If IsAffected = False Then
                Return m_WithdrawnDate
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_WithdrawnDate") Then Throw New ExpressionFoundException("WithdrawnDate")
                m_WithdrawnDate = Value
                DirtyFields("WithdrawnDate") = "WithdrawnDate"
                AssignmentParams("@param_WithdrawnDate") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property IssuingBankName() As String
        Get
            If IsAffected = False Then
                Return m_IssuingBankName
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssuingBankName") Then Throw New ExpressionFoundException("IssuingBankName")
                m_IssuingBankName = Value
                DirtyFields("IssuingBankName") = "IssuingBankName"
                AssignmentParams("@param_IssuingBankName") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property CollectionSmanCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CollectionSmanCode
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CollectionSmanCode") Then Throw New ExpressionFoundException("CollectionSmanCode")
                m_CollectionSmanCode = Value
                DirtyFields("CollectionSmanCode") = "CollectionSmanCode"
                AssignmentParams("@param_CollectionSmanCode") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    Public Property CollectingBankCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CollectingBankCode
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CollectingBankCode") Then Throw New ExpressionFoundException("CollectingBankCode")
                m_CollectingBankCode = Value
                DirtyFields("CollectingBankCode") = "CollectingBankCode"
                AssignmentParams("@param_CollectingBankCode") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The last property in the set. Adding a column means adding a field, a property with matching
    ''' DirtyFields and parameter keys, and a line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property AdvanceCheque() As Byte
        Get
            If IsAffected = False Then
                Return m_AdvanceCheque
            Else : Throw New NoCurrentCChequeException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdvanceCheque") Then Throw New ExpressionFoundException("AdvanceCheque")
                m_AdvanceCheque = Value
                DirtyFields("AdvanceCheque") = "AdvanceCheque"
                AssignmentParams("@param_AdvanceCheque") = Value
            Else : Throw New NoCurrentCChequeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds an empty wrapper on the given connection and optional transaction, with no row
    ''' loaded, and then fixes the table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so anything the base constructor does runs
        ' before Table holds "CCheques".
        MyBase.Table = "CCheques"
    End Sub
    ''' <summary>
    ''' Passes a condition string and a lock flag to the base constructor, which decides how they
    ''' select and lock a row. The table name is assigned only after that constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "CCheques"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields, column by column. It writes the
    ''' fields directly and skips the setters, so loading marks nothing in DirtyFields or
    ''' AssignmentParams and runs no IsAffected or ExpressionParams check. The reader must already
    ''' be positioned on a row and must expose every listed column. Otherwise GetOrdinal or GetValue
    ''' throws and the remaining fields are left unassigned. Being Overridable, a derived class can
    ''' replace or extend the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the read.
            ' A NULL column is skipped, so its field keeps its earlier value rather than being
            ' reset.
            If Reader.IsDBNull(Reader.GetOrdinal("ReceiptNumber")) = False Then Me.m_ReceiptNumber = Reader.GetValue(Reader.GetOrdinal("ReceiptNumber"))
            If Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) = False Then Me.m_ReceiptDate = Reader.GetValue(Reader.GetOrdinal("ReceiptDate"))
            ' GetValue returns Object, and the implicit conversion to Byte throws
            ' OverflowException if the stored number lies outside 0 to 255. For example, a stored
            ' 300 fails here, while 12 is assigned as 12.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then Me.m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then Me.m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then Me.m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            ' An Integer field needs a value the language can convert. A stored number beyond the
            ' Integer range, or a string that is not numeric, raises a conversion exception.
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then Me.m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) = False Then Me.m_ChequeNumber = Reader.GetValue(Reader.GetOrdinal("ChequeNumber"))
            ' The provider's date value is converted to Date. A NULL cheque date leaves the field
            ' at 1/1/0001 on a freshly built object.
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) = False Then Me.m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankCode")) = False Then Me.m_IssuingBankCode = Reader.GetValue(Reader.GetOrdinal("IssuingBankCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPincode")) = False Then Me.m_IssuingBankPincode = Reader.GetValue(Reader.GetOrdinal("IssuingBankPincode"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) = False Then Me.m_IssuingBankStation = Reader.GetValue(Reader.GetOrdinal("IssuingBankStation"))
            If Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) = False Then Me.m_CollectingBank = Reader.GetValue(Reader.GetOrdinal("CollectingBank"))
            If Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) = False Then Me.m_ChequePresentedDate = Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("ChequecCollectedDate")) = False Then Me.m_ChequecCollectedDate = Reader.GetValue(Reader.GetOrdinal("ChequecCollectedDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("CollectionStatus")) = False Then Me.m_CollectionStatus = Reader.GetValue(Reader.GetOrdinal("CollectionStatus"))
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then Me.m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            ' The provider's numeric value, for example a decimal 1500.50, is widened to Double
            ' here, so the exact decimal may not survive the conversion.
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) = False Then Me.m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
            If Reader.IsDBNull(Reader.GetOrdinal("WithdrawnDate")) = False Then Me.m_WithdrawnDate = Reader.GetValue(Reader.GetOrdinal("WithdrawnDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankName")) = False Then Me.m_IssuingBankName = Reader.GetValue(Reader.GetOrdinal("IssuingBankName"))
            If Reader.IsDBNull(Reader.GetOrdinal("CollectionSmanCode")) = False Then Me.m_CollectionSmanCode = Reader.GetValue(Reader.GetOrdinal("CollectionSmanCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) = False Then Me.m_CollectingBankCode = Reader.GetValue(Reader.GetOrdinal("CollectingBankCode"))
            ' The fields are filled in this fixed order. When one column fails, every field above
            ' it has already been overwritten with the new row, and every field below it still
            ' holds older data.
            If Reader.IsDBNull(Reader.GetOrdinal("AdvanceCheque")) = False Then Me.m_AdvanceCheque = Reader.GetValue(Reader.GetOrdinal("AdvanceCheque"))
        Catch ex As Exception
            ' The exception is passed on to the caller unchanged in type, and no field is rolled
            ' back.
            Throw ex
        End Try
    End Sub
End Class
