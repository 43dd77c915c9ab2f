''' <summary>The Generic-Base Class for ProformaBillPayments. This is an abstract implementation.</summary>
<Serializable()> Public MustInherit Class GenericProformaBillPayments
    Inherits GenericWrapper

    ''' <summary>
    ''' The field member for value of SeriesTransID where SeriesTransID field is
    ''' a FK to SeriesMaster(SeriesTransID)
    ''' </summary>
    ''' <value>The new value for SeriesTransID</value>
    ''' <returns type="System.Integer">Returns the value of m_SeriesTransID for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' The field member for value of SeriesName where SeriesName field is
    ''' a keymember indexed by ProformaBillPayments(SeriesName)
    ''' </summary>
    ''' <value>The new value for SeriesName</value>
    ''' <returns type="System.String">Returns the value of m_SeriesName for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Private m_SeriesName As String
    ''' <summary>
    ''' The field member for value of TerminalNumber where TerminalNumber field is
    ''' a keymember indexed by ProformaBillPayments(TerminalNumber)
    ''' </summary>
    ''' <value>The new value for TerminalNumber</value>
    ''' <returns type="System.Integer">Returns the value of m_TerminalNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' The field member for value of BillNumber where BillNumber field is
    ''' a keymember indexed by ProformaBillPayments(BillNumber)
    ''' </summary>
    ''' <value>The new value for BillNumber</value>
    ''' <returns type="System.Integer">Returns the value of m_BillNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Private m_BillNumber As Integer
    ''' <summary>
    ''' The field member for value of BillDate where BillDate field is
    ''' a keymember indexed by ProformaBillPayments(BillDate)
    ''' </summary>
    ''' <value>The new value for BillDate</value>
    ''' <returns type="System.DateTime">Returns the value of m_BillDate for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Private m_BillDate As System.DateTime
    ''' <summary>
    ''' The field member for value of BNumber where BNumber field is
    ''' a normal field in ProformaBillPayments(BNumber)
    ''' </summary>
    ''' <value>The new value for BNumber</value>
    ''' <returns type="System.String">Returns the value of m_BNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_BNumber As String
    ''' <summary>
    ''' The field member for value of PaymentMode where PaymentMode field is
    ''' a normal field in ProformaBillPayments(PaymentMode)
    ''' </summary>
    ''' <value>The new value for PaymentMode</value>
    ''' <returns type="System.String">Returns the value of m_PaymentMode for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_PaymentMode As String
    ''' <summary>
    ''' The field member for value of ModeType where ModeType field is
    ''' a normal field in ProformaBillPayments(ModeType)
    ''' </summary>
    ''' <value>The new value for ModeType</value>
    ''' <returns type="System.String">Returns the value of m_ModeType for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_ModeType As String
    ''' <summary>
    ''' The field member for value of ModeValue where ModeValue field is
    ''' a normal field in ProformaBillPayments(ModeValue)
    ''' </summary>
    ''' <value>The new value for ModeValue</value>
    ''' <returns type="System.String">Returns the value of m_ModeValue for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_ModeValue As String
    ''' <summary>
    ''' The field member for value of Amount where Amount field is
    ''' a normal field in ProformaBillPayments(Amount)
    ''' </summary>
    ''' <value>The new value for Amount</value>
    ''' <returns type="System.Double">Returns the value of m_Amount for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_Amount As Double
    ''' <summary>
    ''' The field member for value of TransactionValidity where TransactionValidity field is
    ''' a normal field in ProformaBillPayments(TransactionValidity)
    ''' </summary>
    ''' <value>The new value for TransactionValidity</value>
    ''' <returns type="System.Integer">Returns the value of m_TransactionValidity for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_TransactionValidity As Integer
    ''' <summary>
    ''' The field member for value of ReturnAdjusted where ReturnAdjusted field is
    ''' a normal field in ProformaBillPayments(ReturnAdjusted)
    ''' </summary>
    ''' <value>The new value for ReturnAdjusted</value>
    ''' <returns type="System.Boolean">Returns the value of m_ReturnAdjusted for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Private m_ReturnAdjusted As Boolean

    ''' <summary>
    ''' The member property for value of SeriesTransID where SeriesTransID field is
    ''' a normal field in ProformaBillPayments(SeriesTransID)
    ''' </summary>
    ''' <value>The new value for SeriesTransID</value>
    ''' <returns type="System.Integer">Returns the value of m_SeriesTransID for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Public Property SeriesTransID() As Integer
        Get
            ' Reads are refused once IsAffected is true, so the getter throws
            ' NoCurrentProformaBillPaymentsException rather than returning whatever the member
            ' last held. An integer member never set, or only loaded from a NULL column, reads
            ' as 0.
            If Not Me.IsAffected Then Return Me.m_SeriesTransID Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Integer)
            ' Every setter follows the same order: refuse when IsAffected, refuse when an
            ' expression already targets the column, then store the value, mark the field
            ' dirty and record its parameter. A throw at either check leaves the member,
            ' DirtyFields and AssignmentParams unchanged.
            If Not Me.IsAffected Then
                ' A column cannot take both a plain assignment and an expression under the
                ' same "@param_SeriesTransID" key. Once ExpressionParams holds that key, every
                ' later assignment to this property throws.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                Me.m_SeriesTransID = Value
                ' DirtyFields is keyed by column name, so assigning twice leaves one entry.
                ' Assigning the value already held still marks the field dirty.
                Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                ' AssignmentParams keeps only the last value given, e.g. setting 5 then 7
                ' leaves 7 under "@param_SeriesTransID". This key must match the one checked
                ' in ExpressionParams above, or the guard no longer applies to this column.
                Me.AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of SeriesName where SeriesName field is
    ''' a keymember indexed by ProformaBillPayments(SeriesName)
    ''' </summary>
    ''' <value>The new value for SeriesName</value>
    ''' <returns type="System.String">Returns the value of m_SeriesName for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then Return Me.m_SeriesName Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                Me.m_SeriesName = Value
                Me.DirtyFields("SeriesName") = "SeriesName"
                ' A Nothing value is stored and recorded as given; no conversion to DBNull
                ' happens here.
                Me.AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of TerminalNumber where TerminalNumber field is
    ''' a keymember indexed by ProformaBillPayments(TerminalNumber)
    ''' </summary>
    ''' <value>The new value for TerminalNumber</value>
    ''' <returns type="System.Integer">Returns the value of m_TerminalNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_TerminalNumber Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                Me.m_TerminalNumber = Value
                Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                Me.AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of BillNumber where BillNumber field is
    ''' a keymember indexed by ProformaBillPayments(BillNumber)
    ''' </summary>
    ''' <value>The new value for BillNumber</value>
    ''' <returns type="System.Integer">Returns the value of m_BillNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Public Property BillNumber() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_BillNumber Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                Me.m_BillNumber = Value
                Me.DirtyFields("BillNumber") = "BillNumber"
                Me.AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of BillDate where BillDate field is
    ''' a keymember indexed by ProformaBillPayments(BillDate)
    ''' </summary>
    ''' <value>The new value for BillDate</value>
    ''' <returns type="System.DateTime">Returns the value of m_BillDate for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.Key in nature</remarks>
    Public Property BillDate() As System.DateTime
        Get
            ' A BillDate neither set nor loaded from a non-null column returns
            ' DateTime.MinValue.
            If Not Me.IsAffected Then Return Me.m_BillDate Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                Me.m_BillDate = Value
                Me.DirtyFields("BillDate") = "BillDate"
                Me.AssignmentParams("@param_BillDate") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of BNumber where BNumber field is
    ''' a normal field in ProformaBillPayments(BNumber)
    ''' </summary>
    ''' <value>The new value for BNumber</value>
    ''' <returns type="System.String">Returns the value of m_BNumber for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then Return Me.m_BNumber Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                Me.m_BNumber = Value
                Me.DirtyFields("BNumber") = "BNumber"
                Me.AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of PaymentMode where PaymentMode field is
    ''' a normal field in ProformaBillPayments(PaymentMode)
    ''' </summary>
    ''' <value>The new value for PaymentMode</value>
    ''' <returns type="System.String">Returns the value of m_PaymentMode for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property PaymentMode() As String
        Get
            If Not Me.IsAffected Then Return Me.m_PaymentMode Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New ExpressionFoundException("PaymentMode")
                Me.m_PaymentMode = Value
                Me.DirtyFields("PaymentMode") = "PaymentMode"
                Me.AssignmentParams("@param_PaymentMode") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of ModeType where ModeType field is
    ''' a normal field in ProformaBillPayments(ModeType)
    ''' </summary>
    ''' <value>The new value for ModeType</value>
    ''' <returns type="System.String">Returns the value of m_ModeType for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property ModeType() As String
        Get
            If Not Me.IsAffected Then Return Me.m_ModeType Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModeType") Then Throw New ExpressionFoundException("ModeType")
                Me.m_ModeType = Value
                Me.DirtyFields("ModeType") = "ModeType"
                Me.AssignmentParams("@param_ModeType") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of ModeValue where ModeValue field is
    ''' a normal field in ProformaBillPayments(ModeValue)
    ''' </summary>
    ''' <value>The new value for ModeValue</value>
    ''' <returns type="System.String">Returns the value of m_ModeValue for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property ModeValue() As String
        Get
            If Not Me.IsAffected Then Return Me.m_ModeValue Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModeValue") Then Throw New ExpressionFoundException("ModeValue")
                Me.m_ModeValue = Value
                Me.DirtyFields("ModeValue") = "ModeValue"
                Me.AssignmentParams("@param_ModeValue") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of Amount where Amount field is
    ''' a normal field in ProformaBillPayments(Amount)
    ''' </summary>
    ''' <value>The new value for Amount</value>
    ''' <returns type="System.Double">Returns the value of m_Amount for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property Amount() As Double
        Get
            If Not Me.IsAffected Then Return Me.m_Amount Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                Me.m_Amount = Value
                Me.DirtyFields("Amount") = "Amount"
                Me.AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of TransactionValidity where TransactionValidity field is
    ''' a normal field in ProformaBillPayments(TransactionValidity)
    ''' </summary>
    ''' <value>The new value for TransactionValidity</value>
    ''' <returns type="System.Integer">Returns the value of m_TransactionValidity for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property TransactionValidity() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_TransactionValidity Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                Me.m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member property for value of ReturnAdjusted where ReturnAdjusted field is
    ''' a normal field in ProformaBillPayments(ReturnAdjusted)
    ''' </summary>
    ''' <value>The new value for ReturnAdjusted</value>
    ''' <returns type="System.Boolean">Returns the value of m_ReturnAdjusted for the current record</returns>
    ''' <remarks>This property is TL.Data.Fields.KeyTypeConstants.None in nature</remarks>
    Public Property ReturnAdjusted() As Boolean
        Get
            ' A never-set ReturnAdjusted, or one loaded from a NULL column, reads as False,
            ' the same as a stored False.
            If Not Me.IsAffected Then Return Me.m_ReturnAdjusted Else Throw New NoCurrentProformaBillPaymentsException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then Throw New ExpressionFoundException("ReturnAdjusted")
                Me.m_ReturnAdjusted = Value
                Me.DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                Me.AssignmentParams("@param_ReturnAdjusted") = Value
            Else
                Throw New NoCurrentProformaBillPaymentsException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The constructor for GenericProformaBillPayments taking a Connection
    ''' and optional Transaction.
    ''' Use this constructor to create a new table reference.
    ''' </summary>
    ''' <param name="Connection">The IDbConnection for connecting to the
    ''' database</param>
    ''' <param name="Transaction">The optional IDbTransaction to be set in the
    ''' current instance</param>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor returns. DeleteAll does not read
        ' it and names the table in its own SQL.
        MyBase.New(Connection, Transaction)
        Me.Table = "ProformaBillPayments"
    End Sub
    ''' <summary>
    ''' The constructor for GenericProformaBillPayments taking a Condition, 
    ''' a Connection and optional Transaction and lock flag.
    ''' Use this constructor to create an instance of the specific ProformaBillPayments record represented in the database
    ''' against the table.
    ''' </summary>
    ''' <param name="Connection">The IDbConnection for connecting to the
    ''' database</param>
    ''' <param name="Transaction">The optional IDbTransaction to be set in the
    ''' current instance</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and the lock flag go to the base constructor unchanged; Table
        ' is set only after that call returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProformaBillPayments"
    End Sub


    ''' <summary>
    ''' The private routine that sets the values read in the DataReader
    ''' to the member fields
    ''' </summary>
    ''' <param name="Reader">The IDataReader containing a single record</param>
    ''' <remarks>
    ''' The routine is used by FirstMatch, FindAll, Fetch, etc on a single
    ''' record with non-zero records returned by the SELECT operation using
    ''' the WHERE clause
    ''' </remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Values go straight to the member fields, bypassing the setters. Loading therefore
        ' neither marks fields dirty nor adds AssignmentParams entries, and the IsAffected and
        ' ExpressionParams checks do not run.
        Try
            ' A DBNull column is skipped, leaving the member with its previous value. On a
            ' fresh instance that is 0, Nothing, DateTime.MinValue or False. When an instance
            ' is reused for another row, a NULL column keeps the value from the earlier row.
            ' Columns are looked up by name, so their order in the result does not matter, but
            ' every name listed here must be present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then Me.m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then Me.m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then Me.m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then Me.m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then Me.m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then Me.m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then Me.m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then Me.m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")), String)
            ' CType converts numeric column types such as Decimal to Double, so an amount like
            ' 12.10 is held as the nearest Double, not exactly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then Me.m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            ' CType to Boolean turns any nonzero numeric value into True and zero into False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then Me.m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")), Boolean)
        Catch ioorex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a missing column. Fields read
            ' before that column keep their new values. The reader is closed before the throw,
            ' so the caller holds a closed reader after any failure. On success the reader is
            ' left open for the caller to advance or close.
            Reader.Close()
            ' The message joins the exception text and the table name, giving "The Field X
            ' does not exist in table ProformaBillPayments" where X is the exception message.
            Throw New ApplicationException( _
            String.Concat("The Field ", ioorex.Message, " does not exist in table ", Me.Table))
        Catch anyex As Exception
            ' Any other failure also closes the reader before propagating, such as an
            ' InvalidCastException from a column value CType cannot convert.
            Reader.Close()
            Throw anyex
        End Try

    End Sub

    ''' <summary>
    ''' The shared Complete TableClear method that deletes all records in the table
    ''' ProformaBillPayments.
    ''' </summary>
    ''' <param name="Cmd">The System.Data.IDbCommand to be used for the SQL
    ''' DELETE FROM statement.</param>
    ''' <param name="Con">The System.Data.IDbConnection against which the SQL
    ''' DELETE FROM is being done.</param>
    ''' <param name="Trans">The optional System.Data.IDbTransaction that the
    ''' current action is a part of.</param>
    ''' <returns>The integer number of records that are deleted</returns>
    Public Shared Function DeleteAll(ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        ' The command's Connection, CommandText and Transaction are overwritten, so earlier
        ' settings on Cmd are lost. Omitting Trans sets Transaction to Nothing even if Cmd had
        ' one. Cmd and Con are neither opened, closed nor disposed here, so Con must already
        ' be open and the caller keeps ownership of both.
        With Cmd
            Try
                ' With no WHERE clause every row in ProformaBillPayments is removed. The
                ' return value is the row count from ExecuteNonQuery, 0 for an empty table.
                Dim strSQL As String = "DELETE FROM ProformaBillPayments"
                .Connection = Con
                .CommandText = strSQL
                .Transaction = Trans
                Return .ExecuteNonQuery()
            Catch ex As Exception
                Throw ex
            End Try
        End With
    End Function

    ''' <summary>
    ''' The shared Conditional TableClear method that deletes all records in the table
    ''' ProformaBillPayments for the specified parametrized Condition.
    ''' </summary>
    ''' <param name="Condition">The condition command
    ''' </param>
    ''' <param name="Cmd">The System.Data.IDbCommand to be used for the SQL
    ''' DELETE FROM statement.</param>
    ''' <param name="Con">The System.Data.IDbConnection against which the SQL
    ''' DELETE FROM is being done.</param>
    ''' <param name="Trans">The optional System.Data.IDbTransaction that the
    ''' current action is a part of.</param>
    ''' <returns>The integer number of records that are deleted</returns>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        ' Parameters are neither added nor cleared here. Any placeholders named in Condition
        ' must already be in Cmd.Parameters, and parameters left on Cmd from earlier use stay
        ' attached. Connection, CommandText and Transaction are overwritten as in the
        ' unconditional overload.
        With Cmd
            Try
                ' Condition is appended verbatim after "WHERE ", so it must be a complete
                ' boolean expression without the keyword. "BillNumber = 12" yields "DELETE
                ' FROM ProformaBillPayments WHERE BillNumber = 12". An empty or Nothing
                ' Condition leaves a bare WHERE, and the statement fails when executed.
                Dim strSQL As String = "DELETE FROM ProformaBillPayments WHERE " & Condition
                .Connection = Con
                .CommandText = strSQL
                .Transaction = Trans
                ' Only rows matching Condition are counted; when none match the result is 0
                ' and no exception is raised.
                Return .ExecuteNonQuery()
            Catch ex As Exception
                Throw ex
            End Try
        End With
    End Function
End Class
