' Holds one row of the QuotationHeader table as typed private fields, with a property for each
' column. Values are loaded from an IDataReader by SetFieldValuesToFieldMembers and changed
' through the property setters. Each setter stores the value, records the column name in
' DirtyFields and stages the value in AssignmentParams under "@param_<Name>". All of this state is
' shared with the base GenericWrapper, together with ExpressionParams and IsAffected. Every getter
' and setter throws NoCurrentQuotationHeaderException while IsAffected is True. SetProperties
' stages many values by name at once, and GetProperties reads current values back into a caller's
' Hashtable by reflection.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericQuotationHeader
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column, named as the column with an m_ prefix. Only
    ''' SetFieldValuesToFieldMembers and the property setters write them. Until a non-NULL value is
    ''' loaded or set, each holds its type's default: Nothing for String, 0 for numbers, False for
    ''' Boolean, and #1/1/0001# for Date.
    ''' </summary>
    Private m_QuotationNumber As String
    Private m_QuotationDate As Date
    ''' <summary>
    ''' QuotationDateTime is a separate column and is loaded independently of QuotationDate. Nothing
    ''' in this class keeps the two consistent with each other.
    ''' </summary>
    Private m_QuotationDateTime As Date
    Private m_CustomerCode As Integer
    Private m_SalesRepCode As Integer
    Private m_ValidityFrom As Date
    Private m_ValidityTo As Date
    Private m_UserName As String
    Private m_Status As Integer
    Private m_TotalQuotationValue As Double
    ''' <summary>
    ''' TotalItems is a Double like TotalQty, so a fractional value is kept as given and not
    ''' rounded.
    ''' </summary>
    Private m_TotalItems As Double
    Private m_TotalQty As Double
    Private m_TransactionValidity As Boolean
    Private m_PrintCount As Integer
    Private m_CancelledUser As String
    Private m_CancelledDate As Date
    Private m_ContactPerson As String
    Private m_ReferenceNumber As String
    Private m_ReferenceName As String
    ''' <summary>
    ''' DeliveryInDays is held as text. The reader converts it with CStr, and the setter accepts any
    ''' string without checking that it is numeric.
    ''' </summary>
    Private m_DeliveryInDays As String
    Private m_SignedBy As String
    Private m_ApprovedBy As String
    Private m_Remarks As String
    Private m_CustomerCategorycode As Integer
    Private m_PaymentMode As String

    ''' <summary>
    ''' Every property in this class follows the same pattern. The getter returns the field unless
    ''' IsAffected is True, in which case it throws. The setter checks IsAffected first, then checks
    ''' for a conflicting expression, and only then writes. A rejected set therefore leaves the
    ''' field, DirtyFields and AssignmentParams untouched.
    ''' </summary>
    Public Property QuotationNumber() As String
        Get
            If Not IsAffected Then
                Return m_QuotationNumber
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A field cannot have both an expression and a literal value staged. If
                ' ExpressionParams already holds "@param_QuotationNumber", the assignment is
                ' refused rather than overwriting it.
                If ExpressionParams.ContainsKey("@param_QuotationNumber") Then
                    Throw New ExpressionFoundException("QuotationNumber")
                Else
                    m_QuotationNumber = Value
                    ' DirtyFields is keyed by the column name and maps it to itself. Setting the
                    ' same property twice leaves a single entry, not a duplicate.
                    Me.DirtyFields("QuotationNumber") = "QuotationNumber"
                    ' The staged value is keyed "@param_QuotationNumber". This is the same name
                    ' SetProperties builds from the key "Quotation Number" once its space is
                    ' removed, so both paths write to the same slot.
                    AssignmentParams("@param_QuotationNumber") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' QuotationDate and QuotationDateTime are both Date values. The setter stores whatever Date it
    ''' receives, including the time portion.
    ''' </summary>
    Public Property QuotationDate() As Date
        Get
            If Not IsAffected Then
                Return m_QuotationDate
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_QuotationDate") Then
                    Throw New ExpressionFoundException("QuotationDate")
                Else
                    m_QuotationDate = Value
                    Me.DirtyFields("QuotationDate") = "QuotationDate"
                    AssignmentParams("@param_QuotationDate") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property QuotationDateTime() As Date
        Get
            If Not IsAffected Then
                Return m_QuotationDateTime
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_QuotationDateTime") Then
                    Throw New ExpressionFoundException("QuotationDateTime")
                Else
                    m_QuotationDateTime = Value
                    Me.DirtyFields("QuotationDateTime") = "QuotationDateTime"
                    AssignmentParams("@param_QuotationDateTime") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerCode is stored as given. The class does not check it against any customer list or
    ''' against CustomerCategorycode.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    Me.DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property SalesRepCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesRepCode
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesRepCode") Then
                    Throw New ExpressionFoundException("SalesRepCode")
                Else
                    m_SalesRepCode = Value
                    Me.DirtyFields("SalesRepCode") = "SalesRepCode"
                    AssignmentParams("@param_SalesRepCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ValidityFrom and ValidityTo are set independently. Neither setter compares them, so a range
    ''' with ValidityTo earlier than ValidityFrom is accepted here.
    ''' </summary>
    Public Property ValidityFrom() As Date
        Get
            If Not IsAffected Then
                Return m_ValidityFrom
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValidityFrom") Then
                    Throw New ExpressionFoundException("ValidityFrom")
                Else
                    m_ValidityFrom = Value
                    Me.DirtyFields("ValidityFrom") = "ValidityFrom"
                    AssignmentParams("@param_ValidityFrom") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter has the same pattern as ValidityFrom. Assigning ValidityTo before or after
    ''' ValidityFrom makes no difference to what gets staged.
    ''' </summary>
    Public Property ValidityTo() As Date
        Get
            If Not IsAffected Then
                Return m_ValidityTo
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValidityTo") Then
                    Throw New ExpressionFoundException("ValidityTo")
                Else
                    m_ValidityTo = Value
                    Me.DirtyFields("ValidityTo") = "ValidityTo"
                    AssignmentParams("@param_ValidityTo") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    Me.DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status is a plain Integer. The setter accepts any value, and no meaning is attached to
    ''' particular numbers in this class.
    ''' </summary>
    Public Property Status() As Integer
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    Me.DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalQuotationValue is stored as given. Nothing in this class derives it from TotalItems,
    ''' TotalQty or any line data.
    ''' </summary>
    Public Property TotalQuotationValue() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQuotationValue
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuotationValue") Then
                    Throw New ExpressionFoundException("TotalQuotationValue")
                Else
                    m_TotalQuotationValue = Value
                    Me.DirtyFields("TotalQuotationValue") = "TotalQuotationValue"
                    AssignmentParams("@param_TotalQuotationValue") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property TotalItems() As Double
        Get
            If Not IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                Else
                    m_TotalItems = Value
                    Me.DirtyFields("TotalItems") = "TotalItems"
                    AssignmentParams("@param_TotalItems") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property TotalQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQty
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                Else
                    m_TotalQty = Value
                    Me.DirtyFields("TotalQty") = "TotalQty"
                    AssignmentParams("@param_TotalQty") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is a Boolean column. When loaded, CBool turns a nonzero numeric value
    ''' into True and zero into False.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintCount is only changed by assignment. This class never increments it when printing.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                Else
                    m_PrintCount = Value
                    Me.DirtyFields("PrintCount") = "PrintCount"
                    AssignmentParams("@param_PrintCount") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CancelledUser and CancelledDate are separate columns with separate setters. Setting one does
    ''' not set or clear the other.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    m_CancelledUser = Value
                    Me.DirtyFields("CancelledUser") = "CancelledUser"
                    AssignmentParams("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CancelledDate has no NULL state in this class. A NULL column leaves the field unchanged,
    ''' which is #1/1/0001# on a fresh instance.
    ''' </summary>
    Public Property CancelledDate() As Date
        Get
            If Not IsAffected Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    m_CancelledDate = Value
                    Me.DirtyFields("CancelledDate") = "CancelledDate"
                    AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson") Then
                    Throw New ExpressionFoundException("ContactPerson")
                Else
                    m_ContactPerson = Value
                    Me.DirtyFields("ContactPerson") = "ContactPerson"
                    AssignmentParams("@param_ContactPerson") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property ReferenceName() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceName
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceName") Then
                    Throw New ExpressionFoundException("ReferenceName")
                Else
                    m_ReferenceName = Value
                    Me.DirtyFields("ReferenceName") = "ReferenceName"
                    AssignmentParams("@param_ReferenceName") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property DeliveryInDays() As String
        Get
            If Not IsAffected Then
                Return m_DeliveryInDays
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryInDays") Then
                    Throw New ExpressionFoundException("DeliveryInDays")
                Else
                    m_DeliveryInDays = Value
                    Me.DirtyFields("DeliveryInDays") = "DeliveryInDays"
                    AssignmentParams("@param_DeliveryInDays") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property SignedBy() As String
        Get
            If Not IsAffected Then
                Return m_SignedBy
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SignedBy") Then
                    Throw New ExpressionFoundException("SignedBy")
                Else
                    m_SignedBy = Value
                    Me.DirtyFields("SignedBy") = "SignedBy"
                    AssignmentParams("@param_SignedBy") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property ApprovedBy() As String
        Get
            If Not IsAffected Then
                Return m_ApprovedBy
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
                    Throw New ExpressionFoundException("ApprovedBy")
                Else
                    m_ApprovedBy = Value
                    Me.DirtyFields("ApprovedBy") = "ApprovedBy"
                    AssignmentParams("@param_ApprovedBy") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    Me.DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties finds this property through Type.GetProperty, which is case-sensitive by
    ''' default. A key such as "Customer Category code" resolves, but "Customer Category Code" does
    ''' not.
    ''' </summary>
    Public Property CustomerCategorycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCategorycode
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCategorycode") Then
                    Throw New ExpressionFoundException("CustomerCategorycode")
                Else
                    m_CustomerCategorycode = Value
                    Me.DirtyFields("CustomerCategorycode") = "CustomerCategorycode"
                    AssignmentParams("@param_CustomerCategorycode") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaymentMode is free text. The setter does not restrict it to any set of values.
    ''' </summary>
    Public Property PaymentMode() As String
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    Me.DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentQuotationHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' MyBase.New runs before Table is assigned. Anything the base constructor does therefore runs
    ''' before this class sets Table to "QuotationHeader".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "QuotationHeader"
    End Sub

    ''' <summary>
    ''' Passes Condition, the transaction and IsLockRequired through to the base constructor
    ''' unchanged. As in the other constructor, Table is assigned only after the base constructor
    ''' has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "QuotationHeader"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the private fields directly, bypassing the setters.
    ''' Loading therefore marks nothing dirty and stages nothing in AssignmentParams. Every named
    ''' column must be present in the result set, because GetOrdinal throws for a missing one. A
    ''' NULL column is skipped, so the field keeps whatever it held before: its type default on a
    ''' fresh instance, or the previous row's value when reused.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name, not by position, so the SELECT may return the
            ' columns in any order.
            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationNumber")) Then
                m_QuotationNumber = CStr(Reader.GetValue(Reader.GetOrdinal("QuotationNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDate")) Then
                ' CDate converts the database value to Date. A non-NULL value that is not a date
                ' or a date string throws an InvalidCastException.
                m_QuotationDate = CDate(Reader.GetValue(Reader.GetOrdinal("QuotationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDateTime")) Then
                m_QuotationDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("QuotationDateTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' CInt rounds a fractional source value to the nearest even integer, so 2.5 loads
                ' as 2 and 3.5 as 4. A value outside the Integer range throws OverflowException.
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then
                m_SalesRepCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityFrom")) Then
                m_ValidityFrom = CDate(Reader.GetValue(Reader.GetOrdinal("ValidityFrom")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityTo")) Then
                m_ValidityTo = CDate(Reader.GetValue(Reader.GetOrdinal("ValidityTo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = CInt(Reader.GetValue(Reader.GetOrdinal("Status")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuotationValue")) Then
                ' CDbl accepts a Decimal, Integer or numeric string. A Decimal column is converted
                ' to Double and may lose precision beyond about 15 significant digits.
                m_TotalQuotationValue = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQuotationValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                m_TotalItems = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                m_TotalQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CBool maps 0 to False and any other number to True. The strings "True" and
                ' "False" also convert.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                m_CancelledDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = CStr(Reader.GetValue(Reader.GetOrdinal("ContactPerson")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceName")) Then
                m_ReferenceName = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryInDays")) Then
                ' DeliveryInDays is read with CStr, so a numeric column value arrives as its
                ' string form. For example, 7 is loaded as "7".
                m_DeliveryInDays = CStr(Reader.GetValue(Reader.GetOrdinal("DeliveryInDays")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SignedBy")) Then
                m_SignedBy = CStr(Reader.GetValue(Reader.GetOrdinal("SignedBy")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
                m_ApprovedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCategorycode")) Then
                ' Reads "CustomerCategorycode" with the same lowercase "c" as the field. If the
                ' reader exposes a column under another spelling, GetOrdinal decides whether it
                ' matches.
                m_CustomerCategorycode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCategorycode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                m_PaymentMode = CStr(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            End If
        Catch ex As Exception
            ' The catch block only rethrows, so a caller receives the same exception object that
            ' GetOrdinal, IsDBNull or a conversion raised. Fields loaded before the failing column
            ' keep their new values.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Stages values by name without going through the property setters. There is no IsAffected
    ''' check and no ExpressionParams conflict check. The private fields are not updated either, so
    ''' a getter keeps returning the old value after this call. Keys are not checked against the
    ''' class's properties, and values are staged with their own types, not converted.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            ' Each key has its spaces removed. It is then recorded in DirtyFields and staged in
            ' AssignmentParams, just as the matching property setter would do.
            For Each Key In PropertyTable.Keys
                ' DirtyFields and the parameter name both have the key's spaces removed. Key "Total
                ' Qty" is marked dirty as "TotalQty" and staged as "@param_TotalQty".
                Me.DirtyFields(Replace(Key.ToString, " ", "")) = "" + Replace(Key.ToString, " ", "") + ""
                ' The value goes into AssignmentParams as the Hashtable holds it. A String "5" for
                ' CustomerCode is staged as a String, not as an Integer.
                Me.AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values for keys the caller already put in PropertyTable. Keys are property
    ''' names, optionally with spaces. The table is updated in place, and ByRef only matters if the
    ''' caller passes a variable.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' tmpHashTable exists so the loop can enumerate a copy of the keys. Assigning
        ' PropertyTable(Key) while enumerating PropertyTable.Keys would invalidate that enumerator
        ' and throw InvalidOperationException.
        Dim tmpHashTable As New Hashtable
        Dim Key As String
        Dim pt As Reflection.PropertyInfo
        Dim objType As Type
        Try
            ' GetType returns the runtime type, so public properties declared by a derived class
            ' can be read as well as the ones declared here.
            objType = Me.GetType()
            For Each Key In PropertyTable.Keys
                tmpHashTable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In tmpHashTable.Keys
                ' Spaces are stripped before the lookup, so "Total Qty" resolves to the TotalQty
                ' property. GetProperty with no binding flags searches public members only, and
                ' case must match.
                pt = objType.GetProperty(Replace(Key, " ", ""))
                If Not pt Is Nothing Then
                    ' GetValue runs the property getter. If IsAffected is True, the getter's
                    ' NoCurrentQuotationHeaderException reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(Key) = pt.GetValue(Me, Nothing)
                Else
                    ' The first key without a matching property stops the loop. Keys handled
                    ' before it are already updated in the caller's table, while later ones are
                    ' not, and the order follows the Hashtable's enumeration. The message always
                    ' names "QuotationHeader", even when the runtime type is a derived class.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type " + "QuotationHeader", Replace(Key, " ", ""), "QuotationHeader")
                End If
            Next
        Catch ex As Exception
            ' Rethrows whatever was raised, whether the PropertyNotFoundException from above or an
            ' exception from a getter, without changing its type.
            Throw ex
        End Try
    End Sub

End Class
