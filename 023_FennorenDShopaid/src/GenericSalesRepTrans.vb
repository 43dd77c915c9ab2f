' Maps one row of the SalesRepTrans table onto typed fields, as a base that concrete subclasses of
' GenericWrapper build on. The constructors pass the connection, the optional transaction and, in
' the second form, a condition and lock flag to the base, then name the table. A row enters
' through SetFieldValuesToFieldMembers, which copies each non-NULL column into its backing field.
' Property setters record each change in the inherited DirtyFields and AssignmentParams
' collections, keyed by the column name and by "@param_" plus that name. Every accessor refuses to
' work while the inherited IsAffected flag is set, and SetProperties and GetProperties give
' name-based write and read access through a Hashtable.
Imports Fennoren


''' <summary>
''' Being MustInherit, the class is only used through a subclass; the Serializable attribute lets
''' runtime serialization carry the m_ fields with the instance, which also requires GenericWrapper
''' itself to be serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesRepTrans
    Inherits GenericWrapper

#Region " Member Fields "

    ''' <summary>
    ''' Backing fields hold the values last loaded from a row or assigned through a property. Until
    ''' then they keep their type defaults: 0 for numbers, Nothing for strings and DateTime.MinValue
    ''' for the date. A NULL column on load leaves them untouched.
    ''' </summary>
    Private m_Salesmancode As Int32
    Private m_MonthOfStatistics As DateTime
    Private m_OpeningBalance As Double
    Private m_ClosingBalance As Double
    Private m_MonthPurchase As Double
    Private m_YearPurchase As Double
    Private m_DayPurchase As Double
    ''' <summary>
    ''' LastBillDate is kept as a String, so whatever text the column holds passes through with no
    ''' date parsing or validation.
    ''' </summary>
    Private m_LastBillDate As String
    Private m_LastBillNumber As String
    Private m_LastBillAmount As Double
    ''' <summary>
    ''' Although NoofPendingCheques and NoofPendingBill are named as numbers of items, they are
    ''' stored and exposed as Double like the money amounts.
    ''' </summary>
    Private m_NoofPendingCheques As Double
    Private m_PendingChequeValues As Double
    Private m_NoofPendingBill As Double
    Private m_Costofsale As Double
    ''' <summary>
    ''' TransactionID is an Int32 like Salesmancode, so a column value outside the Int32 range makes
    ''' the CType on load throw OverflowException.
    ''' </summary>
    Private m_TransactionID As Int32
    Private m_DailySalesValue As Double
    Private m_DailySalesVAT As Double
    Private m_MonthlySalesValue As Double
    Private m_MonthlySalesVAT As Double
    Private m_YearlySalesValue As Double
    Private m_YearlySalesVAT As Double
    Private m_SalesManComm As Double

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property follows the pattern shown here: both the getter and the setter throw
    ''' NoCurrentSalesRepTransException while the inherited IsAffected flag is true, so in that
    ''' state a value can be neither read nor changed.
    ''' </summary>
    Public Property Salesmancode() As Int32
        Get
            If Not IsAffected Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a
                ' literal value. The check throws before the field or either collection is
                ' touched, so a rejected assignment leaves the object exactly as it was.
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New Fennoren.ExpressionFoundException("Salesmancode")
                End If
                ' The field, the DirtyFields entry and the parameter are updated together. The
                ' DirtyFields key and value are both the property name, and because the entries
                ' are keyed, assigning the same property twice keeps one entry with the latest
                ' value in AssignmentParams.
                m_Salesmancode = Value
                DirtyFields("Salesmancode") = "Salesmancode"
                ' The parameter name is "@param_" followed by the property name exactly, for
                ' example "@param_Salesmancode". It is the same form that ExpressionParams is
                ' checked against and that SetProperties builds.
                AssignmentParams("@param_Salesmancode") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' MonthOfStatistics is a full DateTime; nothing here trims it to the start of a month, so it
    ''' holds exactly what was loaded or assigned.
    ''' </summary>
    Public Property MonthOfStatistics() As DateTime
        Get
            If Not IsAffected Then
                Return m_MonthOfStatistics
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New Fennoren.ExpressionFoundException("MonthOfStatistics")
                End If
                m_MonthOfStatistics = Value
                DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                AssignmentParams("@param_MonthOfStatistics") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' OpeningBalance and ClosingBalance are independent stored values; neither setter recomputes
    ''' the other from the purchase or sales totals.
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not IsAffected Then
                Return m_OpeningBalance
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw New Fennoren.ExpressionFoundException("OpeningBalance")
                End If
                m_OpeningBalance = Value
                DirtyFields("OpeningBalance") = "OpeningBalance"
                AssignmentParams("@param_OpeningBalance") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property ClosingBalance() As Double
        Get
            If Not IsAffected Then
                Return m_ClosingBalance
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ClosingBalance") Then
                    Throw New Fennoren.ExpressionFoundException("ClosingBalance")
                End If
                m_ClosingBalance = Value
                DirtyFields("ClosingBalance") = "ClosingBalance"
                AssignmentParams("@param_ClosingBalance") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' MonthPurchase, YearPurchase and DayPurchase each touch only their own field and parameter,
    ''' so no setter here keeps the day, month and year totals consistent with one another.
    ''' </summary>
    Public Property MonthPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_MonthPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthPurchase") Then
                    Throw New Fennoren.ExpressionFoundException("MonthPurchase")
                End If
                m_MonthPurchase = Value
                DirtyFields("MonthPurchase") = "MonthPurchase"
                AssignmentParams("@param_MonthPurchase") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property YearPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_YearPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearPurchase") Then
                    Throw New Fennoren.ExpressionFoundException("YearPurchase")
                End If
                m_YearPurchase = Value
                DirtyFields("YearPurchase") = "YearPurchase"
                AssignmentParams("@param_YearPurchase") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property DayPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_DayPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DayPurchase") Then
                    Throw New Fennoren.ExpressionFoundException("DayPurchase")
                End If
                m_DayPurchase = Value
                DirtyFields("DayPurchase") = "DayPurchase"
                AssignmentParams("@param_DayPurchase") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property LastBillDate() As String
        Get
            If Not IsAffected Then
                Return m_LastBillDate
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw New Fennoren.ExpressionFoundException("LastBillDate")
                End If
                m_LastBillDate = Value
                DirtyFields("LastBillDate") = "LastBillDate"
                AssignmentParams("@param_LastBillDate") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' LastBillNumber is text as well, so leading zeros or letters in a bill number survive a
    ''' load-and-save unchanged.
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastBillNumber
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw New Fennoren.ExpressionFoundException("LastBillNumber")
                End If
                m_LastBillNumber = Value
                DirtyFields("LastBillNumber") = "LastBillNumber"
                AssignmentParams("@param_LastBillNumber") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property LastBillAmount() As Double
        Get
            If Not IsAffected Then
                Return m_LastBillAmount
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAmount") Then
                    Throw New Fennoren.ExpressionFoundException("LastBillAmount")
                End If
                m_LastBillAmount = Value
                DirtyFields("LastBillAmount") = "LastBillAmount"
                AssignmentParams("@param_LastBillAmount") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property NoofPendingCheques() As Double
        Get
            If Not IsAffected Then
                Return m_NoofPendingCheques
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingCheques") Then
                    Throw New Fennoren.ExpressionFoundException("NoofPendingCheques")
                End If
                m_NoofPendingCheques = Value
                DirtyFields("NoofPendingCheques") = "NoofPendingCheques"
                AssignmentParams("@param_NoofPendingCheques") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property PendingChequeValues() As Double
        Get
            If Not IsAffected Then
                Return m_PendingChequeValues
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingChequeValues") Then
                    Throw New Fennoren.ExpressionFoundException("PendingChequeValues")
                End If
                m_PendingChequeValues = Value
                DirtyFields("PendingChequeValues") = "PendingChequeValues"
                AssignmentParams("@param_PendingChequeValues") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property NoofPendingBill() As Double
        Get
            If Not IsAffected Then
                Return m_NoofPendingBill
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingBill") Then
                    Throw New Fennoren.ExpressionFoundException("NoofPendingBill")
                End If
                m_NoofPendingBill = Value
                DirtyFields("NoofPendingBill") = "NoofPendingBill"
                AssignmentParams("@param_NoofPendingBill") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property Costofsale() As Double
        Get
            If Not IsAffected Then
                Return m_Costofsale
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Costofsale") Then
                    Throw New Fennoren.ExpressionFoundException("Costofsale")
                End If
                m_Costofsale = Value
                DirtyFields("Costofsale") = "Costofsale"
                AssignmentParams("@param_Costofsale") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property TransactionID() As Int32
        Get
            If Not IsAffected Then
                Return m_TransactionID
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionID") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionID")
                End If
                m_TransactionID = Value
                DirtyFields("TransactionID") = "TransactionID"
                AssignmentParams("@param_TransactionID") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' DailySalesValue and DailySalesVAT are separate stored figures; no setter derives the VAT
    ''' from the value or adds the two together.
    ''' </summary>
    Public Property DailySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_DailySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesValue") Then
                    Throw New Fennoren.ExpressionFoundException("DailySalesValue")
                End If
                m_DailySalesValue = Value
                DirtyFields("DailySalesValue") = "DailySalesValue"
                AssignmentParams("@param_DailySalesValue") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property DailySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_DailySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesVAT") Then
                    Throw New Fennoren.ExpressionFoundException("DailySalesVAT")
                End If
                m_DailySalesVAT = Value
                DirtyFields("DailySalesVAT") = "DailySalesVAT"
                AssignmentParams("@param_DailySalesVAT") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The monthly and yearly value and VAT pairs follow the same rule as the daily pair: each is
    ''' stored exactly as given.
    ''' </summary>
    Public Property MonthlySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_MonthlySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesValue") Then
                    Throw New Fennoren.ExpressionFoundException("MonthlySalesValue")
                End If
                m_MonthlySalesValue = Value
                DirtyFields("MonthlySalesValue") = "MonthlySalesValue"
                AssignmentParams("@param_MonthlySalesValue") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property MonthlySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_MonthlySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesVAT") Then
                    Throw New Fennoren.ExpressionFoundException("MonthlySalesVAT")
                End If
                m_MonthlySalesVAT = Value
                DirtyFields("MonthlySalesVAT") = "MonthlySalesVAT"
                AssignmentParams("@param_MonthlySalesVAT") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property YearlySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_YearlySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesValue") Then
                    Throw New Fennoren.ExpressionFoundException("YearlySalesValue")
                End If
                m_YearlySalesValue = Value
                DirtyFields("YearlySalesValue") = "YearlySalesValue"
                AssignmentParams("@param_YearlySalesValue") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    Public Property YearlySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_YearlySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesVAT") Then
                    Throw New Fennoren.ExpressionFoundException("YearlySalesVAT")
                End If
                m_YearlySalesVAT = Value
                DirtyFields("YearlySalesVAT") = "YearlySalesVAT"
                AssignmentParams("@param_YearlySalesVAT") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' SalesManComm is a plain stored Double; nothing in this class computes it from the sales
    ''' figures.
    ''' </summary>
    Public Property SalesManComm() As Double
        Get
            If Not IsAffected Then
                Return m_SalesManComm
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManComm") Then
                    Throw New Fennoren.ExpressionFoundException("SalesManComm")
                End If
                m_SalesManComm = Value
                DirtyFields("SalesManComm") = "SalesManComm"
                AssignmentParams("@param_SalesManComm") = Value
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Set
    End Property


