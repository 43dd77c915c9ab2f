Option Explicit On 

''' <summary>
''' Holds one Extend_CCLimit row as seventeen typed members behind properties, for subclasses to
''' extend. Each property checks the inherited IsAffected flag before reading or writing. Each
''' setter refuses a column that already has an ExpressionParams entry; otherwise it stores the
''' value and records it in the inherited DirtyFields and AssignmentParams.
''' SetFieldValuesToFieldMembers loads the members from an IDataReader without touching those
''' collections, and the constructors set Table after the base constructor has run.
''' </summary>
<Serializable()> Public MustInherit Class GenericExtend_CCLimit
    Inherits Fennoren.GenericWrapper

    Private m_CustomerCode As Integer
    ''' <summary>
    ''' Here CustomerCode is an Integer, while the ExpiryReplacementItem wrapper holds a String
    ''' CustomerCode, so values moved between the two need a type conversion.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            ' Any get or set while IsAffected is True throws NoCurrentExtend_CCLimitException, so
            ' check IsAffected before reading a loaded record.
            If Me.IsAffected = False Then
                Return m_CustomerCode
            Else
                ' The exception is built with no arguments, so it does not name the property that
                ' was accessed.
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so while IsAffected is True the setter
            ' throws NoCurrentExtend_CCLimitException even for a column that has an expression.
            If Me.IsAffected = False Then
                ' Once ExpressionParams holds this column's key, the setter throws
                ' ExpressionFoundException before touching the member. No plain value is then
                ' queued for a column that already has an expression.
                If ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
                    ' The exception names the column without its "@param_" prefix, while the
                    ' dictionary key tested above has it.
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    Me.m_CustomerCode = Value
                    ' DirtyFields and AssignmentParams are keyed by column name. Assigning twice
                    ' keeps one entry each, and the last value wins. Assigning the value already
                    ' held still marks the column dirty.
                    DirtyFields("CustomerCode") = "CustomerCode"
                    ' The key has the same form as the ExpressionParams check,
                    ' "@param_CustomerCode", so the refusal above and this entry use one parameter
                    ' name.
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_SalesmanCode As Integer
    ''' <summary>
    ''' SalesmanCode, like CustomerCode, takes any Integer, and no check here links it to another
    ''' record.
    ''' </summary>
    Public Property SalesmanCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_SalesmanCode
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesmanCode") = True Then
                    Throw New ExpressionFoundException("SalesmanCode")
                Else
                    Me.m_SalesmanCode = Value
                    DirtyFields("SalesmanCode") = "SalesmanCode"
                    AssignmentParams("@param_SalesmanCode") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Until it is set, or loaded from a non-NULL column, this holds Date.MinValue, the Date
    ''' default.
    ''' </summary>
    Private m_TransactionDate As Date
    ''' <summary>
    ''' TransactionDate, Extend_Date, TransactionTime and LastBillTime are all Date, so each can
    ''' carry both a date and a time of day; nothing here strips either part.
    ''' </summary>
    Public Property TransactionDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") = True Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    Me.m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreditDays and Day_Mode take any Integer. Zero or negative values are stored and queued like
    ''' any other.
    ''' </summary>
    Private m_CreditDays As Integer
    Public Property CreditDays() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_CreditDays
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditDays") = True Then
                    Throw New ExpressionFoundException("CreditDays")
                Else
                    Me.m_CreditDays = Value
                    DirtyFields("CreditDays") = "CreditDays"
                    AssignmentParams("@param_CreditDays") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_NoofBill As Integer
    ''' <summary>
    ''' NoofBill is an Integer while ProcessedBillCnt is a Double, so the setters accept a
    ''' fractional processed count but only whole bill counts.
    ''' </summary>
    Public Property NoofBill() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_NoofBill
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_NoofBill") = True Then
                    Throw New ExpressionFoundException("NoofBill")
                Else
                    Me.m_NoofBill = Value
                    DirtyFields("NoofBill") = "NoofBill"
                    AssignmentParams("@param_NoofBill") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Outstanding, Extend_Value and CreditLimit are Double, so amounts are binary floating point.
    ''' For example, 0.1 + 0.2 gives 0.30000000000000004, which matters when totals are compared for
    ''' equality.
    ''' </summary>
    Private m_Outstanding As Double
    Public Property Outstanding() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Outstanding
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Outstanding") = True Then
                    Throw New ExpressionFoundException("Outstanding")
                Else
                    Me.m_Outstanding = Value
                    DirtyFields("Outstanding") = "Outstanding"
                    AssignmentParams("@param_Outstanding") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_Extend_Mode As Integer
    ''' <summary>
    ''' Extend_Mode accepts any Integer; the setter does not restrict it to particular codes.
    ''' </summary>
    Public Property Extend_Mode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Extend_Mode
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Extend_Mode") = True Then
                    Throw New ExpressionFoundException("Extend_Mode")
                Else
                    Me.m_Extend_Mode = Value
                    DirtyFields("Extend_Mode") = "Extend_Mode"
                    AssignmentParams("@param_Extend_Mode") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_Day_Mode As Integer
    Public Property Day_Mode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Day_Mode
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Day_Mode sits beside CreditDays, but nothing here ties the two; each is set, marked
            ' dirty and queued on its own.
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Day_Mode") = True Then
                    Throw New ExpressionFoundException("Day_Mode")
                Else
                    Me.m_Day_Mode = Value
                    DirtyFields("Day_Mode") = "Day_Mode"
                    AssignmentParams("@param_Day_Mode") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Extend_Value takes any Double, including negative values, NaN or infinity. The setter checks
    ''' only IsAffected and ExpressionParams.
    ''' </summary>
    Private m_Extend_Value As Double
    Public Property Extend_Value() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Extend_Value
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Extend_Value") = True Then
                    Throw New ExpressionFoundException("Extend_Value")
                Else
                    Me.m_Extend_Value = Value
                    DirtyFields("Extend_Value") = "Extend_Value"
                    AssignmentParams("@param_Extend_Value") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_UserName As String
    ''' <summary>
    ''' UserName and SystemName are Strings with no length or null check, so Nothing is stored and
    ''' queued as given.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") = True Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_SystemName As String
    Public Property SystemName() As String
        Get
            If Me.IsAffected = False Then
                Return m_SystemName
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SystemName") = True Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    Me.m_SystemName = Value
                    DirtyFields("SystemName") = "SystemName"
                    AssignmentParams("@param_SystemName") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_ProcessedBillCnt As Double
    ''' <summary>
    ''' ProcessedBillCnt is a Double, so a count such as 2.5 is accepted and queued unchanged.
    ''' </summary>
    Public Property ProcessedBillCnt() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ProcessedBillCnt
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProcessedBillCnt") = True Then
                    Throw New ExpressionFoundException("ProcessedBillCnt")
                Else
                    Me.m_ProcessedBillCnt = Value
                    DirtyFields("ProcessedBillCnt") = "ProcessedBillCnt"
                    AssignmentParams("@param_ProcessedBillCnt") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_CreditLimit As Double
    ''' <summary>
    ''' CreditLimit follows the Double rules noted for Outstanding; the setter does not compare it
    ''' with Outstanding or any other amount.
    ''' </summary>
    Public Property CreditLimit() As Double
        Get
            If Me.IsAffected = False Then
                Return m_CreditLimit
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditLimit") = True Then
                    Throw New ExpressionFoundException("CreditLimit")
                Else
                    Me.m_CreditLimit = Value
                    DirtyFields("CreditLimit") = "CreditLimit"
                    AssignmentParams("@param_CreditLimit") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_Extend_Date As Date
    Public Property Extend_Date() As Date
        Get
            If Me.IsAffected = False Then
                Return m_Extend_Date
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Extend_Date") = True Then
                    Throw New ExpressionFoundException("Extend_Date")
                Else
                    ' Extend_Date and TransactionDate are independent: setting one leaves the
                    ' other and its DirtyFields entry untouched.
                    Me.m_Extend_Date = Value
                    DirtyFields("Extend_Date") = "Extend_Date"
                    AssignmentParams("@param_Extend_Date") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_TransactionTime As Date
    ''' <summary>
    ''' TransactionTime is a full Date value, so its date part is kept along with the time; before
    ''' any load or set it holds Date.MinValue.
    ''' </summary>
    Public Property TransactionTime() As Date
        Get
            If Me.IsAffected = False Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionTime") = True Then
                    Throw New ExpressionFoundException("TransactionTime")
                Else
                    Me.m_TransactionTime = Value
                    DirtyFields("TransactionTime") = "TransactionTime"
                    AssignmentParams("@param_TransactionTime") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_LastBNumber As String
    ''' <summary>
    ''' LastBNumber is a String, so a bill number with letters or leading zeros keeps them.
    ''' </summary>
    Public Property LastBNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_LastBNumber
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBNumber") = True Then
                    Throw New ExpressionFoundException("LastBNumber")
                Else
                    Me.m_LastBNumber = Value
                    DirtyFields("LastBNumber") = "LastBNumber"
                    AssignmentParams("@param_LastBNumber") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    Private m_LastBillTime As Date
    ''' <summary>
    ''' LastBillTime follows the same Date rules as TransactionTime.
    ''' </summary>
    Public Property LastBillTime() As Date
        Get
            If Me.IsAffected = False Then
                Return m_LastBillTime
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBillTime") = True Then
                    Throw New ExpressionFoundException("LastBillTime")
                Else
                    Me.m_LastBillTime = Value
                    DirtyFields("LastBillTime") = "LastBillTime"
                    AssignmentParams("@param_LastBillTime") = Value
                End If
            Else
                Throw New NoCurrentExtend_CCLimitException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected constructors on a MustInherit class leave construction to subclasses. Transaction
    ''' is Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor finishes and names the table for this
        ' record.
        Table = "Extend_CCLimit"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired go to the base constructor untouched and are not read here.
        ' Any use of Table inside the base constructor happens before the assignment below.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Extend_CCLimit"
    End Sub

    ''' <summary>
    ''' Copies every column straight into the m_ members and skips the setters, so a loaded row has
    ''' nothing in DirtyFields or AssignmentParams. An override must call MyBase, or all seventeen
    ''' members stay unfilled.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' One Try covers every column, unlike the other wrappers. The first failure stops the
        ' rest, members read before it keep their new values, and the reader is left open for the
        ' caller to close.
        Try
            ' A NULL column is skipped, so the member keeps its earlier value. On a first load
            ' that is 0, Nothing or Date.MinValue; on a reused object it is the previous row's
            ' value.
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
                ' GetOrdinal on a missing column raises IndexOutOfRangeException. It reaches the
                ' caller unwrapped, not as the ApplicationException with the table name that the
                ' other wrappers build.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            ' Each column's ordinal is looked up twice, once for the NULL test and once for the
            ' read, so a missing column fails at the NULL test before any value is read.
            If Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) = False Then
                m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) = False Then
                ' CType takes a DateTime column directly. A value it cannot convert raises
                ' InvalidCastException, which the single Catch rethrows.
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreditDays")) = False Then
                ' CreditDays uses the same Integer conversion as NoofBill, so a stored 30.5 loads
                ' as 30 and 31.5 as 32.
                m_CreditDays = CType(Reader.GetValue(Reader.GetOrdinal("CreditDays")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("NoofBill")) = False Then
                ' CType to Integer rounds half to even, so a stored 2.5 becomes 2 and 3.5 becomes
                ' 4. Anything beyond the Integer range throws OverflowException.
                m_NoofBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofBill")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Outstanding")) = False Then
                ' A Decimal column is converted to Double here, so amounts with more significant
                ' digits than a Double holds are rounded on load.
                m_Outstanding = CType(Reader.GetValue(Reader.GetOrdinal("Outstanding")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Extend_Mode")) = False Then
                m_Extend_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Mode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Day_Mode")) = False Then
                ' Day_Mode and Extend_Mode use the same Integer conversion as NoofBill, so the
                ' rounding and overflow rules noted there apply to them too.
                m_Day_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Day_Mode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Extend_Value")) = False Then
                m_Extend_Value = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Value")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
                ' CType turns a non-string column into its text form, so a numeric UserName or
                ' SystemName column still loads instead of failing the cast.
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SystemName")) = False Then
                m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ProcessedBillCnt")) = False Then
                ' ProcessedBillCnt is read as a Double, so a fractional stored value is kept as it
                ' is. NoofBill, read as an Integer, would round it.
                m_ProcessedBillCnt = CType(Reader.GetValue(Reader.GetOrdinal("ProcessedBillCnt")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreditLimit")) = False Then
                ' Because a NULL column is skipped, a NULL CreditLimit leaves 0 on a new object,
                ' so a missing limit and a zero limit read back the same.
                m_CreditLimit = CType(Reader.GetValue(Reader.GetOrdinal("CreditLimit")), Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Extend_Date")) = False Then
                ' Extend_Date is read after CreditLimit, so if a cast fails at an earlier column,
                ' this one and every later column keep their previous values.
                m_Extend_Date = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Date")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) = False Then
                m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastBNumber")) = False Then
                ' A NULL LastBNumber leaves Nothing on a new object, which is not the same as the
                ' empty string loaded from a non-NULL empty column.
                m_LastBNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBNumber")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastBillTime")) = False Then
                m_LastBillTime = CType(Reader.GetValue(Reader.GetOrdinal("LastBillTime")), Date)
            End If
        Catch ex As Exception
            ' Every exception is rethrown. A cast failure surfaces as InvalidCastException, which
            ' names neither the column nor the table.
            Throw ex
        End Try
    End Sub

End Class
