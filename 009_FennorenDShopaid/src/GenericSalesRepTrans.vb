' Wraps one row of the SalesRepTrans table as an abstract, serializable object whose twenty-two
' typed properties sit over private fields. Data comes in from an IDataReader through
' SetFieldValuesToFieldMembers, which writes the fields directly. Data goes out through the
' property setters or SetProperties, which record the touched column names in the inherited
' DirtyFields collection and the new values in AssignmentParams under keys of the form "@param_"
' plus the column name. GetProperties reads current values back into a caller's Hashtable by
' reflection. Each accessor first checks the inherited IsAffected flag, and each setter also
' checks ExpressionParams, so those base-class states decide whether a property can be read or
' written at all.
Option Strict Off
Option Explicit On

Imports Fennoren
Imports System.Data

''' <summary>
''' Wrapper class for table SalesRepTrans
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesRepTrans

    Inherits GenericWrapper

    ''' <summary>Declares a private member m_Salesmancode</summary>
    Private m_Salesmancode As Integer
    ''' <summary>Provides access to the Salesmancode Property</summary>
    Public Property Salesmancode() As Integer
        Get
            ' When the inherited IsAffected flag is set, the cached field is not exposed: reading
            ' this or any of the other properties raises NoCurrentSalesRepTransException instead
            ' of returning a value.
            If Not Me.IsAffected Then

                ' The field holds whatever SetFieldValuesToFieldMembers or the setter last stored.
                ' On a new object where neither has happened, or where the loaded column was NULL
                ' and nothing was set before, an Integer property returns 0.
                Return m_Salesmancode
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Integer)
            ' Writes face the same IsAffected check as reads, so an assignment in that state
            ' changes nothing and throws NoCurrentSalesRepTransException.
            If Not Me.IsAffected Then
                ' A column already bound to an entry in the inherited ExpressionParams, under the
                ' same "@param_Salesmancode" key the assignment would use, cannot also take a
                ' plain value. The setter throws ExpressionFoundException with the property name
                ' and leaves the field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    ' The field is updated first, so the getter reflects the new value at once;
                    ' then the column is marked dirty and its value queued. Both collections are
                    ' assigned by key, so a second assignment targets the same entries. Setting 5
                    ' and then 7 leaves the name under "Salesmancode" and 7 under
                    ' "@param_Salesmancode".
                    m_Salesmancode = value
                    DirtyFields("Salesmancode") = "Salesmancode"
                    ' The parameter key is the property name with the "@param_" prefix.
                    ' SetProperties builds keys the same way, so both routes produce matching
                    ' entries for a column.
                    AssignmentParams("@param_Salesmancode") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_MonthOfStatistics</summary>
    Private m_MonthOfStatistics As Date
    ''' <summary>Provides access to the MonthOfStatistics Property</summary>
    Public Property MonthOfStatistics() As Date
        Get
            If Not Me.IsAffected Then

                ' Date fields default to Date.MinValue. That is what MonthOfStatistics returns
                ' when no row was loaded, or the column was NULL, and no value was assigned.
                Return m_MonthOfStatistics
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    m_MonthOfStatistics = value
                    DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                    ' The Date is queued with its time part exactly as given; nothing here
                    ' truncates it to the start of a month.
                    AssignmentParams("@param_MonthOfStatistics") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_OpeningBalance</summary>
    Private m_OpeningBalance As Double
    ''' <summary>Provides access to the OpeningBalance Property</summary>
    Public Property OpeningBalance() As Double
        Get
            If Not Me.IsAffected Then

                Return m_OpeningBalance
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw New ExpressionFoundException("OpeningBalance")
                Else
                    m_OpeningBalance = value
                    DirtyFields("OpeningBalance") = "OpeningBalance"
                    AssignmentParams("@param_OpeningBalance") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_ClosingBalance</summary>
    Private m_ClosingBalance As Double
    ''' <summary>Provides access to the ClosingBalance Property</summary>
    Public Property ClosingBalance() As Double
        Get
            If Not Me.IsAffected Then

                ' ClosingBalance is stored as given. No property here derives it from
                ' OpeningBalance or from the purchase and sales figures, so keeping those
                ' consistent is up to the code that sets them.
                Return m_ClosingBalance
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ClosingBalance") Then
                    Throw New ExpressionFoundException("ClosingBalance")
                Else
                    m_ClosingBalance = value
                    DirtyFields("ClosingBalance") = "ClosingBalance"
                    AssignmentParams("@param_ClosingBalance") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_MonthPurchase</summary>
    Private m_MonthPurchase As Double
    ''' <summary>Provides access to the MonthPurchase Property</summary>
    Public Property MonthPurchase() As Double
        Get
            If Not Me.IsAffected Then

                ' MonthPurchase, YearPurchase and DayPurchase are separate fields; assigning one
                ' does not update the others.
                Return m_MonthPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthPurchase") Then
                    Throw New ExpressionFoundException("MonthPurchase")
                Else
                    m_MonthPurchase = value
                    DirtyFields("MonthPurchase") = "MonthPurchase"
                    AssignmentParams("@param_MonthPurchase") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_YearPurchase</summary>
    Private m_YearPurchase As Double
    ''' <summary>Provides access to the YearPurchase Property</summary>
    Public Property YearPurchase() As Double
        Get
            If Not Me.IsAffected Then

                Return m_YearPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearPurchase") Then
                    Throw New ExpressionFoundException("YearPurchase")
                Else
                    m_YearPurchase = value
                    DirtyFields("YearPurchase") = "YearPurchase"
                    AssignmentParams("@param_YearPurchase") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_DayPurchase</summary>
    Private m_DayPurchase As Double
    ''' <summary>Provides access to the DayPurchase Property</summary>
    Public Property DayPurchase() As Double
        Get
            If Not Me.IsAffected Then

                Return m_DayPurchase
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DayPurchase") Then
                    Throw New ExpressionFoundException("DayPurchase")
                Else
                    m_DayPurchase = value
                    DirtyFields("DayPurchase") = "DayPurchase"
                    AssignmentParams("@param_DayPurchase") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_LastBillDate</summary>
    Private m_LastBillDate As String
    ''' <summary>Provides access to the LastBillDate Property</summary>
    Public Property LastBillDate() As String
        Get
            If Not Me.IsAffected Then

                ' String properties start as Nothing, so LastBillDate returns Nothing until a
                ' non-NULL column is loaded or a value is assigned.
                Return m_LastBillDate
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw New ExpressionFoundException("LastBillDate")
                Else
                    ' The value is kept as text exactly as given. Nothing parses or validates it
                    ' as a date on assignment, and on load CType only converts the column value to
                    ' String.
                    m_LastBillDate = value
                    DirtyFields("LastBillDate") = "LastBillDate"
                    AssignmentParams("@param_LastBillDate") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_LastBillNumber</summary>
    Private m_LastBillNumber As String
    ''' <summary>Provides access to the LastBillNumber Property</summary>
    Public Property LastBillNumber() As String
        Get
            If Not Me.IsAffected Then

                Return m_LastBillNumber
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw New ExpressionFoundException("LastBillNumber")
                Else
                    ' Nothing is accepted here as well and is queued as the parameter value
                    ' unchanged, like any other string.
                    m_LastBillNumber = value
                    DirtyFields("LastBillNumber") = "LastBillNumber"
                    AssignmentParams("@param_LastBillNumber") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_LastBillAmount</summary>
    Private m_LastBillAmount As Double
    ''' <summary>Provides access to the LastBillAmount Property</summary>
    Public Property LastBillAmount() As Double
        Get
            If Not Me.IsAffected Then

                Return m_LastBillAmount
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAmount") Then
                    Throw New ExpressionFoundException("LastBillAmount")
                Else
                    m_LastBillAmount = value
                    DirtyFields("LastBillAmount") = "LastBillAmount"
                    AssignmentParams("@param_LastBillAmount") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_NoofPendingCheques</summary>
    Private m_NoofPendingCheques As Double
    ''' <summary>Provides access to the NoofPendingCheques Property</summary>
    Public Property NoofPendingCheques() As Double
        Get
            If Not Me.IsAffected Then

                ' Counts such as NoofPendingCheques are held as Double, so fractional values are
                ' accepted and returned unchanged. A loaded integer column is widened by CType.
                Return m_NoofPendingCheques
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingCheques") Then
                    Throw New ExpressionFoundException("NoofPendingCheques")
                Else
                    m_NoofPendingCheques = value
                    DirtyFields("NoofPendingCheques") = "NoofPendingCheques"
                    AssignmentParams("@param_NoofPendingCheques") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_PendingChequeValues</summary>
    Private m_PendingChequeValues As Double
    ''' <summary>Provides access to the PendingChequeValues Property</summary>
    Public Property PendingChequeValues() As Double
        Get
            If Not Me.IsAffected Then

                Return m_PendingChequeValues
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingChequeValues") Then
                    Throw New ExpressionFoundException("PendingChequeValues")
                Else
                    m_PendingChequeValues = value
                    DirtyFields("PendingChequeValues") = "PendingChequeValues"
                    ' PendingChequeValues is not recomputed from NoofPendingCheques or any other
                    ' property; each is queued independently.
                    AssignmentParams("@param_PendingChequeValues") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_NoofPendingBill</summary>
    Private m_NoofPendingBill As Double
    ''' <summary>Provides access to the NoofPendingBill Property</summary>
    Public Property NoofPendingBill() As Double
        Get
            If Not Me.IsAffected Then

                Return m_NoofPendingBill
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingBill") Then
                    Throw New ExpressionFoundException("NoofPendingBill")
                Else
                    m_NoofPendingBill = value
                    DirtyFields("NoofPendingBill") = "NoofPendingBill"
                    AssignmentParams("@param_NoofPendingBill") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_Costofsale</summary>
    Private m_Costofsale As Double
    ''' <summary>Provides access to the Costofsale Property</summary>
    Public Property Costofsale() As Double
        Get
            If Not Me.IsAffected Then

                Return m_Costofsale
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Costofsale") Then
                    Throw New ExpressionFoundException("Costofsale")
                Else
                    m_Costofsale = value
                    DirtyFields("Costofsale") = "Costofsale"
                    AssignmentParams("@param_Costofsale") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_TransactionID</summary>
    Private m_TransactionID As Integer
    ''' <summary>Provides access to the TransactionID Property</summary>
    Public Property TransactionID() As Integer
        Get
            If Not Me.IsAffected Then

                Return m_TransactionID
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionID") Then
                    Throw New ExpressionFoundException("TransactionID")
                Else
                    ' TransactionID is queued under "@param_TransactionID" through the same
                    ' dirty-tracking path as the other columns; this class applies no special rule
                    ' to it.
                    m_TransactionID = value
                    DirtyFields("TransactionID") = "TransactionID"
                    AssignmentParams("@param_TransactionID") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_DailySalesValue</summary>
    Private m_DailySalesValue As Double
    ''' <summary>Provides access to the DailySalesValue Property</summary>
    Public Property DailySalesValue() As Double
        Get
            If Not Me.IsAffected Then

                Return m_DailySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesValue") Then
                    Throw New ExpressionFoundException("DailySalesValue")
                Else
                    ' Sales value and its VAT are separate columns, and neither setter adjusts the
                    ' other. The daily, monthly and yearly figures are likewise independent here,
                    ' so this class does not roll daily totals into monthly or yearly ones.
                    m_DailySalesValue = value
                    DirtyFields("DailySalesValue") = "DailySalesValue"
                    AssignmentParams("@param_DailySalesValue") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_DailySalesVAT</summary>
    Private m_DailySalesVAT As Double
    ''' <summary>Provides access to the DailySalesVAT Property</summary>
    Public Property DailySalesVAT() As Double
        Get
            If Not Me.IsAffected Then

                Return m_DailySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesVAT") Then
                    Throw New ExpressionFoundException("DailySalesVAT")
                Else
                    m_DailySalesVAT = value
                    DirtyFields("DailySalesVAT") = "DailySalesVAT"
                    AssignmentParams("@param_DailySalesVAT") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_MonthlySalesValue</summary>
    Private m_MonthlySalesValue As Double
    ''' <summary>Provides access to the MonthlySalesValue Property</summary>
    Public Property MonthlySalesValue() As Double
        Get
            If Not Me.IsAffected Then

                Return m_MonthlySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesValue") Then
                    Throw New ExpressionFoundException("MonthlySalesValue")
                Else
                    m_MonthlySalesValue = value
                    DirtyFields("MonthlySalesValue") = "MonthlySalesValue"
                    AssignmentParams("@param_MonthlySalesValue") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_MonthlySalesVAT</summary>
    Private m_MonthlySalesVAT As Double
    ''' <summary>Provides access to the MonthlySalesVAT Property</summary>
    Public Property MonthlySalesVAT() As Double
        Get
            If Not Me.IsAffected Then

                Return m_MonthlySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesVAT") Then
                    Throw New ExpressionFoundException("MonthlySalesVAT")
                Else
                    m_MonthlySalesVAT = value
                    DirtyFields("MonthlySalesVAT") = "MonthlySalesVAT"
                    AssignmentParams("@param_MonthlySalesVAT") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_YearlySalesValue</summary>
    Private m_YearlySalesValue As Double
    ''' <summary>Provides access to the YearlySalesValue Property</summary>
    Public Property YearlySalesValue() As Double
        Get
            If Not Me.IsAffected Then

                Return m_YearlySalesValue
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesValue") Then
                    Throw New ExpressionFoundException("YearlySalesValue")
                Else
                    m_YearlySalesValue = value
                    DirtyFields("YearlySalesValue") = "YearlySalesValue"
                    AssignmentParams("@param_YearlySalesValue") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_YearlySalesVAT</summary>
    Private m_YearlySalesVAT As Double
    ''' <summary>Provides access to the YearlySalesVAT Property</summary>
    Public Property YearlySalesVAT() As Double
        Get
            If Not Me.IsAffected Then

                Return m_YearlySalesVAT
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesVAT") Then
                    Throw New ExpressionFoundException("YearlySalesVAT")
                Else
                    m_YearlySalesVAT = value
                    DirtyFields("YearlySalesVAT") = "YearlySalesVAT"
                    AssignmentParams("@param_YearlySalesVAT") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_SalesManComm</summary>
    Private m_SalesManComm As Double
    ''' <summary>Provides access to the SalesManComm Property</summary>
    Public Property SalesManComm() As Double
        Get
            If Not Me.IsAffected Then

                ' SalesManComm follows the same IsAffected and ExpressionParams checks; no
                ' commission is computed from the sales figures in this class.
                Return m_SalesManComm
            Else
                Throw New NoCurrentSalesRepTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManComm") Then
                    Throw New ExpressionFoundException("SalesManComm")
                Else
                    m_SalesManComm = value
                    DirtyFields("SalesManComm") = "SalesManComm"
                    AssignmentParams("@param_SalesManComm") = value
                End If
            Else
                Throw New NoCurrentSalesRepTransException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Purpose	:	Constructor of the class. Sets the name of the table.
    ''' </summary>
    ''' <remarks>
    ''' The constructor is invoked from the derived class (concrete wrapper class) constructor. 
    ''' This constructor first calls the GenericWrapper constructor and then sets the table name
    ''' </remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The GenericWrapper constructor runs first with the connection and optional transaction,
        ' and Table is set only after it returns. Any code inside that constructor therefore runs
        ' before this table name is in place.
        MyBase.New(Connection, Transaction)
        MyBase.Table = "SalesRepTrans"
    End Sub

    ''' <summary>
    ''' Purpose	:	Constructor of the class. Sets the name of the table. 
    ''' </summary>
    ''' <remarks>
    ''' The constructor first calls GenericWrapper constructor and then 
    ''' sets the current object's state based on the data retrieved
    ''' </remarks>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are passed straight to GenericWrapper. As with the other
        ' constructor, Table is assigned only after the base constructor returns, so whatever the
        ' base does with Condition happens before Table is set to "SalesRepTrans".
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "SalesRepTrans"
    End Sub

    ''' <summary>
    ''' Purpose	:	Sets the member fields as per the data read back from the database. 
    ''' </summary>
    ''' <remarks>
    ''' This method is called from the derived class (concrete generated wrapper class) to set the values of the fields
    ''' from the data read from the database
    ''' </remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are looked up by name with GetOrdinal, so their order in the result set does not
        ' matter. However, each of the twenty-two names must be present or GetOrdinal fails. In
        ' that case the fields assigned before the missing column keep their new values and the
        ' later ones keep their old ones.
        Try
            ' A NULL column is skipped rather than converted, so the field keeps its previous
            ' value: reloading a row with a NULL Salesmancode over an object that held 12 leaves
            ' 12 in place. Fields are written directly, bypassing the setters, so loading neither
            ' checks IsAffected nor marks columns dirty.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
            ' CType converts the boxed column value to the field's type. A provider Decimal of
            ' 12.50 becomes the Double 12.5, while an incompatible value throws
            ' InvalidCastException partway through the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance")) Then m_ClosingBalance = CType(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthPurchase")) Then m_MonthPurchase = CType(Reader.GetValue(Reader.GetOrdinal("MonthPurchase")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearPurchase")) Then m_YearPurchase = CType(Reader.GetValue(Reader.GetOrdinal("YearPurchase")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DayPurchase")) Then m_DayPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DayPurchase")), Double)
            ' The column is converted to String with CType, so a date-typed column would be turned
            ' into text here rather than kept as a Date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then m_LastBillAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingCheques")) Then m_NoofPendingCheques = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingCheques")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingChequeValues")) Then m_PendingChequeValues = CType(Reader.GetValue(Reader.GetOrdinal("PendingChequeValues")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingBill")) Then m_NoofPendingBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingBill")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
            ' The Int32 conversion throws OverflowException if the column holds a wider numeric
            ' value outside the Integer range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID")) Then m_TransactionID = CType(Reader.GetValue(Reader.GetOrdinal("TransactionID")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesValue")) Then m_DailySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesVAT")) Then m_DailySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesVAT")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesValue")) Then m_MonthlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesVAT")) Then m_MonthlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesVAT")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesValue")) Then m_YearlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesVAT")) Then m_YearlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesVAT")), Double)
            ' The method never calls Read, so the caller must position the Reader on the wanted
            ' row before calling; only that current row is copied.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManComm")) Then m_SalesManComm = CType(Reader.GetValue(Reader.GetOrdinal("SalesManComm")), Double)

        Catch ex As Exception

            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Purpose	:	Sets the value of the fields represented by the properties of the current object. 
    ''' </summary>
    ''' <remarks>
    ''' This method is called from the derived class (concrete generated wrapper class) to set the values of the fields represented
    ''' by the properties of the current object. After setting the respective values, these field names are stored in a collection
    ''' of DirtyFields. It sets the corresponding assigned parameters also in a collection
    ''' </remarks>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try
            Dim Property_Name As String
            ' Each key of PropertyTable is treated as a property name; an empty table changes
            ' nothing.
            For Each Property_Name In PropertyTable.Keys

                ' The column is marked dirty under the name as given, spaces included, while the
                ' parameter key below drops the spaces. "Opening Balance" therefore yields the
                ' DirtyFields entry "Opening Balance" but the parameter "@param_OpeningBalance".
                DirtyFields.Item(Property_Name) = "" & Property_Name & ""
                ' Unlike the property setters, this path does not touch the private fields, check
                ' IsAffected or consult ExpressionParams, and it does not verify that the name is
                ' a real column. After SetProperties with ClosingBalance = 50, the ClosingBalance
                ' getter still returns the old field value while 50 is queued.
                AssignmentParams.Item("@param_" & Replace(Property_Name.ToString, " ", "")) = PropertyTable.Item(Property_Name)

            Next
        Catch ex As Exception

            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Purpose	:	Gets the values of the fields corresponding to the current object. 
    ''' </summary>
    ''' <remarks>
    ''' This method is called from the derived class (concrete generated wrapper class) to set the values of the fields
    ''' A Hashtable is passed containing the fields for which values are to be fetched.
    ''' </remarks>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropName As String
        Dim PropInfo As Reflection.PropertyInfo
        Dim TypeInfo As Type

        ' A separate copy of the keys is needed because the second loop writes into PropertyTable.
        ' Changing a Hashtable while enumerating its own Keys invalidates the enumerator and
        ' throws InvalidOperationException.
        Dim objHashtable As New Hashtable
        Try

            ' Me.GetType returns the runtime type, the concrete subclass, so properties declared
            ' there can be read as well as the ones in this class.
            TypeInfo = Me.GetType

            For Each PropName In PropertyTable.Keys
                objHashtable.Add(PropName, PropertyTable.Item(PropName))
            Next

            For Each PropName In objHashtable.Keys
                ' Spaces are stripped before the lookup, and GetProperty matches public property
                ' names case-sensitively. "Closing Balance" finds ClosingBalance, while
                ' "closingbalance" finds nothing and leads to the exception below.
                PropInfo = TypeInfo.GetProperty(Replace(PropName, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The value is read through the property getter, so an object with IsAffected
                    ' set raises NoCurrentSalesRepTransException here. The result is written back
                    ' under the caller's original key, spaces intact, replacing whatever value the
                    ' caller put there.
                    PropertyTable.Item(PropName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException. Entries
                    ' handled before it have already been overwritten, and because Hashtable order
                    ' is unspecified, which entries of the caller's table were filled cannot be
                    ' predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropName, " ", "") & " in type SalesRepTrans", _
                                                  Replace(PropName, " ", ""), "SalesRepTrans")
                End If
            Next

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

End Class
