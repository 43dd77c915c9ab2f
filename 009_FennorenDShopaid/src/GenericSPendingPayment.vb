' Keeps one row of the SPendingPayments table in twenty typed members, each exposed through a
' property that reads or changes it. SetFieldValuesToFieldMembers fills the members from an
' IDataReader row and skips NULL columns. Each setter updates its member and records the change in
' the inherited DirtyFields and AssignmentParams collections, keyed by the column name and by
' "@param_" plus the column name. Reading or writing any property throws
' NoCurrentSPendingPaymentException whenever the inherited IsAffected flag is true. A setter also
' throws ExpressionFoundException when its column already has an entry in ExpressionParams.
' Protected constructors tie every instance to a connection, an optional transaction and the table
' name, and only derived classes can create one.
Imports System.Data.OleDb
Imports Fennoren

''' <summary>
''' The Serializable attribute covers all twenty private members, each of a type the runtime can
''' serialize: Int32, DateTime, String or Double.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSPendingPayment
    Inherits GenericWrapper

    ' *****************************************************************************
    ' Static Table Controller
    ' *****************************************************************************


#Region "Current Data"
    ''' <summary>
    ''' TransactionNumber is converted with CInt when loaded, so a column value above 2,147,483,647
    ''' throws OverflowException instead of being truncated.
    ''' </summary>
    Private m_TransactionNumber As [Int32]
    Private m_TransactionDate As [DateTime]
    ''' <summary>
    ''' SeriesTransId is Int32 here, while the cheque wrapper uses Byte for a column of the same
    ''' name. A value such as 300 loads here but would overflow there.
    ''' </summary>
    Private m_SeriesTransId As [Int32]
    Private m_SeriesName As [String]
    Private m_TransNo As [String]
    Private m_InvoiceNo As [String]
    Private m_InvoiceDate As [DateTime]
    Private m_DueDate As [DateTime]
    ''' <summary>
    ''' AmountPayable and AmountPaid are stored independently. Nothing in this class derives either
    ''' one from the other or from GrossAmount, TaxAmount or the discount fields, so changing one
    ''' leaves the others as they were.
    ''' </summary>
    Private m_AmountPayable As [Double]
    Private m_AmountPaid As [Double]
    Private m_AmountPaidDate As [DateTime]
    Private m_AmountPaidVoucherNo As [String]
    Private m_GrossAmount As [Double]
    Private m_TaxAmount As [Double]
    ''' <summary>
    ''' DiscountPercent and DiscountAmount sit side by side with no computation linking them. For
    ''' example, setting DiscountPercent to 10 on a GrossAmount of 500 leaves DiscountAmount
    ''' unchanged rather than making it 50.
    ''' </summary>
    Private m_DiscountPercent As [Double]
    Private m_DiscountAmount As [Double]
    Private m_SupplierCode As [String]
    ''' <summary>
    ''' AreaCode is numeric while SupplierCode and SalesManCode are strings, so the loader converts
    ''' AreaCode with CInt and the other two with CStr.
    ''' </summary>
    Private m_AreaCode As [Int32]
    Private m_SalesManCode As [String]
    ''' <summary>
    ''' TransactionTime is a separate DateTime from TransactionDate. Each is loaded and assigned on
    ''' its own, so neither is adjusted when the other changes.
    ''' </summary>
    Private m_TransactionTime As [DateTime]

    ''' <summary>
    ''' Every property in this region follows one pattern. The getter returns the member only while
    ''' IsAffected is false. The setter checks IsAffected, then ExpressionParams, then writes the
    ''' member, DirtyFields and AssignmentParams, in that order.
    ''' </summary>
    Public Property TransactionNumber() As [Int32]
        Get
            ' The IsAffected guard applies to reads as well as writes, so code that only displays
            ' a value still needs IsAffected to be false.
            If Not IsAffected Then
                Return m_TransactionNumber
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Int32])
            If Not IsAffected Then
                ' The guard uses the same "@param_TransactionNumber" key that AssignmentParams
                ' receives below. This setter therefore never adds a plain assignment for a column
                ' whose key is already in ExpressionParams.
                If Me.ExpressionParams.ContainsKey("@param_" + "TransactionNumber") Then
                    Throw New ExpressionFoundException("TransactionNumber")
                Else
                    m_TransactionNumber = value
                    ' The dirty entry uses the bare column name while the parameter entry carries
                    ' the "@param_" prefix. For this property the two keys are "TransactionNumber"
                    ' and "@param_TransactionNumber".
                    Me.DirtyFields("TransactionNumber") = "TransactionNumber"
                    Me.AssignmentParams("@param_" + "TransactionNumber") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property TransactionDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_" + "TransactionDate") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property SeriesTransId() As [Int32]
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Int32])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = value
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_" + "SeriesTransId") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property SeriesName() As [String]
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_" + "SeriesName") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property TransNo() As [String]
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_" + "TransNo") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property InvoiceNo() As [String]
        Get
            If Not IsAffected Then
                Return m_InvoiceNo
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "InvoiceNo") Then
                    Throw New ExpressionFoundException("InvoiceNo")
                Else
                    m_InvoiceNo = value
                    Me.DirtyFields("InvoiceNo") = "InvoiceNo"
                    Me.AssignmentParams("@param_" + "InvoiceNo") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property InvoiceDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                Else
                    m_InvoiceDate = value
                    Me.DirtyFields("InvoiceDate") = "InvoiceDate"
                    Me.AssignmentParams("@param_" + "InvoiceDate") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DueDate is stored exactly as given. No comparison with InvoiceDate is made, so a due date
    ''' earlier than the invoice date is accepted and queued.
    ''' </summary>
    Public Property DueDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "DueDate") Then
                    Throw New ExpressionFoundException("DueDate")
                Else
                    m_DueDate = value
                    Me.DirtyFields("DueDate") = "DueDate"
                    Me.AssignmentParams("@param_" + "DueDate") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountPayable accepts any Double, including zero and negative values, and nothing compares
    ''' it with AmountPaid before the value is queued.
    ''' </summary>
    Public Property AmountPayable() As [Double]
        Get
            If Not IsAffected Then
                Return m_AmountPayable
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "AmountPayable") Then
                    Throw New ExpressionFoundException("AmountPayable")
                Else
                    m_AmountPayable = value
                    Me.DirtyFields("AmountPayable") = "AmountPayable"
                    Me.AssignmentParams("@param_" + "AmountPayable") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property AmountPaid() As [Double]
        Get
            If Not IsAffected Then
                Return m_AmountPaid
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "AmountPaid") Then
                    Throw New ExpressionFoundException("AmountPaid")
                Else
                    m_AmountPaid = value
                    Me.DirtyFields("AmountPaid") = "AmountPaid"
                    Me.AssignmentParams("@param_" + "AmountPaid") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other dates, AmountPaidDate reads as DateTime.MinValue until a row with a non-null
    ''' value is loaded or the setter runs. A NULL column therefore cannot be told apart from that
    ''' default through this property.
    ''' </summary>
    Public Property AmountPaidDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_AmountPaidDate
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "AmountPaidDate") Then
                    Throw New ExpressionFoundException("AmountPaidDate")
                Else
                    m_AmountPaidDate = value
                    Me.DirtyFields("AmountPaidDate") = "AmountPaidDate"
                    Me.AssignmentParams("@param_" + "AmountPaidDate") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountPaidVoucherNo reads as Nothing, not as an empty string, when it was never set and the
    ''' loaded column was NULL.
    ''' </summary>
    Public Property AmountPaidVoucherNo() As [String]
        Get
            If Not IsAffected Then
                Return m_AmountPaidVoucherNo
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "AmountPaidVoucherNo") Then
                    Throw New ExpressionFoundException("AmountPaidVoucherNo")
                Else
                    m_AmountPaidVoucherNo = value
                    Me.DirtyFields("AmountPaidVoucherNo") = "AmountPaidVoucherNo"
                    Me.AssignmentParams("@param_" + "AmountPaidVoucherNo") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property GrossAmount() As [Double]
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = value
                    Me.DirtyFields("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams("@param_" + "GrossAmount") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property TaxAmount() As [Double]
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = value
                    Me.DirtyFields("TaxAmount") = "TaxAmount"
                    Me.AssignmentParams("@param_" + "TaxAmount") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property DiscountPercent() As [Double]
        Get
            If Not IsAffected Then
                Return m_DiscountPercent
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "DiscountPercent") Then
                    Throw New ExpressionFoundException("DiscountPercent")
                Else
                    m_DiscountPercent = value
                    Me.DirtyFields("DiscountPercent") = "DiscountPercent"
                    Me.AssignmentParams("@param_" + "DiscountPercent") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property DiscountAmount() As [Double]
        Get
            If Not IsAffected Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "DiscountAmount") Then
                    Throw New ExpressionFoundException("DiscountAmount")
                Else
                    m_DiscountAmount = value
                    Me.DirtyFields("DiscountAmount") = "DiscountAmount"
                    Me.AssignmentParams("@param_" + "DiscountAmount") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As [String]
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_" + "SupplierCode") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property AreaCode() As [Int32]
        Get
            If Not IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [Int32])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    m_AreaCode = value
                    Me.DirtyFields("AreaCode") = "AreaCode"
                    Me.AssignmentParams("@param_" + "AreaCode") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property SalesManCode() As [String]
        Get
            If Not IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                Else
                    m_SalesManCode = value
                    Me.DirtyFields("SalesManCode") = "SalesManCode"
                    Me.AssignmentParams("@param_" + "SalesManCode") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

    Public Property TransactionTime() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                Else
                    m_TransactionTime = value
                    Me.DirtyFields("TransactionTime") = "TransactionTime"
                    Me.AssignmentParams("@param_" + "TransactionTime") = value
                End If
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Set
    End Property

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Creates a wrapper with no row condition. The base constructor receives the connection and
    ''' the transaction (Nothing when omitted) before Table is set to "SPendingPayments".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SPendingPayments"
    End Sub 'New

    ''' <summary>
    ''' Condition goes to the base constructor unchanged, together with IsLockRequired, which
    ''' defaults to False. Table is assigned only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As [String], ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As [Boolean] = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SPendingPayments"
    End Sub 'New

#End Region

    ''' <summary>
    ''' Fills all twenty members from the reader's current row, so the reader must already be
    ''' positioned on a row and must expose every column under these names. Each column is found by
    ''' name twice, once for IsDBNull and once for GetValue. The members are written directly,
    ''' bypassing the setters, so no IsAffected check runs and DirtyFields and AssignmentParams are
    ''' not touched. Being Overridable, a derived class can replace or extend this loading.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped rather than converted, because CInt, CDate, CDbl or CStr
            ' applied to DBNull.Value throws InvalidCastException. The member then keeps whatever
            ' it held before this call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
                ' CInt rounds half to even, so a fractional 7.5 becomes 8 and 6.5 becomes 6.
                m_TransactionNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                ' CDate takes a DateTime value as it is. A text column is instead parsed with the
                ' current culture's date format, so the same text can load differently on machines
                ' with different regional settings.
                m_TransactionDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransactionDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then
                m_InvoiceNo = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = CDate(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then
                m_DueDate = CDate(Reader.GetValue(Reader.GetOrdinal("DueDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPayable")) Then
                ' CDbl turns a Decimal or currency column into the nearest Double, so a stored
                ' 1234.56 may not be held exactly in binary.
                m_AmountPayable = CDbl(Reader.GetValue(Reader.GetOrdinal("AmountPayable")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) Then
                m_AmountPaid = CDbl(Reader.GetValue(Reader.GetOrdinal("AmountPaid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidDate")) Then
                m_AmountPaidDate = CDate(Reader.GetValue(Reader.GetOrdinal("AmountPaidDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidVoucherNo")) Then
                m_AmountPaidVoucherNo = CStr(Reader.GetValue(Reader.GetOrdinal("AmountPaidVoucherNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then
                ' DiscountPercent is loaded without scaling, so a stored 10 stays 10 rather than
                ' becoming 0.10.
                m_DiscountPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountPercent")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                m_DiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
                m_AreaCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
                m_SalesManCode = CStr(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                ' TransactionTime receives the full DateTime the column supplies, including any
                ' date part it carries, not just a time of day.
                m_TransactionTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransactionTime")))
            End If
        Catch ex As Exception
            ' A failure on any column reaches the caller after the earlier columns have already
            ' been copied, so the members can hold part of the new row and part of the old values.
            Throw ex
        End Try
    End Sub 'SetFieldValuesToFieldMembers


#Region "Custom Methods"
#End Region
End Class 'GenericSPendingPayment
