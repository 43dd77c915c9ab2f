' Holds one row of the Processed_CCLimit table as typed fields on top of the GenericWrapper base,
' and records which columns a caller has changed. Every property getter and setter first checks
' the base IsAffected flag and throws NoCurrentProcessed_CCLimitException when it is True. A
' setter also refuses a column already held in ExpressionParams; otherwise it stores the value,
' marks the column in DirtyFields and copies the value into AssignmentParams under an "@param_"
' key. SetFieldValuesToFieldMembers fills the same fields straight from a data reader, so loaded
' values are never recorded as changes. The protected constructors pass the connection and
' transaction to the base class and then set Table, and because the class is MustInherit only a
' derived class can be created.
Imports System.Security.Permissions

#Region " GenericProcessed_CCLimit "
''' <summary>
''' The Serializable attribute opts the eighteen record fields below into runtime serialization
''' along with this type; MustInherit plus protected constructors mean instances exist only through
''' a subclass.
''' </summary>
<Serializable()> Public MustInherit Class GenericProcessed_CCLimit
    Inherits GenericWrapper
#Region " Current record "
    ' Fields
    Private m_Id As Integer
    Private m_CustomerCode As Integer
    Private m_SalesmanCode As Integer
    Private m_TransactionDate As Date
    Private m_CreditDays As Integer
    Private m_NoofBill As Integer
    Private m_Outstanding As Double
    Private m_Extend_Mode As Integer
    Private m_Day_Mode As Integer
    Private m_Extend_Value As Double
    Private m_UserName As String
    Private m_SystemName As String
    ''' <summary>
    ''' Held as Double rather than Integer like NoofBill, so loading converts the column with CType
    ''' to Double and a setter accepts fractional values unchanged.
    ''' </summary>
    Private m_ProcessedBillCnt As Double
    Private m_CreditLimit As Double
    Private m_Extend_Date As Date
    ''' <summary>
    ''' A full Date like TransactionDate; nothing in this class strips the date or time part from
    ''' either one.
    ''' </summary>
    Private m_TransactionTime As Date
    Private m_LastBNumber As String
    Private m_LastBillTime As Date

    ' Properties
    Public Property [Id]() As Integer
        Get
            ' The guard applies to reads as well, so a caller must check IsAffected (or catch the
            ' exception) before reading even a field that was loaded earlier.
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key format "@param_" plus the property name must match the one used in
                ' AssignmentParams below, or a column could end up in both collections.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    ' DirtyFields is keyed by name, so setting Id twice leaves one entry, not two;
                    ' assigning the same value it already holds still marks it dirty, because no
                    ' comparison is made.
                    DirtyFields("Id") = "Id"
                    ' Worked example: Id = 5 stores 5 in m_Id, records "Id" in DirtyFields and
                    ' sets AssignmentParams("@param_Id") to 5; a later Id = 9 overwrites both so
                    ' only 9 remains.
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [CustomerCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [SalesmanCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesmanCode
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw New ExpressionFoundException("SalesmanCode")
                Else
                    m_SalesmanCode = Value
                    DirtyFields("SalesmanCode") = "SalesmanCode"
                    AssignmentParams("@param_SalesmanCode") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Date is stored and passed on as given, time part included; the setter does no truncation
    ''' or range check.
    ''' </summary>
    Public Property [TransactionDate]() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check on the value, so a negative or zero day count is stored and marked dirty like
    ''' any other.
    ''' </summary>
    Public Property [CreditDays]() As Integer
        Get
            If Not IsAffected Then
                Return m_CreditDays
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditDays") Then
                    Throw New ExpressionFoundException("CreditDays")
                Else
                    m_CreditDays = Value
                    DirtyFields("CreditDays") = "CreditDays"
                    AssignmentParams("@param_CreditDays") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [NoofBill]() As Integer
        Get
            If Not IsAffected Then
                Return m_NoofBill
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofBill") Then
                    Throw New ExpressionFoundException("NoofBill")
                Else
                    m_NoofBill = Value
                    DirtyFields("NoofBill") = "NoofBill"
                    AssignmentParams("@param_NoofBill") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as Double; the setter passes the exact Double it receives into AssignmentParams with
    ''' no rounding.
    ''' </summary>
    Public Property [Outstanding]() As Double
        Get
            If Not IsAffected Then
                Return m_Outstanding
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Outstanding") Then
                    Throw New ExpressionFoundException("Outstanding")
                Else
                    m_Outstanding = Value
                    DirtyFields("Outstanding") = "Outstanding"
                    AssignmentParams("@param_Outstanding") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern; the setter accepts any Integer, since no set of allowed modes is
    ''' checked here.
    ''' </summary>
    Public Property [Extend_Mode]() As Integer
        Get
            If Not IsAffected Then
                Return m_Extend_Mode
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Extend_Mode") Then
                    Throw New ExpressionFoundException("Extend_Mode")
                Else
                    m_Extend_Mode = Value
                    DirtyFields("Extend_Mode") = "Extend_Mode"
                    AssignmentParams("@param_Extend_Mode") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [Day_Mode]() As Integer
        Get
            If Not IsAffected Then
                Return m_Day_Mode
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Day_Mode") Then
                    Throw New ExpressionFoundException("Day_Mode")
                Else
                    m_Day_Mode = Value
                    DirtyFields("Day_Mode") = "Day_Mode"
                    AssignmentParams("@param_Day_Mode") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [Extend_Value]() As Double
        Get
            If Not IsAffected Then
                Return m_Extend_Value
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Extend_Value") Then
                    Throw New ExpressionFoundException("Extend_Value")
                Else
                    m_Extend_Value = Value
                    DirtyFields("Extend_Value") = "Extend_Value"
                    AssignmentParams("@param_Extend_Value") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Nothing or empty string is accepted, stored and marked dirty like any other value, because
    ''' the setter does not validate text.
    ''' </summary>
    Public Property [UserName]() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [SystemName]() As String
        Get
            If Not IsAffected Then
                Return m_SystemName
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    m_SystemName = Value
                    DirtyFields("SystemName") = "SystemName"
                    AssignmentParams("@param_SystemName") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts a Double with no conversion, unlike the load path, which converts the column value
    ''' with CType.
    ''' </summary>
    Public Property [ProcessedBillCnt]() As Double
        Get
            If Not IsAffected Then
                Return m_ProcessedBillCnt
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProcessedBillCnt") Then
                    Throw New ExpressionFoundException("ProcessedBillCnt")
                Else
                    m_ProcessedBillCnt = Value
                    DirtyFields("ProcessedBillCnt") = "ProcessedBillCnt"
                    AssignmentParams("@param_ProcessedBillCnt") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [CreditLimit]() As Double
        Get
            If Not IsAffected Then
                Return m_CreditLimit
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditLimit") Then
                    Throw New ExpressionFoundException("CreditLimit")
                Else
                    m_CreditLimit = Value
                    DirtyFields("CreditLimit") = "CreditLimit"
                    AssignmentParams("@param_CreditLimit") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern; the value is not compared with TransactionDate or any other date
    ''' field.
    ''' </summary>
    Public Property [Extend_Date]() As Date
        Get
            If Not IsAffected Then
                Return m_Extend_Date
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Extend_Date") Then
                    Throw New ExpressionFoundException("Extend_Date")
                Else
                    m_Extend_Date = Value
                    DirtyFields("Extend_Date") = "Extend_Date"
                    AssignmentParams("@param_Extend_Date") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    Public Property [TransactionTime]() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                Else
                    m_TransactionTime = Value
                    DirtyFields("TransactionTime") = "TransactionTime"
                    AssignmentParams("@param_TransactionTime") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Strings are stored as given, with no trimming or length check, and pass into
    ''' AssignmentParams the same way.
    ''' </summary>
    Public Property [LastBNumber]() As String
        Get
            If Not IsAffected Then
                Return m_LastBNumber
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBNumber") Then
                    Throw New ExpressionFoundException("LastBNumber")
                Else
                    m_LastBNumber = Value
                    DirtyFields("LastBNumber") = "LastBNumber"
                    AssignmentParams("@param_LastBNumber") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last property in the record; it follows the same IsAffected and ExpressionParams checks as
    ''' the others.
    ''' </summary>
    Public Property [LastBillTime]() As Date
        Get
            If Not IsAffected Then
                Return m_LastBillTime
            Else
                Throw New NoCurrentProcessed_CCLimitException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillTime") Then
                    Throw New ExpressionFoundException("LastBillTime")
                Else
                    m_LastBillTime = Value
                    DirtyFields("LastBillTime") = "LastBillTime"
                    AssignmentParams("@param_LastBillTime") = Value
                End If
            Else
                Throw New NoCurrentProcessed_CCLimitException
            End If
        End Set
    End Property
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Passes Connection and the optional Transaction (Nothing by default) to the base constructor
    ''' first; Table is assigned only after that call returns, so anything the base constructor runs
    ''' sees Table before it is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        ' Execute the base class constructor
        MyBase.New(Connection, Transaction)

        ' Initialise table
        Me.Table = "Processed_CCLimit"

    End Sub

    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired go to the base constructor unchanged;
    ''' as in the other constructor, Table is set only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Execute the base class constructor
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Initialise table
        Me.Table = "Processed_CCLimit"
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, so column order in the query
    ''' does not matter, but each of the eighteen columns must be present or GetOrdinal fails. It
    ''' writes the fields directly and bypasses the setters, so IsAffected is not checked and
    ''' DirtyFields and AssignmentParams stay untouched. Overridable, so a subclass can change how a
    ''' row is mapped.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped instead of converted, which leaves the field at its
            ' earlier value; loading a row with a null Id after another row keeps the old Id.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' CType converts the boxed column value at run time, so a numeric column of
                ' another integer type is widened or narrowed to Integer.
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' Narrowing can fail: a stored value above Integer.MaxValue, such as 3000000000,
                ' raises an overflow exception, which is passed on to the caller.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then
                m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDays")) Then
                m_CreditDays = CType(Reader.GetValue(Reader.GetOrdinal("CreditDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofBill")) Then
                m_NoofBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofBill")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Outstanding")) Then
                ' A Decimal column is converted to Double here, so a value like 12.5 arrives as
                ' 12.5; decimal values that have no exact binary form are rounded to the nearest
                ' Double.
                m_Outstanding = CType(Reader.GetValue(Reader.GetOrdinal("Outstanding")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Extend_Mode")) Then
                m_Extend_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Mode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Day_Mode")) Then
                m_Day_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Day_Mode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Extend_Value")) Then
                m_Extend_Value = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Value")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                ' A non-null value goes through CType to String, so a non-text column would be
                ' turned into its string form instead of failing.
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProcessedBillCnt")) Then
                m_ProcessedBillCnt = CType(Reader.GetValue(Reader.GetOrdinal("ProcessedBillCnt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditLimit")) Then
                m_CreditLimit = CType(Reader.GetValue(Reader.GetOrdinal("CreditLimit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Extend_Date")) Then
                m_Extend_Date = CType(Reader.GetValue(Reader.GetOrdinal("Extend_Date")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                ' Read into a full Date; a time-only database type may not convert through CType
                ' to Date, which would throw from this line.
                m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBNumber")) Then
                m_LastBNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillTime")) Then
                ' Last column read; any failure in the calls above stops the copy partway, leaving
                ' earlier fields updated and later ones unchanged.
                m_LastBillTime = CType(Reader.GetValue(Reader.GetOrdinal("LastBillTime")), Date)
            End If
        Catch ex As Exception
            ' Any exception from GetOrdinal, IsDBNull, GetValue or CType is thrown again to the
            ' caller, so a failed load is never silently ignored.
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region
