' Two abstract record wrappers over GenericWrapper, one for table SaleModifiedInformation and one
' for table SalesCreditDebitinfo, each holding one private member per column behind a typed
' property. Reads come in through SetFieldValuesToFieldMembers, which copies non-null columns from
' an IDataReader into the members. Writes go through the property setters, which update the member
' and also record the change in the inherited DirtyFields and AssignmentParams collections under
' the column name and an "@param_" key. Every getter and setter first checks the inherited
' IsAffected flag and throws the class's own NoCurrent exception when it is set.
Imports Fennoren
''' <summary>
''' Serializable lets the runtime serialize the private column members below; inherited
''' GenericWrapper state is included only if that type is serializable as well.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSaleModifiedInformation
	Inherits GenericWrapper
       ''' <summary>
       ''' Each member keeps its type default until a setter or SetFieldValuesToFieldMembers writes
       ''' it: 0 for Integer, Nothing for String and #1/1/0001# for Date.
       ''' </summary>
       Private m_SeriesTransID As Integer
       Private m_SeriesName As String
       Private m_TerminalNumber As Integer
       Private m_Billnumber As Integer
       Private m_Billdate As Date
       Private m_BNumber As String
       Private m_Billcount As Integer
       Private m_Lastmodifieddate As Date
       ''' <summary>
       ''' Lastmodifiedtime is a String, separate from the Date in Lastmodifieddate, so the two are
       ''' read and written independently and nothing here keeps them consistent.
       ''' </summary>
       Private m_Lastmodifiedtime As String
       Private m_LastModifiedUser As String
       Private m_Reason As String
       ''' <summary>
       ''' BillTime is a full Date, so it carries a date part as well as a time of day.
       ''' </summary>
       Private m_BillTime As Date

       ''' <summary>
       ''' Every property in this class follows the same pattern, so a change to the guard or to the
       ''' key naming must be made in all of them to stay consistent.
       ''' </summary>
       Public Property SeriesTransID() As Integer
           Get
               ' Reads are allowed only while IsAffected is False; otherwise
               ' NoCurrentSaleModifiedInformationException is thrown instead of returning the
               ' member.
               If Not Me.IsAffected Then
                   Return m_SeriesTransID
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Integer)
               ' The setter uses the same IsAffected guard as the getter, so a write is refused in
               ' the same state where a read is refused.
               If Not Me.IsAffected Then
                   ' If an expression is already registered for this column under
                   ' "@param_SeriesTransID", the plain value is refused with
                   ' ExpressionFoundException, so a column cannot carry both an expression and a
                   ' literal value.
                   If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                       Throw New ExpressionFoundException("SeriesTransID")
                   Else
                       ' This write happens only after both checks pass, so a refused assignment
                       ' leaves the member, DirtyFields and AssignmentParams unchanged.
                       m_SeriesTransID = Value
                       ' The column name is used as both key and value, and the key is fixed for
                       ' this property, so assigning twice writes the same entry again.
                       Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                       ' The parameter key is "@param_" plus the column name, the same key the
                       ' expression check above looks for.
                       Me.AssignmentParams("@param_SeriesTransID") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' A Nothing value is not rejected; it is stored in the member and passed on to
       ''' AssignmentParams as Nothing.
       ''' </summary>
       Public Property SeriesName() As String
           Get
               If Not Me.IsAffected Then
                   Return m_SeriesName
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                       Throw New ExpressionFoundException("SeriesName")
                   Else
                       m_SeriesName = Value
                       Me.DirtyFields("SeriesName") = "SeriesName"
                       Me.AssignmentParams("@param_SeriesName") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' TerminalNumber has no range check, so negative or zero values are stored and recorded
       ''' like any other.
       ''' </summary>
       Public Property TerminalNumber() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_TerminalNumber
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                       Throw New ExpressionFoundException("TerminalNumber")
                   Else
                       m_TerminalNumber = Value
                       Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                       Me.AssignmentParams("@param_TerminalNumber") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       Public Property Billnumber() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_Billnumber
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Billnumber") Then
                       Throw New ExpressionFoundException("Billnumber")
                   Else
                       m_Billnumber = Value
                       Me.DirtyFields("Billnumber") = "Billnumber"
                       Me.AssignmentParams("@param_Billnumber") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' The Date is stored exactly as passed, with any time part; assigning Nothing gives
       ''' #1/1/0001# because Date is a value type.
       ''' </summary>
       Public Property Billdate() As Date
           Get
               If Not Me.IsAffected Then
                   Return m_Billdate
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Date)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Billdate") Then
                       Throw New ExpressionFoundException("Billdate")
                   Else
                       m_Billdate = Value
                       Me.DirtyFields("Billdate") = "Billdate"
                       Me.AssignmentParams("@param_Billdate") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' BNumber is a String here and in the credit/debit class, unlike the Integer Billnumber, so
       ''' the two are separate values under separate keys.
       ''' </summary>
       Public Property BNumber() As String
           Get
               If Not Me.IsAffected Then
                   Return m_BNumber
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                       Throw New ExpressionFoundException("BNumber")
                   Else
                       m_BNumber = Value
                       Me.DirtyFields("BNumber") = "BNumber"
                       Me.AssignmentParams("@param_BNumber") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Billcount accepts any Integer, including negative values, because no bounds are checked
       ''' before storing.
       ''' </summary>
       Public Property Billcount() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_Billcount
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Billcount") Then
                       Throw New ExpressionFoundException("Billcount")
                   Else
                       m_Billcount = Value
                       Me.DirtyFields("Billcount") = "Billcount"
                       Me.AssignmentParams("@param_Billcount") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Lastmodifieddate and Lastmodifiedtime use different DirtyFields and AssignmentParams
       ''' keys, so setting one does not mark the other as changed.
       ''' </summary>
       Public Property Lastmodifieddate() As Date
           Get
               If Not Me.IsAffected Then
                   Return m_Lastmodifieddate
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Date)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                       Throw New ExpressionFoundException("Lastmodifieddate")
                   Else
                       m_Lastmodifieddate = Value
                       Me.DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                       Me.AssignmentParams("@param_Lastmodifieddate") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       Public Property Lastmodifiedtime() As String
           Get
               If Not Me.IsAffected Then
                   Return m_Lastmodifiedtime
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then
                       Throw New ExpressionFoundException("Lastmodifiedtime")
                   Else
                       m_Lastmodifiedtime = Value
                       Me.DirtyFields("Lastmodifiedtime") = "Lastmodifiedtime"
                       Me.AssignmentParams("@param_Lastmodifiedtime") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' The name casing "LastModifiedUser" is used as the exact text of both the DirtyFields key
       ''' and the parameter key, so it has to match the reader column name used in
       ''' SetFieldValuesToFieldMembers.
       ''' </summary>
       Public Property LastModifiedUser() As String
           Get
               If Not Me.IsAffected Then
                   Return m_LastModifiedUser
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                       Throw New ExpressionFoundException("LastModifiedUser")
                   Else
                       m_LastModifiedUser = Value
                       Me.DirtyFields("LastModifiedUser") = "LastModifiedUser"
                       Me.AssignmentParams("@param_LastModifiedUser") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Reason has no length or content check; an empty string and Nothing are both stored as
       ''' given.
       ''' </summary>
       Public Property Reason() As String
           Get
               If Not Me.IsAffected Then
                   Return m_Reason
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Reason") Then
                       Throw New ExpressionFoundException("Reason")
                   Else
                       m_Reason = Value
                       Me.DirtyFields("Reason") = "Reason"
                       Me.AssignmentParams("@param_Reason") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

       ''' <summary>
       ''' BillTime appears in both classes under the same column and parameter name but in separate
       ''' objects, so the two do not share state.
       ''' </summary>
       Public Property BillTime() As Date
           Get
               If Not Me.IsAffected Then
                   Return m_BillTime
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Get
           Set(ByVal Value As Date)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                       Throw New ExpressionFoundException("BillTime")
                   Else
                       m_BillTime = Value
                       Me.DirtyFields("BillTime") = "BillTime"
                       Me.AssignmentParams("@param_BillTime") = Value
                   End If
               Else
                   Throw New NoCurrentSaleModifiedInformationException
               End If
           End Set
       End Property

	''' <summary>
	''' Table is assigned after MyBase.New returns, so the table name is set on the object only once
	''' the base constructor has finished.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Transaction defaults to Nothing, so without one the wrapper is built with only a
		' connection.
		MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
		Me.Table = "SaleModifiedInformation"
	End Sub

	''' <summary>
	''' This overload also passes a Condition string and IsLockRequired, which defaults to False,
	''' straight to the base constructor, then sets the same table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
		Me.Table = "SaleModifiedInformation"
	End Sub

	''' <summary>
	''' Called with a reader already positioned on a row; it assigns the members directly, so it
	''' bypasses the setters and adds nothing to DirtyFields or AssignmentParams.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		'Read each non-null field value from Reader into its member variable
		Try
               ' The IsDBNull check keeps null columns out of the conversion, so a null column
               ' leaves the member at its previous value or type default rather than clearing it.
               If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
               ' Each column name is looked up by GetOrdinal twice, once for the null check and
               ' once for GetValue; a name not in the reader's result makes the lookup fail.
               If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
               ' CType converts the boxed value to the member's type, so a column of another
               ' compatible type is converted, and one that cannot be converted throws.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then m_Billdate = CType(Reader.GetValue(Reader.GetOrdinal("Billdate")), Date)
               If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Billcount")) Then m_Billcount = CType(Reader.GetValue(Reader.GetOrdinal("Billcount")), Integer)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), Date)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime")) Then m_Lastmodifiedtime = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
               ' Columns are read in a fixed order, so if one fails, the members assigned before
               ' it keep their new values and the later ones keep their old ones.
               If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
           Catch ex As Exception
               Throw ex
           End Try
	End Sub

