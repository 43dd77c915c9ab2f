' Maps one row of the cpendingpayments table onto typed fields and exposes each field through a
' property that works only while IsAffected is false. A property set stores the value and records
' the column in two maps. DirtyFields gets the column name, and AssignmentParams gets the value
' under "@param_" plus that name. A set is refused if ExpressionParams already holds that
' parameter. SetFieldValuesToFieldMembers fills the fields from an open IDataReader without
' marking anything dirty. SetProperties and GetProperties move values between a caller's Hashtable
' and these maps or properties, using keys whose spaces are stripped to form the column or
' property name.
Imports Fennoren

''' <summary>
''' SerializableAttribute is not inherited, so each derived class needs its own attribute before its
''' instances can go through runtime serialization.
''' </summary>
<Global.System.SerializableAttribute()> _
Public MustInherit Class Genericcpendingpayment
    Inherits GenericWrapper

#Region "Declarations"

    ''' <summary>
    ''' Each field backs the property of the same name and mirrors the column of the same name. Only
    ''' the setters and SetFieldValuesToFieldMembers assign them, and a field whose column was
    ''' DBNull keeps whatever value it held before.
    ''' </summary>
    Private m_TransactionNumber As Integer
    ''' <summary>
    ''' Date and DateTime are the same .NET type, so m_TransactionDate and m_TransactionDateTime
    ''' differ only in which column feeds them.
    ''' </summary>
    Private m_TransactionDate As Date
    Private m_SeriesTransId As Integer
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_DueDate As Date
    Private m_AmountPayable As Double
    Private m_AmountPaid As Double
    Private m_AmountPaidDate As Date
    Private m_AmountPaidReceiptNo As String
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_DiscountPercent As Double
    Private m_DiscountAmount As Double
    Private m_CustomerCode As Integer
    Private m_AreaCode As Integer
    Private m_SalesManCode As Integer
    Private m_CollectionSalesManCode As Integer
    Private m_TransactionDateTime As DateTime
    ''' <summary>
    ''' Loading a column value above 255 or below 0 into this Byte, or into m_DiscountReversed,
    ''' throws OverflowException during the implicit conversion.
    ''' </summary>
    Private m_ChequeWithdrawn As Byte
    ''' <summary>
    ''' Unlike the other code fields this one is a String, so it is loaded and set without numeric
    ''' conversion and may hold Nothing.
    ''' </summary>
    Private m_Divisioncode As String
    Private m_BilledCustomerCode As Integer
    Private m_DiscountReversed As Byte
    Private m_ReceiptDiscountAmount As Double
    Private m_GoodsValue As Double
    Private m_ExportTag As Integer


#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property below follows the same pattern: the getter and setter throw
    ''' NoCurrentCPendingPaymentException whenever IsAffected is true, and a successful set updates
    ''' the field and both parameter maps together.
    ''' </summary>
    Public Property TransactionNumber() As Integer
        Get
            ' The guard makes even reads fail while IsAffected is true, so callers must check that
            ' state before reading any column value.
            If Not Me.IsAffected Then
                Return m_TransactionNumber
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The expression check comes before any assignment, so a rejected set leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_TransactionNumber") Then Throw New ExpressionFoundException("TransactionNumber")
                m_TransactionNumber = Value
                ' The key and the value are both the column name, so setting the same property
                ' twice keeps a single entry rather than adding a duplicate.
                DirtyFields("TransactionNumber") = "TransactionNumber"
                ' The last assignment wins. For example, setting TransactionNumber to 5 and then
                ' to 7 leaves "@param_TransactionNumber" holding 7, with one dirty entry.
                AssignmentParams("@param_TransactionNumber") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property TransactionDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then Throw New ExpressionFoundException("TransactionDate")
                m_TransactionDate = Value
                DirtyFields("TransactionDate") = "TransactionDate"
                AssignmentParams("@param_TransactionDate") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property SeriesTransId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                ' Nothing is accepted and stored unchanged; no length or content check is made on
                ' string values.
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property DueDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then Throw New ExpressionFoundException("DueDate")
                m_DueDate = Value
                DirtyFields("DueDate") = "DueDate"
                AssignmentParams("@param_DueDate") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount properties take any Double, including negatives and zero, and no relation between the
    ''' amounts, such as payable against paid, is enforced here.
    ''' </summary>
    Public Property AmountPayable() As Double
        Get
            If Not Me.IsAffected Then
                Return m_AmountPayable
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPayable") Then Throw New ExpressionFoundException("AmountPayable")
                m_AmountPayable = Value
                DirtyFields("AmountPayable") = "AmountPayable"
                AssignmentParams("@param_AmountPayable") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property AmountPaid() As Double
        Get
            If Not Me.IsAffected Then
                Return m_AmountPaid
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPaid") Then Throw New ExpressionFoundException("AmountPaid")
                m_AmountPaid = Value
                DirtyFields("AmountPaid") = "AmountPaid"
                AssignmentParams("@param_AmountPaid") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property AmountPaidDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_AmountPaidDate
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPaidDate") Then Throw New ExpressionFoundException("AmountPaidDate")
                m_AmountPaidDate = Value
                DirtyFields("AmountPaidDate") = "AmountPaidDate"
                AssignmentParams("@param_AmountPaidDate") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property AmountPaidReceiptNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_AmountPaidReceiptNo
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AmountPaidReceiptNo") Then Throw New ExpressionFoundException("AmountPaidReceiptNo")
                m_AmountPaidReceiptNo = Value
                DirtyFields("AmountPaidReceiptNo") = "AmountPaidReceiptNo"
                AssignmentParams("@param_AmountPaidReceiptNo") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property GrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property DiscountPercent() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DiscountPercent
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPercent") Then Throw New ExpressionFoundException("DiscountPercent")
                m_DiscountPercent = Value
                DirtyFields("DiscountPercent") = "DiscountPercent"
                AssignmentParams("@param_DiscountPercent") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property DiscountAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then Throw New ExpressionFoundException("DiscountAmount")
                m_DiscountAmount = Value
                DirtyFields("DiscountAmount") = "DiscountAmount"
                AssignmentParams("@param_DiscountAmount") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property CustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property AreaCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then Throw New ExpressionFoundException("AreaCode")
                m_AreaCode = Value
                DirtyFields("AreaCode") = "AreaCode"
                AssignmentParams("@param_AreaCode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property SalesManCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
                m_SalesManCode = Value
                DirtyFields("SalesManCode") = "SalesManCode"
                AssignmentParams("@param_SalesManCode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property CollectionSalesManCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CollectionSalesManCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectionSalesManCode") Then Throw New ExpressionFoundException("CollectionSalesManCode")
                m_CollectionSalesManCode = Value
                DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
                AssignmentParams("@param_CollectionSalesManCode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property TransactionDateTime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_TransactionDateTime
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDateTime") Then Throw New ExpressionFoundException("TransactionDateTime")
                m_TransactionDateTime = Value
                DirtyFields("TransactionDateTime") = "TransactionDateTime"
                AssignmentParams("@param_TransactionDateTime") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Byte setter cannot receive values outside 0 to 255, so range errors arise only at the
    ''' caller's conversion or when loading from the reader.
    ''' </summary>
    Public Property ChequeWithdrawn() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ChequeWithdrawn
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeWithdrawn") Then Throw New ExpressionFoundException("ChequeWithdrawn")
                m_ChequeWithdrawn = Value
                DirtyFields("ChequeWithdrawn") = "ChequeWithdrawn"
                AssignmentParams("@param_ChequeWithdrawn") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property Divisioncode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Divisioncode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Divisioncode") Then Throw New ExpressionFoundException("Divisioncode")
                m_Divisioncode = Value
                DirtyFields("Divisioncode") = "Divisioncode"
                AssignmentParams("@param_Divisioncode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property BilledCustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BilledCustomerCode
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledCustomerCode") Then Throw New ExpressionFoundException("BilledCustomerCode")
                m_BilledCustomerCode = Value
                DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
                AssignmentParams("@param_BilledCustomerCode") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property DiscountReversed() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_DiscountReversed
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountReversed") Then Throw New ExpressionFoundException("DiscountReversed")
                m_DiscountReversed = Value
                DirtyFields("DiscountReversed") = "DiscountReversed"
                AssignmentParams("@param_DiscountReversed") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property ReceiptDiscountAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ReceiptDiscountAmount
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptDiscountAmount") Then Throw New ExpressionFoundException("ReceiptDiscountAmount")
                m_ReceiptDiscountAmount = Value
                DirtyFields("ReceiptDiscountAmount") = "ReceiptDiscountAmount"
                AssignmentParams("@param_ReceiptDiscountAmount") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    Public Property GoodsValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GoodsValue
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GoodsValue") Then Throw New ExpressionFoundException("GoodsValue")
                m_GoodsValue = Value
                DirtyFields("GoodsValue") = "GoodsValue"
                AssignmentParams("@param_GoodsValue") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExportTag is the last column in the mapping and follows the same guarded set-and-record
    ''' pattern as the others.
    ''' </summary>
    Public Property ExportTag() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ExportTag
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExportTag") Then Throw New ExpressionFoundException("ExportTag")
                m_ExportTag = Value
                DirtyFields("ExportTag") = "ExportTag"
                AssignmentParams("@param_ExportTag") = Value
            Else
                Throw New NoCurrentCPendingPaymentException
            End If
        End Set
    End Property


#End Region


#Region "Ctor"

    ''' <summary>
    ''' The base class receives the connection and optional transaction first, and the table name is
    ''' assigned only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Every instance of a derived class is tied to this table name regardless of which
        ' constructor built it.
        Me.Table = "cpendingpayments"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed straight to the base constructor; this class itself
    ''' does nothing with them except fix the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "cpendingpayments"
    End Sub

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Copies each column of the reader's current row into its backing field, bypassing the
    ''' setters, so IsAffected, ExpressionParams, DirtyFields and AssignmentParams are neither
    ''' checked nor touched. Derived classes can override it to read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws if the result set lacks the named column, so every one of these
            ' columns must be selected. A DBNull column is skipped, leaving the field at its prior
            ' value (0, Nothing or Date's default on a fresh instance).
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then _
              m_TransactionNumber = Reader.GetValue(Reader.GetOrdinal("TransactionNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then _
              m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then _
              m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then _
              m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then _
              m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then _
              m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPayable")) Then _
              m_AmountPayable = Reader.GetValue(Reader.GetOrdinal("AmountPayable"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) Then _
              m_AmountPaid = Reader.GetValue(Reader.GetOrdinal("AmountPaid"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidDate")) Then _
              m_AmountPaidDate = Reader.GetValue(Reader.GetOrdinal("AmountPaidDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidReceiptNo")) Then _
              m_AmountPaidReceiptNo = Reader.GetValue(Reader.GetOrdinal("AmountPaidReceiptNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then _
              m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then _
              m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then _
              m_DiscountPercent = Reader.GetValue(Reader.GetOrdinal("DiscountPercent"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then _
              m_DiscountAmount = Reader.GetValue(Reader.GetOrdinal("DiscountAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then _
              m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then _
              m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then _
              m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode")) Then _
              m_CollectionSalesManCode = Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode"))
            ' GetValue returns Object, and each assignment relies on Visual Basic's implicit
            ' conversion to the field's type. A column whose value cannot convert throws
            ' InvalidCastException, which stops the load and leaves later fields unfilled.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDateTime")) Then _
              m_TransactionDateTime = Reader.GetValue(Reader.GetOrdinal("TransactionDateTime"))
            ' The conversion into Byte throws OverflowException if the stored number lies outside
            ' 0 to 255.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeWithdrawn")) Then _
              m_ChequeWithdrawn = Reader.GetValue(Reader.GetOrdinal("ChequeWithdrawn"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Divisioncode")) Then _
              m_Divisioncode = Reader.GetValue(Reader.GetOrdinal("Divisioncode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) Then _
              m_BilledCustomerCode = Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountReversed")) Then _
              m_DiscountReversed = Reader.GetValue(Reader.GetOrdinal("DiscountReversed"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDiscountAmount")) Then _
              m_ReceiptDiscountAmount = Reader.GetValue(Reader.GetOrdinal("ReceiptDiscountAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GoodsValue")) Then _
              m_GoodsValue = Reader.GetValue(Reader.GetOrdinal("GoodsValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExportTag")) Then _
              m_ExportTag = Reader.GetValue(Reader.GetOrdinal("ExportTag"))
        Catch ex As Exception
            ' Rethrows the caught exception; Throw ex restarts the exception's stack trace at this
            ' line.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Records each table entry as a pending column assignment without going through the
    ''' properties. No IsAffected or ExpressionParams check is made, the m_ fields stay unchanged,
    ''' so getters still return the old values, and keys are not checked against real property
    ''' names.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim lKey As String
        Try

            ' The loop variable is typed String, so a non-string key in the Hashtable throws
            ' InvalidCastException. An empty table changes nothing.
            For Each lKey In PropertyTable.Keys
                ' The dirty-field entry and the parameter name below both drop the key's spaces. A
                ' key of "Due Date" therefore gives DirtyFields("DueDate") and "@param_DueDate".
                DirtyFields(Replace(lKey.ToString(), " ", "")) = String.Concat("", Replace(lKey.ToString(), " ", ""), "")
                ' The value is stored exactly as supplied, without conversion. For example,
                ' {"Amount Paid": 150.0} leaves "@param_AmountPaid" holding the Double 150.0, and
                ' a later setter call for AmountPaid would overwrite it.
                AssignmentParams("@param_" & _
                                 Replace(lKey.ToString(), " ", "")) = _
                                 PropertyTable.Item(lKey)
            Next
        Catch ex As Exception
            ' Entries recorded before the failing key stay in DirtyFields and AssignmentParams,
            ' because nothing is rolled back.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills each existing key of the caller's table with the value of the matching public
    ''' property, found by reflection on the runtime type, so properties declared in derived classes
    ''' are found too. The same Hashtable instance is updated in place even though it is passed
    ''' ByRef.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim lKey As String
        Dim lInfo As System.Reflection.PropertyInfo
        Dim lType As Type
        Dim htProp As New Hashtable

        Try
            lType = Me.GetType()

            ' Keys are copied into htProp first because writing PropertyTable(lKey) while
            ' enumerating PropertyTable.Keys would invalidate the Hashtable enumerator and throw
            ' InvalidOperationException.
            For Each lKey In PropertyTable.Keys
                htProp.Add(lKey, PropertyTable.Item(lKey))
            Next
            For Each lKey In htProp.Keys
                ' GetProperty with only a name matches case-sensitively. For example, the key "Due
                ' Date" finds DueDate, but "due date" finds nothing and leads to
                ' PropertyNotFoundException.
                lInfo = lType.GetProperty(Replace(lKey, " ", ""))
                If Not lInfo Is Nothing Then
                    ' The result is written back under the original key, spaces included. If
                    ' IsAffected is true, the reflected getter's NoCurrentCPendingPaymentException
                    ' arrives wrapped in a TargetInvocationException.
                    PropertyTable(lKey) = lInfo.GetValue(Me, Nothing)
                Else
                    ' Keys handled before an unknown one have already been overwritten, and
                    ' Hashtable order is unspecified, so which entries were updated before the
                    ' throw can vary.
                    Throw New PropertyNotFoundException("Property Not Found : " & _
                                Replace(lKey, " ", "") & " in type cpendingpayment", _
                                Replace(lKey, " ", ""), _
                                "cpendingpayment")
                End If
            Next

        Catch ex As Exception
            ' A failure from GetProperty, GetValue or the unknown-key check reaches the caller
            ' here with the caller's table partly updated.
            Throw ex
        End Try
    End Sub

#End Region

End Class
