<Serializable()> _
Public MustInherit Class GenericSalesOrderHeader
    Inherits GenericWrapper
    ''' <summary>
    ''' Backing field for the OrderNumber column; as a String it stays Nothing until the reader
    ''' supplies a non-NULL value or the setter assigns one.
    ''' </summary>
    Private m_OrderNumber As String
    ''' <exclude/>
    Public Property OrderNumber() As String
        Get
            ' Every getter in this class opens with the same guard, so while IsAffected is True no
            ' column value can be read, not even one loaded earlier.
            If IsAffected = False Then
                ' The getter reads only the field in memory and never queries the database, so it
                ' shows the last loaded or assigned value.
                Return m_OrderNumber
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            ' Every setter in this class runs the same fixed order: the IsAffected guard, then the
            ' expression check, then the field write, the dirty mark and the parameter record.
            If IsAffected = False Then
                ' The ExpressionParams check comes before any write, so a setter that throws
                ' ExpressionFoundException leaves the field, DirtyFields and AssignmentParams
                ' exactly as they were.
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then
                    Throw New ExpressionFoundException("OrderNumber")
                End If
                ' The field is written before the two bookkeeping entries, so the getter returns
                ' the new value at once, before any save.
                m_OrderNumber = Value
                ' DirtyFields uses the column name as both key and value, so each later set of the
                ' same column writes under the same key.
                DirtyFields("OrderNumber") = "OrderNumber"
                ' The parameter key is "@param_" plus the column name, the same string the
                ' ExpressionParams check above looks for. Renaming a column means changing the
                ' property, both keys and the GetOrdinal name in SetFieldValuesToFieldMembers
                ' together.
                AssignmentParams("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer field, so before any load or assignment the getter returns 0 rather than Nothing,
    ''' and a NULL CustomerCode column leaves it at 0 or at its earlier value.
    ''' </summary>
    Private m_CustomerCode As Integer
    ''' <exclude/>
    Public Property CustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                End If
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as CustomerCode: a NULL SalesRepCode in the reader leaves the earlier value in
    ''' place.
    ''' </summary>
    Private m_SalesRepCode As Integer
    ''' <exclude/>
    Public Property SalesRepCode() As Integer
        Get
            If IsAffected = False Then
                Return m_SalesRepCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesRepCode") Then
                    Throw New ExpressionFoundException("SalesRepCode")
                End If
                m_SalesRepCode = Value
                DirtyFields("SalesRepCode") = "SalesRepCode"
                AssignmentParams("@param_SalesRepCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime field; until loaded or set it holds DateTime.MinValue, which the getter returns as
    ''' if it were a real order date.
    ''' </summary>
    Private m_OrderDate As DateTime
    ''' <exclude/>
    Public Property OrderDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_OrderDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                End If
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("@param_OrderDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DeliveryDate follows the same DateTime rules as OrderDate, so a NULL column shows as
    ''' DateTime.MinValue on a fresh object.
    ''' </summary>
    Private m_DeliveryDate As DateTime
    ''' <exclude/>
    Public Property DeliveryDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_DeliveryDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryDate") Then
                    Throw New ExpressionFoundException("DeliveryDate")
                End If
                m_DeliveryDate = Value
                DirtyFields("DeliveryDate") = "DeliveryDate"
                AssignmentParams("@param_DeliveryDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    Private m_UserName As String
    ''' <exclude/>
    Public Property UserName() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Status is loaded with CInt, so a fractional column value is rounded to even: 3.5 becomes 4
    ''' and 2.5 becomes 2.
    ''' </summary>
    Private m_Status As Integer
    ''' <exclude/>
    Public Property Status() As Integer
        Get
            If IsAffected = False Then
                Return m_Status
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                End If
                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams("@param_Status") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double field; a decimal column such as 1250.75 is converted by CDbl on load, and the setter
    ''' passes the Double on to AssignmentParams unchanged.
    ''' </summary>
    Private m_TotalOrderValue As Double
    ''' <exclude/>
    Public Property TotalOrderValue() As Double
        Get
            If IsAffected = False Then
                Return m_TotalOrderValue
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalOrderValue") Then
                    Throw New ExpressionFoundException("TotalOrderValue")
                End If
                m_TotalOrderValue = Value
                DirtyFields("TotalOrderValue") = "TotalOrderValue"
                AssignmentParams("@param_TotalOrderValue") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalItems and TotalQty below are Doubles like TotalOrderValue, so counts with a fractional
    ''' part are kept without rounding.
    ''' </summary>
    Private m_TotalItems As Double
    ''' <exclude/>
    Public Property TotalItems() As Double
        Get
            If IsAffected = False Then
                Return m_TotalItems
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    Private m_TotalQty As Double
    ''' <exclude/>
    Public Property TotalQty() As Double
        Get
            If IsAffected = False Then
                Return m_TotalQty
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                End If
                m_TotalQty = Value
                DirtyFields("TotalQty") = "TotalQty"
                AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrderMode is an Integer read through CInt, with the same round-to-even conversion as Status.
    ''' </summary>
    Private m_OrderMode As Integer
    ''' <exclude/>
    Public Property OrderMode() As Integer
        Get
            If IsAffected = False Then
                Return m_OrderMode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderMode") Then
                    Throw New ExpressionFoundException("OrderMode")
                End If
                m_OrderMode = Value
                DirtyFields("OrderMode") = "OrderMode"
                AssignmentParams("@param_OrderMode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    Private m_ReferenceNo As String
    ''' <exclude/>
    Public Property ReferenceNo() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceNo
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then
                    Throw New ExpressionFoundException("ReferenceNo")
                End If
                m_ReferenceNo = Value
                DirtyFields("ReferenceNo") = "ReferenceNo"
                AssignmentParams("@param_ReferenceNo") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceDate follows the DateTime rules of OrderDate: DateTime.MinValue until a non-NULL
    ''' value is loaded or assigned.
    ''' </summary>
    Private m_ReferenceDate As DateTime
    ''' <exclude/>
    Public Property ReferenceDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean field, False by default; on load CBool turns any nonzero number into True and 0 into
    ''' False.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    ''' <exclude/>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsProcessed uses the same CBool conversion, so a NULL column on a fresh object reads as
    ''' False, just like a stored 0.
    ''' </summary>
    Private m_IsProcessed As Boolean
    ''' <exclude/>
    Public Property IsProcessed() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsProcessed
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsProcessed") Then
                    Throw New ExpressionFoundException("IsProcessed")
                End If
                m_IsProcessed = Value
                DirtyFields("IsProcessed") = "IsProcessed"
                AssignmentParams("@param_IsProcessed") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer counter with no range check in the setter, so any Integer value, including a
    ''' negative one, is stored and recorded.
    ''' </summary>
    Private m_PrintCount As Integer
    ''' <exclude/>
    Public Property PrintCount() As Integer
        Get
            If IsAffected = False Then
                Return m_PrintCount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                End If
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field that, like OrderNumber, stays Nothing when the column is NULL and nothing has
    ''' been assigned.
    ''' </summary>
    Private m_LastBillNumber As String
    ''' <exclude/>
    Public Property LastBillNumber() As String
        Get
            If IsAffected = False Then
                Return m_LastBillNumber
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw New ExpressionFoundException("LastBillNumber")
                End If
                m_LastBillNumber = Value
                DirtyFields("LastBillNumber") = "LastBillNumber"
                AssignmentParams("@param_LastBillNumber") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    Private m_LastBillDate As DateTime
    ''' <exclude/>
    Public Property LastBillDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_LastBillDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw New ExpressionFoundException("LastBillDate")
                End If
                m_LastBillDate = Value
                DirtyFields("LastBillDate") = "LastBillDate"
                AssignmentParams("@param_LastBillDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsDownloaded, DownloadedBy and DownloadedOn each track their own dirty and parameter
    ''' entries, so setting one does not mark the other two.
    ''' </summary>
    Private m_IsDownloaded As Boolean
    ''' <exclude/>
    Public Property IsDownloaded() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsDownloaded
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsDownloaded") Then
                    Throw New ExpressionFoundException("IsDownloaded")
                End If
                m_IsDownloaded = Value
                DirtyFields("IsDownloaded") = "IsDownloaded"
                AssignmentParams("@param_IsDownloaded") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    Private m_DownloadedBy As String
    ''' <exclude/>
    Public Property DownloadedBy() As String
        Get
            If IsAffected = False Then
                Return m_DownloadedBy
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DownloadedBy") Then
                    Throw New ExpressionFoundException("DownloadedBy")
                End If
                m_DownloadedBy = Value
                DirtyFields("DownloadedBy") = "DownloadedBy"
                AssignmentParams("@param_DownloadedBy") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last DateTime field, with the same DateTime.MinValue default as the other dates.
    ''' </summary>
    Private m_DownloadedOn As DateTime
    ''' <exclude/>
    Public Property DownloadedOn() As DateTime
        Get
            If IsAffected = False Then
                Return m_DownloadedOn
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DownloadedOn") Then
                    Throw New ExpressionFoundException("DownloadedOn")
                End If
                m_DownloadedOn = Value
                DirtyFields("DownloadedOn") = "DownloadedOn"
                AssignmentParams("@param_DownloadedOn") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Both constructors are Protected, so only subclasses can build the object. This one passes
    ''' only the connection and the optional transaction to the base class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so the base constructor
        ' itself runs before the table name is set.
        Table = "SalesOrderHeader"
    End Sub
    ''' <summary>
    ''' This constructor also passes Condition and IsLockRequired on to the base constructor, then
    ''' sets the same table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SalesOrderHeader"
    End Sub
    ''' <summary>
    ''' Overridable, so a subclass can load extra columns by overriding this method and calling it
    ''' through MyBase. The reader must already be on a row. Any column named here that is missing
    ''' from the result set makes GetOrdinal throw.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fields are filled one column at a time, so if a conversion fails, the fields before it
        ' already hold the new row and the rest keep their old values.
        Try
            ' A NULL column is skipped rather than cleared, so a reused object keeps the previous
            ' row's value for that column. The loader writes fields directly and never touches
            ' DirtyFields or AssignmentParams, so a loaded row starts with no recorded changes.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then m_OrderNumber = CStr(Reader.GetValue(Reader.GetOrdinal("OrderNumber")))
            ' CInt throws when the stored value cannot be converted to an Integer or is outside
            ' the Integer range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then m_SalesRepCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")))
            ' CDate accepts a date value as is; a string is parsed using the current culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then m_OrderDate = CDate(Reader.GetValue(Reader.GetOrdinal("OrderDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) Then m_DeliveryDate = CDate(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = CInt(Reader.GetValue(Reader.GetOrdinal("Status")))
            ' The three totals use CDbl, so numeric column types such as decimal or integer all
            ' load as Doubles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalOrderValue")) Then m_TotalOrderValue = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalOrderValue")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderMode")) Then m_OrderMode = CInt(Reader.GetValue(Reader.GetOrdinal("OrderMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then m_ReferenceNo = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            ' CBool also accepts the strings "True" and "False"; other text makes it throw.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsProcessed")) Then m_IsProcessed = CBool(Reader.GetValue(Reader.GetOrdinal("IsProcessed")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then m_LastBillNumber = CStr(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then m_LastBillDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastBillDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDownloaded")) Then m_IsDownloaded = CBool(Reader.GetValue(Reader.GetOrdinal("IsDownloaded")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DownloadedBy")) Then m_DownloadedBy = CStr(Reader.GetValue(Reader.GetOrdinal("DownloadedBy")))
            ' DownloadedOn is the last column read; any column added to the class needs its own
            ' line in this list.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DownloadedOn")) Then m_DownloadedOn = CDate(Reader.GetValue(Reader.GetOrdinal("DownloadedOn")))
        Catch ex As Exception
            ' Every exception from the reads and conversions is passed to the caller, so a failed
            ' load raises an exception and cannot go unnoticed.
            Throw ex
        End Try
    End Sub
End Class