End Class

''' <summary>
''' Same wrapper pattern as above, for table SalesCreditDebitinfo, with
''' NoCurrentSalesCreditDebitInfoException as the error for the IsAffected state.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesCreditDebitinfo
	Inherits GenericWrapper
       Private m_BillNumber As Integer
       Private m_BillDate As Date
       Private m_BillSeries As String
       Private m_BNumber As String
       Private m_CreditDebitId As Integer
       ''' <summary>
       ''' TransactionType is a free String; no set of allowed values is enforced here.
       ''' </summary>
       Private m_TransactionType As String
       ''' <summary>
       ''' Amount is a Double, so it holds binary floating-point values and is stored and passed on
       ''' exactly as given, without rounding.
       ''' </summary>
       Private m_Amount As Double
       Private m_BillTime As Date
       ''' <summary>
       ''' TransactionValidity defaults to False until it is set or read from a non-null column.
       ''' </summary>
       Private m_TransactionValidity As Boolean
       ''' <summary>
       ''' SeriesTransID is a Byte here, unlike the Integer member of the same name in the class
       ''' above, so it only holds 0 to 255.
       ''' </summary>
       Private m_SeriesTransID As Byte

       ''' <summary>
       ''' Each property here follows the same guard, expression check and recording steps as the
       ''' class above, but throws NoCurrentSalesCreditDebitInfoException.
       ''' </summary>
       Public Property BillNumber() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_BillNumber
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   ' An expression already registered under "@param_BillNumber" blocks a literal
                   ' assignment and leaves the member unchanged.
                   If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                       Throw New ExpressionFoundException("BillNumber")
                   Else
                       m_BillNumber = Value
                       Me.DirtyFields("BillNumber") = "BillNumber"
                       Me.AssignmentParams("@param_BillNumber") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       Public Property BillDate() As Date
           Get
               If Not Me.IsAffected Then
                   Return m_BillDate
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Date)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                       Throw New ExpressionFoundException("BillDate")
                   Else
                       m_BillDate = Value
                       Me.DirtyFields("BillDate") = "BillDate"
                       Me.AssignmentParams("@param_BillDate") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       ''' <summary>
       ''' BillSeries accepts Nothing and empty strings without a check and records them as given.
       ''' </summary>
       Public Property BillSeries() As String
           Get
               If Not Me.IsAffected Then
                   Return m_BillSeries
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BillSeries") Then
                       Throw New ExpressionFoundException("BillSeries")
                   Else
                       m_BillSeries = Value
                       Me.DirtyFields("BillSeries") = "BillSeries"
                       Me.AssignmentParams("@param_BillSeries") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       Public Property BNumber() As String
           Get
               If Not Me.IsAffected Then
                   Return m_BNumber
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                       Throw New ExpressionFoundException("BNumber")
                   Else
                       m_BNumber = Value
                       Me.DirtyFields("BNumber") = "BNumber"
                       Me.AssignmentParams("@param_BNumber") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       ''' <summary>
       ''' CreditDebitId is written only through this setter or from the reader; the code does
       ''' nothing to generate it.
       ''' </summary>
       Public Property CreditDebitId() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_CreditDebitId
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                       Throw New ExpressionFoundException("CreditDebitId")
                   Else
                       m_CreditDebitId = Value
                       Me.DirtyFields("CreditDebitId") = "CreditDebitId"
                       Me.AssignmentParams("@param_CreditDebitId") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       Public Property TransactionType() As String
           Get
               If Not Me.IsAffected Then
                   Return m_TransactionType
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_TransactionType") Then
                       Throw New ExpressionFoundException("TransactionType")
                   Else
                       m_TransactionType = Value
                       Me.DirtyFields("TransactionType") = "TransactionType"
                       Me.AssignmentParams("@param_TransactionType") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       Public Property Amount() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_Amount
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Amount") Then
                       Throw New ExpressionFoundException("Amount")
                   Else
                       m_Amount = Value
                       Me.DirtyFields("Amount") = "Amount"
                       Me.AssignmentParams("@param_Amount") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       Public Property BillTime() As Date
           Get
               If Not Me.IsAffected Then
                   Return m_BillTime
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Date)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                       Throw New ExpressionFoundException("BillTime")
                   Else
                       m_BillTime = Value
                       Me.DirtyFields("BillTime") = "BillTime"
                       Me.AssignmentParams("@param_BillTime") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       ''' <summary>
       ''' The Boolean is recorded in AssignmentParams as True or False exactly as assigned.
       ''' </summary>
       Public Property TransactionValidity() As Boolean
           Get
               If Not Me.IsAffected Then
                   Return m_TransactionValidity
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                       Throw New ExpressionFoundException("TransactionValidity")
                   Else
                       m_TransactionValidity = Value
                       Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                       Me.AssignmentParams("@param_TransactionValidity") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Because the property type is Byte, callers holding an Integer must convert it first, and
       ''' a value such as 300 fails that conversion before the setter runs.
       ''' </summary>
       Public Property SeriesTransID() As Byte
           Get
               If Not Me.IsAffected Then
                   Return m_SeriesTransID
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                       Throw New ExpressionFoundException("SeriesTransID")
                   Else
                       m_SeriesTransID = Value
                       Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                       Me.AssignmentParams("@param_SeriesTransID") = Value
                   End If
               Else
                   Throw New NoCurrentSalesCreditDebitInfoException
               End If
           End Set
       End Property

	''' <summary>
	''' Sets Table to "SalesCreditDebitinfo" only after the base constructor returns, as in the
	''' class above.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
		Me.Table = "SalesCreditDebitinfo"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed to GenericWrapper unchanged;
	''' IsLockRequired defaults to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
		Me.Table = "SalesCreditDebitinfo"
	End Sub

	''' <summary>
	''' Fills the members straight from the current reader row without going through the setters, so
	''' values loaded here are not marked dirty.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           'Read each non-null field value from Reader into its member variable
           Try
               If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
               If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
               If Not Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) Then m_BillSeries = CType(Reader.GetValue(Reader.GetOrdinal("BillSeries")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then m_CreditDebitId = CType(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")), Integer)
               If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then m_TransactionType = CType(Reader.GetValue(Reader.GetOrdinal("TransactionType")), String)
               ' A non-null Amount is converted to Double, so a numeric column of another type,
               ' such as a decimal value, arrives as the nearest Double.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
               If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
               ' CType to Boolean accepts a boxed Boolean and also converts numeric values, with
               ' zero giving False and any other number giving True.
               If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
               ' Conversion to Byte fails on values outside 0 to 255; for example, a column value
               ' of 256 makes this line throw, leaving the earlier members already updated.
               If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
           Catch ex As Exception
               ' The caught error is thrown again, so a failure on any column stops the remaining
               ' reads and reaches the caller.
               Throw ex
           End Try
       End Sub

End Class
