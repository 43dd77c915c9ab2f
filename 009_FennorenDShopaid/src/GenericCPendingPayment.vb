<Serializable()> _
Public MustInherit Class GenericCPendingPayment
    Inherits Fennoren.GenericWrapper

    'The field members for columns
    Private m_TransactionNumber As Int32
    ''' <summary>
    ''' Each field starts at its .NET default (0 for numbers, Nothing for strings, DateTime.MinValue
    ''' for dates) and changes only through a setter or SetFieldValuesToFieldMembers. A column that
    ''' is NULL in the database therefore reads back as that default rather than as a missing value.
    ''' </summary>
    Private m_TransactionDate As DateTime
    Private m_SeriesTransId As Int32
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_DueDate As DateTime
    Private m_AmountPayable As Double
    Private m_AmountPaid As Double
    Private m_AmountPaidDate As DateTime
    Private m_AmountPaidReceiptNo As String
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_DiscountPercent As Double
    Private m_DiscountAmount As Double
    Private m_CustomerCode As Int32
    Private m_AreaCode As Int32
    Private m_SalesManCode As Int32
    Private m_CollectionSalesManCode As Int32
    Private m_TransactionDateTime As DateTime
    Private m_ChequeWithdrawn As Byte
    Private m_Divisioncode As String
    Private m_BilledCustomerCode As Int32

    Public Property [TransactionNumber]() As Int32
        Get
            ' When IsAffected is True the getter never returns a value; it throws instead. Callers
            ' must be prepared to catch NoCurrentCPendingPaymentException even on plain reads.
            If IsAffected = False Then
                ' In VB, assigning to the property's own name inside Get sets the return value. It
                ' does not call the setter and does not recurse.
                TransactionNumber = m_TransactionNumber
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' The "@param_" + column key is shared by ExpressionParams and AssignmentParams.
                ' If an expression is already registered for this column, a literal assignment is
                ' rejected, so a column never carries both at once through these setters.
                If Me.ExpressionParams.ContainsKey("@param_TransactionNumber") = True Then
                    Throw New ExpressionFoundException("TransactionNumber")
                Else
                    m_TransactionNumber = Value
                    ' The column name is used as both key and value, so setting the same property
                    ' twice writes the same DirtyFields entry again instead of adding a second
                    ' key.
                    Me.DirtyFields("TransactionNumber") = "TransactionNumber"
                    ' Value is written under the same "@param_" key that the check above tests in
                    ' ExpressionParams. A later assignment to this property replaces the earlier
                    ' value under that key.
                    Me.AssignmentParams("@param_TransactionNumber") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard and bookkeeping as TransactionNumber. A row loaded with a NULL TransactionDate
    ''' reads back as DateTime.MinValue, or as whatever was last stored in the field.
    ''' </summary>
    Public Property [TransactionDate]() As DateTime
        Get
            If IsAffected = False Then
                TransactionDate = m_TransactionDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionDate") = True Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = Value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 column with the common pattern. No validation is applied, so 0 or negative values are
    ''' stored and recorded as dirty just like any other.
    ''' </summary>
    Public Property [SeriesTransId]() As Int32
        Get
            If IsAffected = False Then
                SeriesTransId = m_SeriesTransId
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") = True Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setters accept Nothing and record it in AssignmentParams like any other value.
    ''' Nothing here turns it into an empty string.
    ''' </summary>
    Public Property [SeriesName]() As String
        Get
            If IsAffected = False Then
                SeriesName = m_SeriesName
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") = True Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of SeriesTransId and SeriesName. None of the three is derived from the others
    ''' here, so each must be set on its own.
    ''' </summary>
    Public Property [TransNo]() As String
        Get
            If IsAffected = False Then
                TransNo = m_TransNo
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") = True Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DueDate earlier than TransactionDate is accepted. No date ordering is checked anywhere in
    ''' this class.
    ''' </summary>
    Public Property [DueDate]() As DateTime
        Get
            If IsAffected = False Then
                DueDate = m_DueDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DueDate") = True Then
                    Throw New ExpressionFoundException("DueDate")
                Else
                    m_DueDate = Value
                    Me.DirtyFields("DueDate") = "DueDate"
                    Me.AssignmentParams("@param_DueDate") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as Double with no rounding. For example, 0.1 + 0.2 assigned here is kept as
    ''' 0.30000000000000004 and sent on as that value.
    ''' </summary>
    Public Property [AmountPayable]() As Double
        Get
            If IsAffected = False Then
                AmountPayable = m_AmountPayable
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AmountPayable") = True Then
                    Throw New ExpressionFoundException("AmountPayable")
                Else
                    m_AmountPayable = Value
                    Me.DirtyFields("AmountPayable") = "AmountPayable"
                    Me.AssignmentParams("@param_AmountPayable") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountPaid is not compared with AmountPayable. A paid amount larger than the payable amount
    ''' is stored unchanged.
    ''' </summary>
    Public Property [AmountPaid]() As Double
        Get
            If IsAffected = False Then
                AmountPaid = m_AmountPaid
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AmountPaid") = True Then
                    Throw New ExpressionFoundException("AmountPaid")
                Else
                    m_AmountPaid = Value
                    Me.DirtyFields("AmountPaid") = "AmountPaid"
                    Me.AssignmentParams("@param_AmountPaid") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting AmountPaid does not update AmountPaidDate or AmountPaidReceiptNo. Each of the three
    ''' must be assigned separately to be marked dirty.
    ''' </summary>
    Public Property [AmountPaidDate]() As DateTime
        Get
            If IsAffected = False Then
                AmountPaidDate = m_AmountPaidDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AmountPaidDate") = True Then
                    Throw New ExpressionFoundException("AmountPaidDate")
                Else
                    m_AmountPaidDate = Value
                    Me.DirtyFields("AmountPaidDate") = "AmountPaidDate"
                    Me.AssignmentParams("@param_AmountPaidDate") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Nothing is checked for uniqueness or format before the value is recorded.
    ''' </summary>
    Public Property [AmountPaidReceiptNo]() As String
        Get
            If IsAffected = False Then
                AmountPaidReceiptNo = m_AmountPaidReceiptNo
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AmountPaidReceiptNo") = True Then
                    Throw New ExpressionFoundException("AmountPaidReceiptNo")
                Else
                    m_AmountPaidReceiptNo = Value
                    Me.DirtyFields("AmountPaidReceiptNo") = "AmountPaidReceiptNo"
                    Me.AssignmentParams("@param_AmountPaidReceiptNo") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmount, TaxAmount, DiscountPercent and DiscountAmount are plain stored values. No total
    ''' or discount is computed from the others in this class.
    ''' </summary>
    Public Property [GrossAmount]() As Double
        Get
            If IsAffected = False Then
                GrossAmount = m_GrossAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_GrossAmount") = True Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = Value
                    Me.DirtyFields("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the common pattern. A negative tax amount is stored as given.
    ''' </summary>
    Public Property [TaxAmount]() As Double
        Get
            If IsAffected = False Then
                TaxAmount = m_TaxAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TaxAmount") = True Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    Me.DirtyFields("TaxAmount") = "TaxAmount"
                    Me.AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is applied. For example, 150 or -5 is stored and recorded as dirty, and
    ''' DiscountAmount is not recalculated from it.
    ''' </summary>
    Public Property [DiscountPercent]() As Double
        Get
            If IsAffected = False Then
                DiscountPercent = m_DiscountPercent
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountPercent") = True Then
                    Throw New ExpressionFoundException("DiscountPercent")
                Else
                    m_DiscountPercent = Value
                    Me.DirtyFields("DiscountPercent") = "DiscountPercent"
                    Me.AssignmentParams("@param_DiscountPercent") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept separately from DiscountPercent. Setting one leaves the other's field and dictionary
    ''' entries untouched.
    ''' </summary>
    Public Property [DiscountAmount]() As Double
        Get
            If IsAffected = False Then
                DiscountAmount = m_DiscountAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountAmount") = True Then
                    Throw New ExpressionFoundException("DiscountAmount")
                Else
                    m_DiscountAmount = Value
                    Me.DirtyFields("DiscountAmount") = "DiscountAmount"
                    Me.AssignmentParams("@param_DiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerCode and BilledCustomerCode are separate columns, and setting one does not copy into
    ''' the other.
    ''' </summary>
    Public Property [CustomerCode]() As Int32
        Get
            If IsAffected = False Then
                CustomerCode = m_CustomerCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    Me.DirtyFields("CustomerCode") = "CustomerCode"
                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 code column using the common guard, expression check and dirty tracking.
    ''' </summary>
    Public Property [AreaCode]() As Int32
        Get
            If IsAffected = False Then
                AreaCode = m_AreaCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AreaCode") = True Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    m_AreaCode = Value
                    Me.DirtyFields("AreaCode") = "AreaCode"
                    Me.AssignmentParams("@param_AreaCode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesManCode and CollectionSalesManCode are independent. Changing the salesman here does not
    ''' change the collection salesman below.
    ''' </summary>
    Public Property [SalesManCode]() As Int32
        Get
            If IsAffected = False Then
                SalesManCode = m_SalesManCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalesManCode") = True Then
                    Throw New ExpressionFoundException("SalesManCode")
                Else
                    m_SalesManCode = Value
                    Me.DirtyFields("SalesManCode") = "SalesManCode"
                    Me.AssignmentParams("@param_SalesManCode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property [CollectionSalesManCode]() As Int32
        Get
            If IsAffected = False Then
                CollectionSalesManCode = m_CollectionSalesManCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CollectionSalesManCode") = True Then
                    Throw New ExpressionFoundException("CollectionSalesManCode")
                Else
                    m_CollectionSalesManCode = Value
                    Me.DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
                    Me.AssignmentParams("@param_CollectionSalesManCode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from TransactionDate. Neither value is derived from the other, so they can
    ''' disagree if only one is set.
    ''' </summary>
    Public Property [TransactionDateTime]() As DateTime
        Get
            If IsAffected = False Then
                TransactionDateTime = m_TransactionDateTime
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionDateTime") = True Then
                    Throw New ExpressionFoundException("TransactionDateTime")
                Else
                    m_TransactionDateTime = Value
                    Me.DirtyFields("TransactionDateTime") = "TransactionDateTime"
                    Me.AssignmentParams("@param_TransactionDateTime") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a Byte, so only 0 through 255 fit. Out-of-range integers fail at the caller's
    ''' conversion before this setter runs.
    ''' </summary>
    Public Property [ChequeWithdrawn]() As Byte
        Get
            If IsAffected = False Then
                ChequeWithdrawn = m_ChequeWithdrawn
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeWithdrawn") = True Then
                    Throw New ExpressionFoundException("ChequeWithdrawn")
                Else
                    m_ChequeWithdrawn = Value
                    Me.DirtyFields("ChequeWithdrawn") = "ChequeWithdrawn"
                    Me.AssignmentParams("@param_ChequeWithdrawn") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column name is spelled with a lowercase "c" in every key and in the reader method. These
    ''' strings must keep matching the database column exactly.
    ''' </summary>
    Public Property [Divisioncode]() As String
        Get
            If IsAffected = False Then
                Divisioncode = m_Divisioncode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Divisioncode") = True Then
                    Throw New ExpressionFoundException("Divisioncode")
                Else
                    m_Divisioncode = Value
                    Me.DirtyFields("Divisioncode") = "Divisioncode"
                    Me.AssignmentParams("@param_Divisioncode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last column property, with the same guard, expression check and bookkeeping as the others.
    ''' </summary>
    Public Property [BilledCustomerCode]() As Int32
        Get
            If IsAffected = False Then
                BilledCustomerCode = m_BilledCustomerCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BilledCustomerCode") = True Then
                    Throw New ExpressionFoundException("BilledCustomerCode")
                Else
                    m_BilledCustomerCode = Value
                    Me.DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
                    Me.AssignmentParams("@param_BilledCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. While the base constructor runs, Table
    ''' still holds whatever the base gave it.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.Table = "CPendingPayments"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go unchanged to the base constructor. As in the other
    ''' constructor, Table is set only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CPendingPayments"
    End Sub

    ''' <summary>
    ''' Reads each column by name, so the reader's column order does not matter, but every one of
    ''' the 22 named columns must be present. GetOrdinal throws for a missing name, and that aborts
    ''' the load part way through. Values go straight into the fields, bypassing the setters, so
    ''' nothing is added to DirtyFields or AssignmentParams and the IsAffected check is not applied.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The ordinal is looked up twice per column, once for the NULL test and once for
            ' GetValue. A NULL column is skipped, leaving the field's prior value in place.
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) = False Then
                ' GetValue returns Object, and assigning it to an Int32 field relies on implicit
                ' late-bound conversion. A value that cannot convert raises InvalidCastException,
                ' which reaches the caller through the Catch below.
                m_TransactionNumber = Reader.GetValue(Reader.GetOrdinal("TransactionNumber"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) = False Then
                ' Fields are not reset before reading. If this object is loaded again from another
                ' row, a NULL TransactionDate keeps the previous row's date rather than
                ' DateTime.MinValue.
                m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
                m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                ' A non-NULL string column is stored as returned, so an empty string stays empty
                ' and is distinct from the Nothing left by a NULL column.
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DueDate")) = False Then
                m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AmountPayable")) = False Then
                ' A numeric database value converts to Double here. A decimal column value such as
                ' 12.345 becomes the nearest Double.
                m_AmountPayable = Reader.GetValue(Reader.GetOrdinal("AmountPayable"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) = False Then
                m_AmountPaid = Reader.GetValue(Reader.GetOrdinal("AmountPaid"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AmountPaidDate")) = False Then
                m_AmountPaidDate = Reader.GetValue(Reader.GetOrdinal("AmountPaidDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AmountPaidReceiptNo")) = False Then
                m_AmountPaidReceiptNo = Reader.GetValue(Reader.GetOrdinal("AmountPaidReceiptNo"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False Then
                ' GrossAmount, TaxAmount and the discount columns are read independently. None is
                ' checked against the others during the load.
                m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) = False Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) = False Then
                m_DiscountPercent = Reader.GetValue(Reader.GetOrdinal("DiscountPercent"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) = False Then
                m_DiscountAmount = Reader.GetValue(Reader.GetOrdinal("DiscountAmount"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
                ' Int32 conversion overflows for values outside the Int32 range. For example, a
                ' bigint column holding 3000000000 throws OverflowException here.
                m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) = False Then
                m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) = False Then
                m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode")) = False Then
                m_CollectionSalesManCode = Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionDateTime")) = False Then
                ' TransactionDateTime is read from its own column and is not combined with
                ' TransactionDate.
                m_TransactionDateTime = Reader.GetValue(Reader.GetOrdinal("TransactionDateTime"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeWithdrawn")) = False Then
                ' The value narrows to Byte, so a database value of 256 or more, or a negative
                ' one, throws OverflowException instead of wrapping.
                m_ChequeWithdrawn = Reader.GetValue(Reader.GetOrdinal("ChequeWithdrawn"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Divisioncode")) = False Then
                ' Uses the same lowercase "Divisioncode" spelling as the property and its
                ' parameter keys.
                m_Divisioncode = Reader.GetValue(Reader.GetOrdinal("Divisioncode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) = False Then
                ' Last column read. An exception from any earlier column leaves this and every
                ' later field unassigned.
                m_BilledCustomerCode = Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode"))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
