' Gives typed, guarded access to one row of the SPendingPayments table through an abstract record
' built on GenericWrapper. The row covers transaction identity, invoice and due dates, payable,
' paid, gross, tax and discount amounts, and supplier, area and salesman codes.
' SetFieldValuesToFieldMembers fills the private backing fields from a data reader without marking
' anything changed. Each setter both updates its backing field and queues the value: the column
' name goes into DirtyFields and the value goes into AssignmentParams under "@param_" plus the
' column name. Every accessor throws NoCurrentSPendingPaymentException while IsAffected is True. A
' setter also throws ExpressionFoundException when ExpressionParams already holds its parameter.
Imports SpecializedCollections
Imports Fennoren.ShopaidExceptions.Fennoren.DShopaid.Exceptions
''' <summary>
''' MustInherit, so concrete payment records come only from derived classes, which reach the two
''' Protected constructors below. Serializable lets runtime serialization carry the m_ fields.
''' </summary>
<Serializable()> Public MustInherit Class GenericSPendingPayment
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' The minimal constructor forwards the connection and the optional transaction, which defaults
    ''' to Nothing, to GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is written after MyBase.New returns; during the base constructor this
        ' class has not yet set it.
        Table = "SPendingPayments"
    End Sub
    ''' <summary>
    ''' Forwards the condition string, connection, transaction and lock flag to the base constructor
    ''' as given; IsLockRequired is False unless passed.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same ordering as the other constructor: the table name follows the base call.
        Table = "SPendingPayments"
    End Sub
    ''' <summary>
    ''' TransactionNumber is an Integer, so it holds values up to Int32.MaxValue. A larger database
    ''' value overflows during the implicit conversion in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property TransactionNumber() As Integer
        Get
            ' Each getter in this class reads its backing field only while IsAffected is False;
            ' otherwise it throws rather than returning stale data.
            If Not MyBase.IsAffected Then
                Return Me.m_TransactionNumber
            Else
                Throw New NoCurrentSPendingPaymentException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter order matters. The IsAffected test comes first, then the ExpressionParams
            ' test, and only then are the three writes made, so a rejected value changes nothing.
            If Not MyBase.IsAffected Then
                ' A column already bound to an expression parameter cannot also receive a plain
                ' value. Setting TransactionNumber after "@param_TransactionNumber" was added to
                ' ExpressionParams throws ExpressionFoundException("TransactionNumber").
                If MyBase.ExpressionParams.ContainsKey("@param_TransactionNumber") Then
                    Throw New ExpressionFoundException("TransactionNumber")
                End If
                Me.m_TransactionNumber = Value
                DirtyFields.Item("TransactionNumber") = "TransactionNumber"
                ' Example: setting 42 leaves m_TransactionNumber at 42,
                ' DirtyFields("TransactionNumber") at "TransactionNumber" and
                ' AssignmentParams("@param_TransactionNumber") at 42.
                MyBase.AssignmentParams.Item("@param_TransactionNumber") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_TransactionNumber As Integer
    ''' <summary>
    ''' TransactionDate and TransactionTime are separate Date columns, and this class does not
    ''' combine or split them.
    ''' </summary>
    Public Property TransactionDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_TransactionDate
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                End If
                Me.m_TransactionDate = Value
                DirtyFields.Item("TransactionDate") = "TransactionDate"
                MyBase.AssignmentParams.Item("@param_TransactionDate") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_TransactionDate As Date
    ''' <summary>
    ''' SeriesTransId is an Integer here, a wider range than the Byte property of the same name in
    ''' GenericSPendingCheque.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SeriesTransId
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                End If
                Me.m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                MyBase.AssignmentParams.Item("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_SeriesTransId As Integer
    ''' <summary>
    ''' SeriesName, TransNo and the other String properties accept Nothing. The setter then stores
    ''' Nothing and puts Nothing in AssignmentParams.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SeriesName
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                Me.m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                MyBase.AssignmentParams.Item("@param_SeriesName") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_SeriesName As String
    Public Property TransNo() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_TransNo
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                Me.m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                MyBase.AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_TransNo As String
    Public Property InvoiceNo() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_InvoiceNo
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_InvoiceNo") Then
                    Throw New ExpressionFoundException("InvoiceNo")
                End If
                Me.m_InvoiceNo = Value
                DirtyFields.Item("InvoiceNo") = "InvoiceNo"
                MyBase.AssignmentParams.Item("@param_InvoiceNo") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_InvoiceNo As String
    ''' <summary>
    ''' InvoiceDate and DueDate are stored as given, and no ordering between them is checked here.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_InvoiceDate
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                End If
                Me.m_InvoiceDate = Value
                DirtyFields.Item("InvoiceDate") = "InvoiceDate"
                MyBase.AssignmentParams.Item("@param_InvoiceDate") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_InvoiceDate As Date
    ''' <summary>
    ''' An unset DueDate holds the Date default of 1 January 0001, which a caller cannot tell apart
    ''' from a loaded DBNull that left the field untouched.
    ''' </summary>
    Public Property DueDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_DueDate
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw New ExpressionFoundException("DueDate")
                End If
                Me.m_DueDate = Value
                DirtyFields.Item("DueDate") = "DueDate"
                MyBase.AssignmentParams.Item("@param_DueDate") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_DueDate As Date
    ''' <summary>
    ''' AmountPayable and AmountPaid are independent Doubles. Nothing in this class derives one from
    ''' the other or compares them.
    ''' </summary>
    Public Property AmountPayable() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_AmountPayable
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AmountPayable") Then
                    Throw New ExpressionFoundException("AmountPayable")
                End If
                Me.m_AmountPayable = Value
                DirtyFields.Item("AmountPayable") = "AmountPayable"
                MyBase.AssignmentParams.Item("@param_AmountPayable") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_AmountPayable As Double
    Public Property AmountPaid() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_AmountPaid
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AmountPaid") Then
                    Throw New ExpressionFoundException("AmountPaid")
                End If
                Me.m_AmountPaid = Value
                DirtyFields.Item("AmountPaid") = "AmountPaid"
                MyBase.AssignmentParams.Item("@param_AmountPaid") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_AmountPaid As Double
    ''' <summary>
    ''' AmountPaidDate and AmountPaidVoucherNo are plain columns with no link to AmountPaid enforced
    ''' here; each can be set or left alone separately.
    ''' </summary>
    Public Property AmountPaidDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_AmountPaidDate
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AmountPaidDate") Then
                    Throw New ExpressionFoundException("AmountPaidDate")
                End If
                Me.m_AmountPaidDate = Value
                DirtyFields.Item("AmountPaidDate") = "AmountPaidDate"
                MyBase.AssignmentParams.Item("@param_AmountPaidDate") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_AmountPaidDate As Date
    Public Property AmountPaidVoucherNo() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_AmountPaidVoucherNo
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AmountPaidVoucherNo") Then
                    Throw New ExpressionFoundException("AmountPaidVoucherNo")
                End If
                Me.m_AmountPaidVoucherNo = Value
                DirtyFields.Item("AmountPaidVoucherNo") = "AmountPaidVoucherNo"
                MyBase.AssignmentParams.Item("@param_AmountPaidVoucherNo") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_AmountPaidVoucherNo As String
    ''' <summary>
    ''' GrossAmount, TaxAmount and DiscountAmount are each stored exactly as assigned. No total or
    ''' net figure is computed from them in this class.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_GrossAmount
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                End If
                Me.m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                MyBase.AssignmentParams.Item("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_GrossAmount As Double
    Public Property TaxAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_TaxAmount
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                End If
                Me.m_TaxAmount = Value
                DirtyFields.Item("TaxAmount") = "TaxAmount"
                MyBase.AssignmentParams.Item("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_TaxAmount As Double
    ''' <summary>
    ''' DiscountPercent is independent of DiscountAmount. Setting DiscountPercent to 10 with
    ''' GrossAmount at 500 leaves DiscountAmount unchanged rather than making it 50.
    ''' </summary>
    Public Property DiscountPercent() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_DiscountPercent
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DiscountPercent") Then
                    Throw New ExpressionFoundException("DiscountPercent")
                End If
                Me.m_DiscountPercent = Value
                DirtyFields.Item("DiscountPercent") = "DiscountPercent"
                MyBase.AssignmentParams.Item("@param_DiscountPercent") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_DiscountPercent As Double
    Public Property DiscountAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_DiscountAmount
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw New ExpressionFoundException("DiscountAmount")
                End If
                Me.m_DiscountAmount = Value
                DirtyFields.Item("DiscountAmount") = "DiscountAmount"
                MyBase.AssignmentParams.Item("@param_DiscountAmount") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_DiscountAmount As Double
    Public Property SupplierCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SupplierCode
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                Me.m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                MyBase.AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_SupplierCode As String
    ''' <summary>
    ''' AreaCode is numeric, while SupplierCode and SalesManCode are Strings. Mixing these types up
    ''' fails only at conversion time under Option Strict Off.
    ''' </summary>
    Public Property AreaCode() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_AreaCode
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                End If
                Me.m_AreaCode = Value
                DirtyFields.Item("AreaCode") = "AreaCode"
                MyBase.AssignmentParams.Item("@param_AreaCode") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_AreaCode As Integer
    Public Property SalesManCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SalesManCode
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                End If
                Me.m_SalesManCode = Value
                DirtyFields.Item("SalesManCode") = "SalesManCode"
                MyBase.AssignmentParams.Item("@param_SalesManCode") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_SalesManCode As String
    ''' <summary>
    ''' TransactionTime shares the Date type, so it carries a full date and time value even when
    ''' only the time part is of interest.
    ''' </summary>
    Public Property TransactionTime() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_TransactionTime
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                End If
                Me.m_TransactionTime = Value
                DirtyFields.Item("TransactionTime") = "TransactionTime"
                MyBase.AssignmentParams.Item("@param_TransactionTime") = Value
            Else
                Throw New NoCurrentSPendingPaymentException
            End If
        End Set
    End Property
    Private m_TransactionTime As Date
    ''' <summary>
    ''' Overridable, so a derived class can replace or extend how a row is copied in. Derived
    ''' classes call it on a reader already positioned on a row. It writes the m_ fields directly
    ''' and bypasses the setters, so the IsAffected and ExpressionParams guards do not apply. It
    ''' also adds nothing to DirtyFields or AssignmentParams, so the loaded values are not queued as
    ''' changes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, and DBNull is tested before reading. A
            ' null column leaves its field at its earlier value, for example 0 for a fresh
            ' TransactionNumber.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then m_TransactionNumber = Reader.GetValue(Reader.GetOrdinal("TransactionNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))
            ' The Object from GetValue is converted implicitly to the field type. A stored 5 of
            ' any integer type becomes Integer 5.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then m_InvoiceNo = Reader.GetValue(Reader.GetOrdinal("InvoiceNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            ' Numeric database values are widened to Double here, so a decimal column value such
            ' as 19.99 may lose exactness.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPayable")) Then m_AmountPayable = Reader.GetValue(Reader.GetOrdinal("AmountPayable"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaid")) Then m_AmountPaid = Reader.GetValue(Reader.GetOrdinal("AmountPaid"))
            ' A null AmountPaidDate is skipped, leaving the Date default or the previous row's
            ' date in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidDate")) Then m_AmountPaidDate = Reader.GetValue(Reader.GetOrdinal("AmountPaidDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmountPaidVoucherNo")) Then m_AmountPaidVoucherNo = Reader.GetValue(Reader.GetOrdinal("AmountPaidVoucherNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then m_DiscountPercent = Reader.GetValue(Reader.GetOrdinal("DiscountPercent"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then m_DiscountAmount = Reader.GetValue(Reader.GetOrdinal("DiscountAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            ' If AreaCode arrives as a string holding digits, VB conversion turns "12" into 12.
            ' Non-numeric text raises InvalidCastException, which the general Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
            ' The columns are read in declaration order. A failure partway through leaves every
            ' earlier field updated and every later one unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then m_TransactionTime = Reader.GetValue(Reader.GetOrdinal("TransactionTime"))
        Catch ex As System.IndexOutOfRangeException
            ' IndexOutOfRangeException here comes from GetOrdinal when the reader has no column
            ' with the requested name. The reader is closed before the wrapping
            ' ApplicationException is thrown.
            Reader.Close()
            ' The rethrown message joins the original exception message with the Table name, here
            ' "SPendingPayments".
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Every other exception also closes the reader before being rethrown. When no
            ' exception occurs, the reader is left open and closing it remains the caller's job.
            Reader.Close()
            Throw ex
        End Try
    End Sub
End Class
