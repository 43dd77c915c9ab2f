' Base of 025's CLPCardTran, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CLPCardTran table.

<Serializable()> _
Public MustInherit Class GenericCLPCardTran
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies the current record of the reader into the m_ fields, one column at a time, looking
    ''' each column up by name with GetOrdinal so the order of columns in the query does not matter.
    ''' It never calls Read, so the caller must already have moved the reader onto a row. On success
    ''' the reader is left open and still on that row. On any failure the reader is closed before
    ''' the exception leaves. Being Overridable, a derived class can replace or extend the mapping,
    ''' and it uses the same column names as the properties below.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' All blocks run in one pass from top to bottom. If a later column fails, the fields
        ' filled by earlier blocks keep their new values, so the object can end up holding a
        ' partly loaded row with the rest left as they were.
        Try
            ' This one variable is reused for every column. It holds the ordinal of the column
            ' being checked, which is only meaningful for this reader's current result shape.
            Dim FieldOrdinal As Integer
            ' When a name is not in the result set, GetOrdinal raises IndexOutOfRangeException,
            ' and the first Catch rewraps it with the table name. Because the blocks run in order,
            ' a query missing several columns reports only the first missing one in this sequence,
            ' starting with BatchDescription.
            FieldOrdinal = Reader.GetOrdinal("BatchDescription")
            ' A NULL column skips the assignment, so the field keeps what it already held. On a
            ' fresh object that is Nothing for a String. When the same object loads a second row,
            ' it is the previous row's value. Through the property, a NULL cannot be told apart
            ' from an unchanged value.
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType on the boxed value converts rather than only unboxing, so a column that
                ' came back as a number would be stored as its text, for example 42 becoming "42".
                Me.m_BatchDescription = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ProductCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' For the Integer fields, CType follows Visual Basic conversion rules. A boxed
                ' Decimal 2.5 would become 2 and 3.5 would become 4, because halves round to even.
                ' A value outside the Integer range raises OverflowException, which reaches the
                ' general Catch and closes the reader.
                Me.m_ProductCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' On a fresh object, a NULL CLPCode leaves the field at 0, so reading 0 through
                ' the property can mean either a stored 0 or a NULL.
                Me.m_CLPCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPCodeOriginal")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' This is read independently of CLPCode. Nothing here compares or links the two,
                ' so any relation between them is kept by whatever code assigns them.
                Me.m_CLPCodeOriginal = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("Status")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Status is copied as a plain Integer. This class attaches no meaning to
                ' particular values and accepts any number the column holds.
                Me.m_Status = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType to Boolean takes a boxed Boolean directly. If the column came back
                ' numeric, 0 would become False and any other number True.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("ValidFrom")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' For DateTime fields, a NULL leaves DateTime.MinValue on a fresh object. Code
                ' that tests whether a date was loaded has to compare against DateTime.MinValue.
                Me.m_ValidFrom = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ValidUpTo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' ValidFrom and ValidUpTo are read separately with no ordering check, so a row
                ' whose ValidUpTo is earlier than its ValidFrom loads without complaint.
                Me.m_ValidUpTo = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("RedeemUpTo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The redeem dates are copied as they stand. This class never compares them with
                ' each other or with any other date.
                Me.m_RedeemUpTo = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("RedeemOldPointsUpTo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_RedeemOldPointsUpTo = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("MRPValue")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Double fields accept whatever numeric type the column returns. A Decimal
                ' such as 199.99 becomes the nearest Double, which can differ from it in its last
                ' binary digits.
                Me.m_MRPValue = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("PaidValue")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_PaidValue = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("ValueAvailable")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' ValueAvailable and OldValueAvailable are read as two separate numbers. No sum or
                ' balance across the value columns is computed or checked while loading.
                Me.m_ValueAvailable = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("OldValueAvailable")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_OldValueAvailable = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("TotalValueAccumulated")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The running totals are copied verbatim. The loader does not check that the
                ' accumulated, redeemed and expired amounts agree with the available values.
                Me.m_TotalValueAccumulated = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("TotalValueRedeemed")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_TotalValueRedeemed = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("TotalValueExpired")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_TotalValueExpired = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPModifiedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' String columns keep their stored text exactly. Nothing is trimmed, so trailing
                ' spaces returned by a fixed-width column stay in the field.
                Me.m_CLPModifiedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CLPModifiedDate is only read here. No other setter in this class changes it, so
                ' it reflects the stored row until a caller assigns it.
                Me.m_CLPModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Bill columns form one group: series, number, date, store, terminal, user and
                ' customer. Each still has its own NULL check, so a row can load with some of them
                ' filled and others left at their prior values.
                Me.m_BillSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BillNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BillDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' BillStoreCode and BillTerminalNo go into Integer fields while BillSeries and
                ' BillNumber go into Strings. A store or terminal column must return something
                ' CType can turn into an Integer, or the load stops here through the general
                ' Catch.
                Me.m_BillStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillTerminalNo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BillTerminalNo = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BillUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillCustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' BillCustomerCode and BillCustomerName are separate columns. The name is stored
                ' as read and is not looked up from the code.
                Me.m_BillCustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("BillCustomerName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BillCustomerName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("GRNSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The GRN group has no terminal or customer columns, unlike the Bill group. Only
                ' series, number, date, store code and user name are read for it.
                Me.m_GRNSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("GRNNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_GRNNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("GRNDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_GRNDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("GRNStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_GRNStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("GRNUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_GRNUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The LastAccumulated group mirrors the Bill group's series, number, date, store,
                ' terminal and user columns, but has no customer columns.
                Me.m_LastAccumulatedBillSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastAccumulatedBillNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastAccumulatedBillDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastAccumulatedBillStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillTerminalNo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastAccumulatedBillTerminalNo = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastAccumulatedBillUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastAccumulatedBillUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The LastRedeemed group carries both terminal and customer columns, so it has
                ' more columns than the LastAccumulated group.
                Me.m_LastRedeemedBillSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillTerminalNo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillTerminalNo = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillCustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillCustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRedeemedBillCustomerName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRedeemedBillCustomerName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' LastRenewed carries customer columns but no terminal number, unlike
                ' LastRedeemed.
                Me.m_LastRenewedBillSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillCustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillCustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastRenewedBillCustomerName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastRenewedBillCustomerName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillSeries")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Reissued group ends with its own batch description, which is read into a
                ' field separate from the BatchDescription read first.
                Me.m_ReissuedBillSeries = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillNumber = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillStoreCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillStoreCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillUserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillUserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillCustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillCustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillCustomerName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReissuedBillCustomerName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReissuedBillBatchDescription")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' This is the last column. If every block above succeeded, the method returns
                ' normally with the reader open and positioned on the same row.
                Me.m_ReissuedBillBatchDescription = CType(Reader.GetValue(FieldOrdinal), String)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the exception is raised, so a caller that catches this
            ' exception cannot keep reading further rows from the same reader.
            Reader.Close()
            ' The new exception carries only GetOrdinal's message text and the current Table
            ' value. The IndexOutOfRangeException itself is not attached to it.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure also closes the reader first. Examples are an InvalidCastException
            ' or OverflowException from a CType on a column of an unexpected type or size.
            Reader.Close()
            ' The same exception object is raised again, so callers catch the original type rather
            ' than an ApplicationException.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These backing fields hold one value per column and are filled both by
    ''' SetFieldValuesToFieldMembers and by the property setters. They are private, so derived
    ''' classes reach them only through the properties, which refuse to work while IsAffected is
    ''' true. Because the class is marked Serializable, these fields travel with the object when it
    ''' is serialized.
    ''' </summary>
    Private m_BatchDescription As String
    Private m_ProductCode As Integer
    Private m_CLPCode As Integer
    Private m_CLPCodeOriginal As Integer
    Private m_Status As Integer
    Private m_IsActive As Boolean
    ''' <summary>
    ''' The DateTime fields start at DateTime.MinValue and can never be Nothing, unlike the String
    ''' fields, which start as Nothing.
    ''' </summary>
    Private m_ValidFrom As DateTime
    Private m_ValidUpTo As DateTime
    Private m_RedeemUpTo As DateTime
    Private m_RedeemOldPointsUpTo As DateTime
    ''' <summary>
    ''' The Double fields start at 0 and keep whatever the last load or set gave them.
    ''' </summary>
    Private m_MRPValue As Double
    Private m_PaidValue As Double
    Private m_ValueAvailable As Double
    Private m_OldValueAvailable As Double
    Private m_TotalValueAccumulated As Double
    Private m_TotalValueRedeemed As Double
    Private m_TotalValueExpired As Double
    Private m_CLPModifiedBy As String
    Private m_CLPModifiedDate As DateTime
    Private m_BillSeries As String
    Private m_BillNumber As String
    Private m_BillDate As DateTime
    Private m_BillStoreCode As Integer
    Private m_BillTerminalNo As Integer
    Private m_BillUserName As String
    Private m_BillCustomerCode As Integer
    Private m_BillCustomerName As String
    Private m_GRNSeries As String
    Private m_GRNNumber As String
    Private m_GRNDate As DateTime
    Private m_GRNStoreCode As Integer
    Private m_GRNUserName As String
    Private m_LastAccumulatedBillSeries As String
    Private m_LastAccumulatedBillNumber As String
    Private m_LastAccumulatedBillDate As DateTime
    Private m_LastAccumulatedBillStoreCode As Integer
    Private m_LastAccumulatedBillTerminalNo As Integer
    Private m_LastAccumulatedBillUserName As String
    Private m_LastRedeemedBillSeries As String
    Private m_LastRedeemedBillNumber As String
    Private m_LastRedeemedBillDate As DateTime
    Private m_LastRedeemedBillStoreCode As Integer
    Private m_LastRedeemedBillTerminalNo As Integer
    Private m_LastRedeemedBillUserName As String
    Private m_LastRedeemedBillCustomerCode As Integer
    Private m_LastRedeemedBillCustomerName As String
    Private m_LastRenewedBillSeries As String
    Private m_LastRenewedBillNumber As String
    Private m_LastRenewedBillDate As DateTime
    Private m_LastRenewedBillStoreCode As Integer
    Private m_LastRenewedBillUserName As String
    Private m_LastRenewedBillCustomerCode As Integer
    Private m_LastRenewedBillCustomerName As String
    Private m_ReissuedBillSeries As String
    Private m_ReissuedBillNumber As String
    Private m_ReissuedBillDate As DateTime
    Private m_ReissuedBillStoreCode As Integer
    Private m_ReissuedBillUserName As String
    Private m_ReissuedBillCustomerCode As Integer
    Private m_ReissuedBillCustomerName As String
    Private m_ReissuedBillBatchDescription As String

    ''' <summary>
    ''' Creates the row object bound to the given connection and an optional transaction. This
    ''' constructor reads no columns itself, so each field holds its type's default until something
    ''' fills it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so this assignment has not yet run
        ' while the base constructor executes. The rewrapped missing-column message in
        ' SetFieldValuesToFieldMembers reads Table.
        Table = "CLPCardTran"
    End Sub

    ''' <summary>
    ''' Passes a Condition string, the connection, an optional transaction and the IsLockRequired
    ''' flag (False by default) straight to the base constructor. This class neither inspects nor
    ''' builds the condition text.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is set only after the base constructor has
        ' finished.
        Table = "CLPCardTran"
    End Sub

    Public Property BatchDescription() As String
        Get
            ' The getter uses IsAffected without parentheses while the setter writes IsAffected().
            ' In Visual Basic both forms invoke the same parameterless member.
            If (Not Me.IsAffected) Then
                ' Assigning to the property name sets the return value. If BatchDescription was
                ' NULL when loaded into a fresh object, this returns Nothing.
                BatchDescription = Me.m_BatchDescription
            Else
                ' The getter throws rather than returning a default, so even a read for display
                ' fails while IsAffected is true.
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                ' The setter refuses a plain value when ExpressionParams already holds this
                ' column's parameter name, and throws ExpressionFoundException with the bare
                ' column name. In that case the field, DirtyFields and AssignmentParams are all
                ' left untouched.
                If (Me.ExpressionParams.ContainsKey("@param_BatchDescription")) Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    ' The field is written first, so a getter called right after the set returns
                    ' the new value even though nothing has been saved yet.
                    Me.m_BatchDescription = Value
                    ' Each set writes this same key again with the column name as its value, so
                    ' repeated sets of one column address a single entry.
                    Me.DirtyFields("BatchDescription") = ("BatchDescription")
                    ' The key must be "@param_" followed by the exact column name, the same text
                    ' checked in ExpressionParams above. Renaming a column therefore means
                    ' changing the GetOrdinal name, the DirtyFields key and both parameter keys
                    ' together. For example, setting BatchDescription to "B1" leaves
                    ' m_BatchDescription = "B1", DirtyFields("BatchDescription") =
                    ' "BatchDescription" and AssignmentParams("@param_BatchDescription") = "B1".
                    Me.AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                ' The IsAffected test comes before the expression test. When IsAffected is true,
                ' ExpressionParams is never consulted and the caller gets
                ' NoCurrentCLPCardTranException even if an expression is also present.
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ProductCode = Me.m_ProductCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = ("ProductCode")
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting CLPCode does not touch CLPCodeOriginal. Each column is staged under its own
    ''' parameter, so CLPCodeOriginal gets no DirtyFields entry unless it is assigned as well.
    ''' </summary>
    Public Property CLPCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPCode = Me.m_CLPCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPCode")) Then
                    Throw New ExpressionFoundException("CLPCode")
                Else
                    Me.m_CLPCode = Value
                    Me.DirtyFields("CLPCode") = ("CLPCode")
                    Me.AssignmentParams("@param_CLPCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property CLPCodeOriginal() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPCodeOriginal = Me.m_CLPCodeOriginal
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPCodeOriginal")) Then
                    Throw New ExpressionFoundException("CLPCodeOriginal")
                Else
                    Me.m_CLPCodeOriginal = Value
                    Me.DirtyFields("CLPCodeOriginal") = ("CLPCodeOriginal")
                    Me.AssignmentParams("@param_CLPCodeOriginal") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, including negatives and 0. The setter does no range check, so what
    ''' a Status value means is left to the code that reads it.
    ''' </summary>
    Public Property Status() As Integer
        Get
            If (Not Me.IsAffected) Then
                Status = Me.m_Status
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Status")) Then
                    Throw New ExpressionFoundException("Status")
                Else
                    Me.m_Status = Value
                    Me.DirtyFields("Status") = ("Status")
                    Me.AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning False still marks the column dirty and stages False. An explicit False therefore
    ''' differs from never setting IsActive, even though the getter shows False in both cases on a
    ''' fresh object. The same holds for every property: assigning a value equal to the current one
    ''' still stages it.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DateTime is stored and staged exactly as given, including its time of day and Kind.
    ''' Nothing here truncates it to a date.
    ''' </summary>
    Public Property ValidFrom() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ValidFrom = Me.m_ValidFrom
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ValidFrom")) Then
                    Throw New ExpressionFoundException("ValidFrom")
                Else
                    Me.m_ValidFrom = Value
                    Me.DirtyFields("ValidFrom") = ("ValidFrom")
                    Me.AssignmentParams("@param_ValidFrom") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No comparison with ValidFrom is made when either is set. The two can be staged in any order
    ''' and in any relation to each other.
    ''' </summary>
    Public Property ValidUpTo() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ValidUpTo = Me.m_ValidUpTo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ValidUpTo")) Then
                    Throw New ExpressionFoundException("ValidUpTo")
                Else
                    Me.m_ValidUpTo = Value
                    Me.DirtyFields("ValidUpTo") = ("ValidUpTo")
                    Me.AssignmentParams("@param_ValidUpTo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning DateTime.MinValue stages that value like any other date. The setter has no way to
    ''' stage a NULL for a DateTime column, because the staged value is MinValue itself and not
    ''' DBNull.
    ''' </summary>
    Public Property RedeemUpTo() As DateTime
        Get
            If (Not Me.IsAffected) Then
                RedeemUpTo = Me.m_RedeemUpTo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_RedeemUpTo")) Then
                    Throw New ExpressionFoundException("RedeemUpTo")
                Else
                    Me.m_RedeemUpTo = Value
                    Me.DirtyFields("RedeemUpTo") = ("RedeemUpTo")
                    Me.AssignmentParams("@param_RedeemUpTo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is independent of RedeemUpTo. Setting one leaves the other's field and parameter
    ''' exactly as they were.
    ''' </summary>
    Public Property RedeemOldPointsUpTo() As DateTime
        Get
            If (Not Me.IsAffected) Then
                RedeemOldPointsUpTo = Me.m_RedeemOldPointsUpTo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_RedeemOldPointsUpTo")) Then
                    Throw New ExpressionFoundException("RedeemOldPointsUpTo")
                Else
                    Me.m_RedeemOldPointsUpTo = Value
                    Me.DirtyFields("RedeemOldPointsUpTo") = ("RedeemOldPointsUpTo")
                    Me.AssignmentParams("@param_RedeemOldPointsUpTo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property MRPValue() As Double
        Get
            If (Not Me.IsAffected) Then
                MRPValue = Me.m_MRPValue
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_MRPValue")) Then
                    Throw New ExpressionFoundException("MRPValue")
                Else
                    Me.m_MRPValue = Value
                    Me.DirtyFields("MRPValue") = ("MRPValue")
                    Me.AssignmentParams("@param_MRPValue") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not relate PaidValue to MRPValue. A PaidValue larger than MRPValue is
    ''' accepted and staged.
    ''' </summary>
    Public Property PaidValue() As Double
        Get
            If (Not Me.IsAffected) Then
                PaidValue = Me.m_PaidValue
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PaidValue")) Then
                    Throw New ExpressionFoundException("PaidValue")
                Else
                    Me.m_PaidValue = Value
                    Me.DirtyFields("PaidValue") = ("PaidValue")
                    Me.AssignmentParams("@param_PaidValue") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not adjust any total. If ValueAvailable is set to 50 after loading 80,
    ''' TotalValueRedeemed and the other totals stay as loaded. A caller moving value must set each
    ''' related property itself.
    ''' </summary>
    Public Property ValueAvailable() As Double
        Get
            If (Not Me.IsAffected) Then
                ValueAvailable = Me.m_ValueAvailable
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ValueAvailable")) Then
                    Throw New ExpressionFoundException("ValueAvailable")
                Else
                    Me.m_ValueAvailable = Value
                    Me.DirtyFields("ValueAvailable") = ("ValueAvailable")
                    Me.AssignmentParams("@param_ValueAvailable") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a separate balance from ValueAvailable. Staging either one leaves the other's field
    ''' and DirtyFields entry unchanged.
    ''' </summary>
    Public Property OldValueAvailable() As Double
        Get
            If (Not Me.IsAffected) Then
                OldValueAvailable = Me.m_OldValueAvailable
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OldValueAvailable")) Then
                    Throw New ExpressionFoundException("OldValueAvailable")
                Else
                    Me.m_OldValueAvailable = Value
                    Me.DirtyFields("OldValueAvailable") = ("OldValueAvailable")
                    Me.AssignmentParams("@param_OldValueAvailable") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the total rather than adding to it. With a loaded 100 and a set of 20,
    ''' both the field and the staged parameter become 20, not 120.
    ''' </summary>
    Public Property TotalValueAccumulated() As Double
        Get
            If (Not Me.IsAffected) Then
                TotalValueAccumulated = Me.m_TotalValueAccumulated
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TotalValueAccumulated")) Then
                    Throw New ExpressionFoundException("TotalValueAccumulated")
                Else
                    Me.m_TotalValueAccumulated = Value
                    Me.DirtyFields("TotalValueAccumulated") = ("TotalValueAccumulated")
                    Me.AssignmentParams("@param_TotalValueAccumulated") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same replacement rule applies. To add 15 to a loaded 40, the caller computes 55 and
    ''' assigns it.
    ''' </summary>
    Public Property TotalValueRedeemed() As Double
        Get
            If (Not Me.IsAffected) Then
                TotalValueRedeemed = Me.m_TotalValueRedeemed
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TotalValueRedeemed")) Then
                    Throw New ExpressionFoundException("TotalValueRedeemed")
                Else
                    Me.m_TotalValueRedeemed = Value
                    Me.DirtyFields("TotalValueRedeemed") = ("TotalValueRedeemed")
                    Me.AssignmentParams("@param_TotalValueRedeemed") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is staged, including negative values and NaN, since the setter only checks
    ''' IsAffected and ExpressionParams.
    ''' </summary>
    Public Property TotalValueExpired() As Double
        Get
            If (Not Me.IsAffected) Then
                TotalValueExpired = Me.m_TotalValueExpired
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TotalValueExpired")) Then
                    Throw New ExpressionFoundException("TotalValueExpired")
                Else
                    Me.m_TotalValueExpired = Value
                    Me.DirtyFields("TotalValueExpired") = ("TotalValueExpired")
                    Me.AssignmentParams("@param_TotalValueExpired") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property CLPModifiedBy() As String
        Get
            If (Not Me.IsAffected) Then
                CLPModifiedBy = Me.m_CLPModifiedBy
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPModifiedBy")) Then
                    Throw New ExpressionFoundException("CLPModifiedBy")
                Else
                    Me.m_CLPModifiedBy = Value
                    Me.DirtyFields("CLPModifiedBy") = ("CLPModifiedBy")
                    Me.AssignmentParams("@param_CLPModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This date is not stamped by any other setter. A caller that changes other columns and wants
    ''' this date current must assign it in the same staged change.
    ''' </summary>
    Public Property CLPModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CLPModifiedDate = Me.m_CLPModifiedDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPModifiedDate")) Then
                    Throw New ExpressionFoundException("CLPModifiedDate")
                Else
                    Me.m_CLPModifiedDate = Value
                    Me.DirtyFields("CLPModifiedDate") = ("CLPModifiedDate")
                    Me.AssignmentParams("@param_CLPModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no length or format check. Any string, including an empty one, is staged exactly as
    ''' passed.
    ''' </summary>
    Public Property BillSeries() As String
        Get
            If (Not Me.IsAffected) Then
                BillSeries = Me.m_BillSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillSeries")) Then
                    Throw New ExpressionFoundException("BillSeries")
                Else
                    Me.m_BillSeries = Value
                    Me.DirtyFields("BillSeries") = ("BillSeries")
                    Me.AssignmentParams("@param_BillSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillNumber is held as a String, so values are compared as text. For example, "010" and "10"
    ''' are different values.
    ''' </summary>
    Public Property BillNumber() As String
        Get
            If (Not Me.IsAffected) Then
                BillNumber = Me.m_BillNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillNumber")) Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    Me.m_BillNumber = Value
                    Me.DirtyFields("BillNumber") = ("BillNumber")
                    Me.AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a NULL is loaded into a fresh object, the getter returns DateTime.MinValue rather than
    ''' failing, so the property never reports the NULL directly.
    ''' </summary>
    Public Property BillDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                BillDate = Me.m_BillDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillDate")) Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    Me.m_BillDate = Value
                    Me.DirtyFields("BillDate") = ("BillDate")
                    Me.AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property BillStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                BillStoreCode = Me.m_BillStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillStoreCode")) Then
                    Throw New ExpressionFoundException("BillStoreCode")
                Else
                    Me.m_BillStoreCode = Value
                    Me.DirtyFields("BillStoreCode") = ("BillStoreCode")
                    Me.AssignmentParams("@param_BillStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property BillTerminalNo() As Integer
        Get
            If (Not Me.IsAffected) Then
                BillTerminalNo = Me.m_BillTerminalNo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillTerminalNo")) Then
                    Throw New ExpressionFoundException("BillTerminalNo")
                Else
                    Me.m_BillTerminalNo = Value
                    Me.DirtyFields("BillTerminalNo") = ("BillTerminalNo")
                    Me.AssignmentParams("@param_BillTerminalNo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String is staged as given. Setting the same user name twice leaves one DirtyFields entry
    ''' and one parameter entry holding that name.
    ''' </summary>
    Public Property BillUserName() As String
        Get
            If (Not Me.IsAffected) Then
                BillUserName = Me.m_BillUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillUserName")) Then
                    Throw New ExpressionFoundException("BillUserName")
                Else
                    Me.m_BillUserName = Value
                    Me.DirtyFields("BillUserName") = ("BillUserName")
                    Me.AssignmentParams("@param_BillUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the code does not change BillCustomerName. The two stay consistent only if the
    ''' caller assigns both.
    ''' </summary>
    Public Property BillCustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                BillCustomerCode = Me.m_BillCustomerCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillCustomerCode")) Then
                    Throw New ExpressionFoundException("BillCustomerCode")
                Else
                    Me.m_BillCustomerCode = Value
                    Me.DirtyFields("BillCustomerCode") = ("BillCustomerCode")
                    Me.AssignmentParams("@param_BillCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name is staged independently of BillCustomerCode. A new name with the old code is
    ''' accepted without any lookup.
    ''' </summary>
    Public Property BillCustomerName() As String
        Get
            If (Not Me.IsAffected) Then
                BillCustomerName = Me.m_BillCustomerName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BillCustomerName")) Then
                    Throw New ExpressionFoundException("BillCustomerName")
                Else
                    Me.m_BillCustomerName = Value
                    Me.DirtyFields("BillCustomerName") = ("BillCustomerName")
                    Me.AssignmentParams("@param_BillCustomerName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the GRN properties, which mirror the GRN columns the loader reads. Like
    ''' the Bill properties, each is staged on its own.
    ''' </summary>
    Public Property GRNSeries() As String
        Get
            If (Not Me.IsAffected) Then
                GRNSeries = Me.m_GRNSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNSeries")) Then
                    Throw New ExpressionFoundException("GRNSeries")
                Else
                    Me.m_GRNSeries = Value
                    Me.DirtyFields("GRNSeries") = ("GRNSeries")
                    Me.AssignmentParams("@param_GRNSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like BillNumber, this is a String, so leading zeros are kept as part of the value.
    ''' </summary>
    Public Property GRNNumber() As String
        Get
            If (Not Me.IsAffected) Then
                GRNNumber = Me.m_GRNNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNNumber")) Then
                    Throw New ExpressionFoundException("GRNNumber")
                Else
                    Me.m_GRNNumber = Value
                    Me.DirtyFields("GRNNumber") = ("GRNNumber")
                    Me.AssignmentParams("@param_GRNNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The date is staged as given. On a fresh object with a NULL column, the getter yields
    ''' DateTime.MinValue.
    ''' </summary>
    Public Property GRNDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                GRNDate = Me.m_GRNDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNDate")) Then
                    Throw New ExpressionFoundException("GRNDate")
                Else
                    Me.m_GRNDate = Value
                    Me.DirtyFields("GRNDate") = ("GRNDate")
                    Me.AssignmentParams("@param_GRNDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer; after a NULL load into a fresh object it reads as 0, the same as a
    ''' stored 0.
    ''' </summary>
    Public Property GRNStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                GRNStoreCode = Me.m_GRNStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNStoreCode")) Then
                    Throw New ExpressionFoundException("GRNStoreCode")
                Else
                    Me.m_GRNStoreCode = Value
                    Me.DirtyFields("GRNStoreCode") = ("GRNStoreCode")
                    Me.AssignmentParams("@param_GRNStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is independent of BillUserName. Assigning one never alters the other's field or staged
    ''' parameter.
    ''' </summary>
    Public Property GRNUserName() As String
        Get
            If (Not Me.IsAffected) Then
                GRNUserName = Me.m_GRNUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNUserName")) Then
                    Throw New ExpressionFoundException("GRNUserName")
                Else
                    Me.m_GRNUserName = Value
                    Me.DirtyFields("GRNUserName") = ("GRNUserName")
                    Me.AssignmentParams("@param_GRNUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the LastAccumulated properties. Setting it stages only this column, so
    ''' updating that group takes one assignment per column.
    ''' </summary>
    Public Property LastAccumulatedBillSeries() As String
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillSeries = Me.m_LastAccumulatedBillSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillSeries")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillSeries")
                Else
                    Me.m_LastAccumulatedBillSeries = Value
                    Me.DirtyFields("LastAccumulatedBillSeries") = ("LastAccumulatedBillSeries")
                    Me.AssignmentParams("@param_LastAccumulatedBillSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is stored as text, like the other Number properties. It is compared with nothing here.
    ''' </summary>
    Public Property LastAccumulatedBillNumber() As String
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillNumber = Me.m_LastAccumulatedBillNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillNumber")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillNumber")
                Else
                    Me.m_LastAccumulatedBillNumber = Value
                    Me.DirtyFields("LastAccumulatedBillNumber") = ("LastAccumulatedBillNumber")
                    Me.AssignmentParams("@param_LastAccumulatedBillNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no check that this date is later than any other date in the row. Any DateTime is
    ''' staged.
    ''' </summary>
    Public Property LastAccumulatedBillDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillDate = Me.m_LastAccumulatedBillDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillDate")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillDate")
                Else
                    Me.m_LastAccumulatedBillDate = Value
                    Me.DirtyFields("LastAccumulatedBillDate") = ("LastAccumulatedBillDate")
                    Me.AssignmentParams("@param_LastAccumulatedBillDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property LastAccumulatedBillStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillStoreCode = Me.m_LastAccumulatedBillStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillStoreCode")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillStoreCode")
                Else
                    Me.m_LastAccumulatedBillStoreCode = Value
                    Me.DirtyFields("LastAccumulatedBillStoreCode") = ("LastAccumulatedBillStoreCode")
                    Me.AssignmentParams("@param_LastAccumulatedBillStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The LastAccumulated group has a terminal number, so this property exists here, unlike in the
    ''' GRN and LastRenewed groups.
    ''' </summary>
    Public Property LastAccumulatedBillTerminalNo() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillTerminalNo = Me.m_LastAccumulatedBillTerminalNo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillTerminalNo")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillTerminalNo")
                Else
                    Me.m_LastAccumulatedBillTerminalNo = Value
                    Me.DirtyFields("LastAccumulatedBillTerminalNo") = ("LastAccumulatedBillTerminalNo")
                    Me.AssignmentParams("@param_LastAccumulatedBillTerminalNo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last property of the LastAccumulated group. It has no customer counterpart in
    ''' this class.
    ''' </summary>
    Public Property LastAccumulatedBillUserName() As String
        Get
            If (Not Me.IsAffected) Then
                LastAccumulatedBillUserName = Me.m_LastAccumulatedBillUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastAccumulatedBillUserName")) Then
                    Throw New ExpressionFoundException("LastAccumulatedBillUserName")
                Else
                    Me.m_LastAccumulatedBillUserName = Value
                    Me.DirtyFields("LastAccumulatedBillUserName") = ("LastAccumulatedBillUserName")
                    Me.AssignmentParams("@param_LastAccumulatedBillUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the LastRedeemed properties. Staging it does not touch the
    ''' LastAccumulated properties, even when both describe the same bill.
    ''' </summary>
    Public Property LastRedeemedBillSeries() As String
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillSeries = Me.m_LastRedeemedBillSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillSeries")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillSeries")
                Else
                    Me.m_LastRedeemedBillSeries = Value
                    Me.DirtyFields("LastRedeemedBillSeries") = ("LastRedeemedBillSeries")
                    Me.AssignmentParams("@param_LastRedeemedBillSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a String value, staged unchanged, with no format check.
    ''' </summary>
    Public Property LastRedeemedBillNumber() As String
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillNumber = Me.m_LastRedeemedBillNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillNumber")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillNumber")
                Else
                    Me.m_LastRedeemedBillNumber = Value
                    Me.DirtyFields("LastRedeemedBillNumber") = ("LastRedeemedBillNumber")
                    Me.AssignmentParams("@param_LastRedeemedBillNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a DateTime staged as passed. Assigning DateTime.MinValue stages that value, not a
    ''' NULL.
    ''' </summary>
    Public Property LastRedeemedBillDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillDate = Me.m_LastRedeemedBillDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillDate")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillDate")
                Else
                    Me.m_LastRedeemedBillDate = Value
                    Me.DirtyFields("LastRedeemedBillDate") = ("LastRedeemedBillDate")
                    Me.AssignmentParams("@param_LastRedeemedBillDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting 0 is staged like any other Integer, so the column is written as 0 rather than left
    ''' alone.
    ''' </summary>
    Public Property LastRedeemedBillStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillStoreCode = Me.m_LastRedeemedBillStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillStoreCode")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillStoreCode")
                Else
                    Me.m_LastRedeemedBillStoreCode = Value
                    Me.DirtyFields("LastRedeemedBillStoreCode") = ("LastRedeemedBillStoreCode")
                    Me.AssignmentParams("@param_LastRedeemedBillStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property LastRedeemedBillTerminalNo() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillTerminalNo = Me.m_LastRedeemedBillTerminalNo
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillTerminalNo")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillTerminalNo")
                Else
                    Me.m_LastRedeemedBillTerminalNo = Value
                    Me.DirtyFields("LastRedeemedBillTerminalNo") = ("LastRedeemedBillTerminalNo")
                    Me.AssignmentParams("@param_LastRedeemedBillTerminalNo") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is an allowed value and is staged as Nothing.
    ''' </summary>
    Public Property LastRedeemedBillUserName() As String
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillUserName = Me.m_LastRedeemedBillUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillUserName")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillUserName")
                Else
                    Me.m_LastRedeemedBillUserName = Value
                    Me.DirtyFields("LastRedeemedBillUserName") = ("LastRedeemedBillUserName")
                    Me.AssignmentParams("@param_LastRedeemedBillUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is independent of BillCustomerCode and ReissuedBillCustomerCode. Each customer code in
    ''' the row is staged under its own parameter.
    ''' </summary>
    Public Property LastRedeemedBillCustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillCustomerCode = Me.m_LastRedeemedBillCustomerCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillCustomerCode")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillCustomerCode")
                Else
                    Me.m_LastRedeemedBillCustomerCode = Value
                    Me.DirtyFields("LastRedeemedBillCustomerCode") = ("LastRedeemedBillCustomerCode")
                    Me.AssignmentParams("@param_LastRedeemedBillCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last LastRedeemed property. The name is not derived from
    ''' LastRedeemedBillCustomerCode.
    ''' </summary>
    Public Property LastRedeemedBillCustomerName() As String
        Get
            If (Not Me.IsAffected) Then
                LastRedeemedBillCustomerName = Me.m_LastRedeemedBillCustomerName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRedeemedBillCustomerName")) Then
                    Throw New ExpressionFoundException("LastRedeemedBillCustomerName")
                Else
                    Me.m_LastRedeemedBillCustomerName = Value
                    Me.DirtyFields("LastRedeemedBillCustomerName") = ("LastRedeemedBillCustomerName")
                    Me.AssignmentParams("@param_LastRedeemedBillCustomerName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the LastRenewed properties. The group has customer columns but no
    ''' terminal number.
    ''' </summary>
    Public Property LastRenewedBillSeries() As String
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillSeries = Me.m_LastRenewedBillSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillSeries")) Then
                    Throw New ExpressionFoundException("LastRenewedBillSeries")
                Else
                    Me.m_LastRenewedBillSeries = Value
                    Me.DirtyFields("LastRenewedBillSeries") = ("LastRenewedBillSeries")
                    Me.AssignmentParams("@param_LastRenewedBillSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a String staged as given. An empty string is staged as an empty string, not as
    ''' Nothing.
    ''' </summary>
    Public Property LastRenewedBillNumber() As String
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillNumber = Me.m_LastRenewedBillNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillNumber")) Then
                    Throw New ExpressionFoundException("LastRenewedBillNumber")
                Else
                    Me.m_LastRenewedBillNumber = Value
                    Me.DirtyFields("LastRenewedBillNumber") = ("LastRenewedBillNumber")
                    Me.AssignmentParams("@param_LastRenewedBillNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This DateTime keeps its time part when staged. Setting a value with a time of day stores
    ''' that time too.
    ''' </summary>
    Public Property LastRenewedBillDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillDate = Me.m_LastRenewedBillDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillDate")) Then
                    Throw New ExpressionFoundException("LastRenewedBillDate")
                Else
                    Me.m_LastRenewedBillDate = Value
                    Me.DirtyFields("LastRenewedBillDate") = ("LastRenewedBillDate")
                    Me.AssignmentParams("@param_LastRenewedBillDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property LastRenewedBillStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillStoreCode = Me.m_LastRenewedBillStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillStoreCode")) Then
                    Throw New ExpressionFoundException("LastRenewedBillStoreCode")
                Else
                    Me.m_LastRenewedBillStoreCode = Value
                    Me.DirtyFields("LastRenewedBillStoreCode") = ("LastRenewedBillStoreCode")
                    Me.AssignmentParams("@param_LastRenewedBillStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is independent of the other user-name properties. Each group's user name has its own
    ''' field and parameter.
    ''' </summary>
    Public Property LastRenewedBillUserName() As String
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillUserName = Me.m_LastRenewedBillUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillUserName")) Then
                    Throw New ExpressionFoundException("LastRenewedBillUserName")
                Else
                    Me.m_LastRenewedBillUserName = Value
                    Me.DirtyFields("LastRenewedBillUserName") = ("LastRenewedBillUserName")
                    Me.AssignmentParams("@param_LastRenewedBillUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the code leaves LastRenewedBillCustomerName unchanged. The pair agrees only if both
    ''' are assigned.
    ''' </summary>
    Public Property LastRenewedBillCustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillCustomerCode = Me.m_LastRenewedBillCustomerCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillCustomerCode")) Then
                    Throw New ExpressionFoundException("LastRenewedBillCustomerCode")
                Else
                    Me.m_LastRenewedBillCustomerCode = Value
                    Me.DirtyFields("LastRenewedBillCustomerCode") = ("LastRenewedBillCustomerCode")
                    Me.AssignmentParams("@param_LastRenewedBillCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last LastRenewed property. The name is staged as given.
    ''' </summary>
    Public Property LastRenewedBillCustomerName() As String
        Get
            If (Not Me.IsAffected) Then
                LastRenewedBillCustomerName = Me.m_LastRenewedBillCustomerName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastRenewedBillCustomerName")) Then
                    Throw New ExpressionFoundException("LastRenewedBillCustomerName")
                Else
                    Me.m_LastRenewedBillCustomerName = Value
                    Me.DirtyFields("LastRenewedBillCustomerName") = ("LastRenewedBillCustomerName")
                    Me.AssignmentParams("@param_LastRenewedBillCustomerName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the Reissued properties. That group has customer columns and its own
    ''' batch description, but no terminal number.
    ''' </summary>
    Public Property ReissuedBillSeries() As String
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillSeries = Me.m_ReissuedBillSeries
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillSeries")) Then
                    Throw New ExpressionFoundException("ReissuedBillSeries")
                Else
                    Me.m_ReissuedBillSeries = Value
                    Me.DirtyFields("ReissuedBillSeries") = ("ReissuedBillSeries")
                    Me.AssignmentParams("@param_ReissuedBillSeries") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a String staged as given. The same value can be staged repeatedly, and each time the
    ''' one parameter entry is overwritten.
    ''' </summary>
    Public Property ReissuedBillNumber() As String
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillNumber = Me.m_ReissuedBillNumber
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillNumber")) Then
                    Throw New ExpressionFoundException("ReissuedBillNumber")
                Else
                    Me.m_ReissuedBillNumber = Value
                    Me.DirtyFields("ReissuedBillNumber") = ("ReissuedBillNumber")
                    Me.AssignmentParams("@param_ReissuedBillNumber") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a NULL load into a fresh object, the getter returns DateTime.MinValue. Assigning that
    ''' value back stages MinValue.
    ''' </summary>
    Public Property ReissuedBillDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillDate = Me.m_ReissuedBillDate
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillDate")) Then
                    Throw New ExpressionFoundException("ReissuedBillDate")
                Else
                    Me.m_ReissuedBillDate = Value
                    Me.DirtyFields("ReissuedBillDate") = ("ReissuedBillDate")
                    Me.AssignmentParams("@param_ReissuedBillDate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This Integer is staged as a boxed value. It is independent of BillStoreCode and the other
    ''' store codes.
    ''' </summary>
    Public Property ReissuedBillStoreCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillStoreCode = Me.m_ReissuedBillStoreCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillStoreCode")) Then
                    Throw New ExpressionFoundException("ReissuedBillStoreCode")
                Else
                    Me.m_ReissuedBillStoreCode = Value
                    Me.DirtyFields("ReissuedBillStoreCode") = ("ReissuedBillStoreCode")
                    Me.AssignmentParams("@param_ReissuedBillStoreCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted and staged as Nothing. No check is made against the other user-name
    ''' properties.
    ''' </summary>
    Public Property ReissuedBillUserName() As String
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillUserName = Me.m_ReissuedBillUserName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillUserName")) Then
                    Throw New ExpressionFoundException("ReissuedBillUserName")
                Else
                    Me.m_ReissuedBillUserName = Value
                    Me.DirtyFields("ReissuedBillUserName") = ("ReissuedBillUserName")
                    Me.AssignmentParams("@param_ReissuedBillUserName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is staged on its own. Changing the code does not alter ReissuedBillCustomerName.
    ''' </summary>
    Public Property ReissuedBillCustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillCustomerCode = Me.m_ReissuedBillCustomerCode
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillCustomerCode")) Then
                    Throw New ExpressionFoundException("ReissuedBillCustomerCode")
                Else
                    Me.m_ReissuedBillCustomerCode = Value
                    Me.DirtyFields("ReissuedBillCustomerCode") = ("ReissuedBillCustomerCode")
                    Me.AssignmentParams("@param_ReissuedBillCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name is stored and staged as given. It is not looked up from ReissuedBillCustomerCode.
    ''' </summary>
    Public Property ReissuedBillCustomerName() As String
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillCustomerName = Me.m_ReissuedBillCustomerName
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillCustomerName")) Then
                    Throw New ExpressionFoundException("ReissuedBillCustomerName")
                Else
                    Me.m_ReissuedBillCustomerName = Value
                    Me.DirtyFields("ReissuedBillCustomerName") = ("ReissuedBillCustomerName")
                    Me.AssignmentParams("@param_ReissuedBillCustomerName") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

    Public Property ReissuedBillBatchDescription() As String
        Get
            If (Not Me.IsAffected) Then
                ReissuedBillBatchDescription = Me.m_ReissuedBillBatchDescription
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReissuedBillBatchDescription")) Then
                    Throw New ExpressionFoundException("ReissuedBillBatchDescription")
                Else
                    Me.m_ReissuedBillBatchDescription = Value
                    Me.DirtyFields("ReissuedBillBatchDescription") = ("ReissuedBillBatchDescription")
                    ' This parameter key ends the class's parameter names. A new column needs a
                    ' matching GetOrdinal block, field, and property whose three keys all use the
                    ' same column name.
                    Me.AssignmentParams("@param_ReissuedBillBatchDescription") = Value
                End If
            Else
                Throw New NoCurrentCLPCardTranException
            End If
        End Set
    End Property

End Class