#End Region

    ''' <summary>
    ''' The first form passes only the connection and the optional transaction to the base, with no
    ''' condition.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so any work the base constructor does runs
        ' before Table names this table.
        Me.Table = "SalesRepTrans"
    End Sub

    ''' <summary>
    ''' The second form adds a Condition string and an IsLockRequired flag, False by default, and
    ''' hands both unchanged to the base constructor along with the connection and transaction.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
     ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing, _
     Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the first form, Table is set only once the base constructor has finished.
        Me.Table = "SalesRepTrans"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the fields. Each column is found by name with GetOrdinal,
    ''' and only a non-NULL value is converted with CType and stored, so a NULL column keeps the
    ''' field's previous value rather than resetting it. The reader must already be on a row,
    ''' because this method never calls Read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' For example, a row with Salesmancode 12 and a NULL OpeningBalance sets
            ' m_Salesmancode to 12. m_OpeningBalance stays 0 on a fresh object, or keeps its
            ' earlier value on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                Me.m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
                Me.m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
                Me.m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance")) Then
                Me.m_ClosingBalance = CType(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthPurchase")) Then
                Me.m_MonthPurchase = CType(Reader.GetValue(Reader.GetOrdinal("MonthPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearPurchase")) Then
                Me.m_YearPurchase = CType(Reader.GetValue(Reader.GetOrdinal("YearPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DayPurchase")) Then
                Me.m_DayPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DayPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
                ' CType to String turns a non-string column value into its text form, so a date or
                ' number column here still loads, as text.
                Me.m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
                Me.m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then
                Me.m_LastBillAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingCheques")) Then
                Me.m_NoofPendingCheques = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingCheques")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingChequeValues")) Then
                Me.m_PendingChequeValues = CType(Reader.GetValue(Reader.GetOrdinal("PendingChequeValues")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingBill")) Then
                Me.m_NoofPendingBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingBill")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then
                Me.m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID")) Then
                Me.m_TransactionID = CType(Reader.GetValue(Reader.GetOrdinal("TransactionID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesValue")) Then
                Me.m_DailySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesVAT")) Then
                Me.m_DailySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesVAT")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesValue")) Then
                Me.m_MonthlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesVAT")) Then
                Me.m_MonthlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesVAT")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesValue")) Then
                Me.m_YearlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesVAT")) Then
                Me.m_YearlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesVAT")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManComm")) Then
                Me.m_SalesManComm = CType(Reader.GetValue(Reader.GetOrdinal("SalesManComm")), Double)
            End If

        Catch e As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when a named column is missing from the
            ' result set. The reader is closed before the error leaves, so the caller cannot go on
            ' reading from it.
            Reader.Close()
            ' The new ApplicationException takes the place of the original, building its text from
            ' e.Message and the Table name set by the constructor.
            Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table)

        Catch e As Exception
            ' Any other failure, such as a conversion error in CType, also closes the reader
            ' before the exception is thrown again.
            Reader.Close()
            Throw e

        End Try
    End Sub

#Region " Set and Get Values using Hashtable "

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim FieldKey As String
        Try

            For Each FieldKey In PropertyTable.Keys

                ' The DirtyFields key drops any spaces, as the parameter name does.
                DirtyFields(Replace(FieldKey.ToString, " ", "")) = "" & Replace(FieldKey.ToString, " ", "") & ""
                ' The value goes in exactly as the Hashtable holds it, with no conversion to the
                ' column's type; an empty table leaves both collections unchanged.
                AssignmentParams("@param_" & Replace(FieldKey.ToString, " ", "")) = PropertyTable(FieldKey)

            Next

        Catch e As Exception
            Throw e

        End Try
    End Sub

    ''' <summary>
    ''' Fills in values for the keys the caller has already put in PropertyTable; their incoming
    ''' values are ignored. Each key, with spaces removed, is looked up by reflection on the runtime
    ''' type, so public properties declared by a subclass are found too, and the property's current
    ''' value replaces the entry.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim FieldKey As String
        ' The keys are first copied into PropertyTable1 because assigning into PropertyTable while
        ' enumerating its own Keys would invalidate the enumerator and throw
        ' InvalidOperationException.
        Dim PropertyTable1 As New Hashtable
        Dim currType As Type
        Dim propInfo As System.Reflection.PropertyInfo
        Try

            currType = Me.GetType()

            For Each FieldKey In PropertyTable.Keys
                PropertyTable1.Add(FieldKey, PropertyTable(FieldKey))
            Next

            For Each FieldKey In PropertyTable1.Keys
                ' GetProperty with only a name matches public properties case-sensitively, so a
                ' key such as "salesmancode" or a misspelt name is not found.
                propInfo = currType.GetProperty(Replace(FieldKey, " ", ""))
                If Not propInfo Is Nothing Then
                    ' GetValue runs the property's getter, so while IsAffected is true the
                    ' NoCurrentSalesRepTransException surfaces wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(FieldKey) = propInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop, and entries handled before it have
                    ' already been overwritten with property values. The type named in the message
                    ' is the fixed text "SalesRepTrans", whatever the runtime type is.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(FieldKey, " ", "") & " in type " & "SalesRepTrans", Replace(FieldKey, " ", ""), "SalesRepTrans")
                End If
            Next

        Catch e As Exception
            Throw e
        End Try
    End Sub

#End Region

End Class
