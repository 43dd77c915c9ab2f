''' <summary>
''' Base for the PurchaseCreditDebitInfo mapping, built the same way as the modified-information
''' wrapper. While IsAffected returns True, every get and set throws
''' NoCurrentPurchaseCreditDebitInfoException. The loader fills members directly, so loading
''' marks nothing dirty.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPurchaseCreditDebitInfo
       Inherits GenericWrapper

       'PurchaseCreditDebitInfo table structure

       Private m_ID As Integer 'ID field value
       Private m_GrnNumber As Integer 'GrnNumber field value
       Private m_GrnDate As Date 'GrnDate field value
       Private m_CreditDebitId As Integer 'CreditDebitId field value
       ''' <summary>
       ''' Held as a Double, so the value is binary floating point and decimal fractions may not be
       ''' exact. For example, 0.1 has no exact Double form, and adding several amounts can differ
       ''' in the last digits from the decimal sum.
       ''' </summary>
       Private m_Amount As Double 'Amount field value
       ''' <summary>
       ''' Declared as DateTime while the other dates use Date. In Visual Basic both names are the
       ''' same type, so GrnDate and IssueDate can also carry a time part.
       ''' </summary>
       Private m_TransDateTime As DateTime 'TransDateTime field value
       Private m_InvStatus As String 'InvStatus field value
       ''' <summary>
       ''' A NULL in TransactionValidity or AffectItemCost leaves the member False on a fresh
       ''' object. That cannot be told apart from a stored False.
       ''' </summary>
       Private m_TransactionValidity As Boolean 'TransactionValidity field value
       Private m_InvoiceSeries As String 'InvoiceSeries field value
       ''' <summary>
       ''' Held as a Byte, so the column value has to lie in 0 to 255 for the load cast to succeed.
       ''' </summary>
       Private m_SeriesTransID As Byte
       Private m_TransNo As String 'TransNo field value
       Private m_IssueNumber As String 'IssueNumber field value
       Private m_IssueDate As Date 'IssueDate field value
       Private m_DebitNumber As String 'DebitNumber field value
       Private m_AffectItemCost As Boolean 'AffectItemCost field value

#Region "Public Properties"
       Public Property ID() As Integer 'Gets/sets ID field value
           Get 'Gets ID field value
               If (Not IsAffected()) Then
                   Return m_ID
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Integer) 'Sets ID field value
               If (Not IsAffected()) Then
                   ' The expression check runs before the store. A rejected set leaves m_ID,
                   ' DirtyFields and AssignmentParams as they were.
                   If (ExpressionParams.ContainsKey("@param_ID")) Then Throw New Fennoren.ExpressionFoundException("ID")
                   m_ID = Value
                   DirtyFields.Item("ID") = "ID"
                   AssignmentParams.Item("@param_ID") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property GrnNumber() As Integer 'Gets/sets GrnNumber field value
           Get 'Gets GrnNumber field value
               If (Not IsAffected()) Then
                   Return m_GrnNumber
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Integer) 'Sets GrnNumber field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_GrnNumber")) Then Throw New Fennoren.ExpressionFoundException("GrnNumber")
                   m_GrnNumber = Value
                   DirtyFields.Item("GrnNumber") = "GrnNumber"
                   AssignmentParams.Item("@param_GrnNumber") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property GrnDate() As Date 'Gets/sets GrnDate field value
           Get 'Gets GrnDate field value
               If (Not IsAffected()) Then
                   Return m_GrnDate
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Date) 'Sets GrnDate field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_GrnDate")) Then Throw New Fennoren.ExpressionFoundException("GrnDate")
                   m_GrnDate = Value
                   DirtyFields.Item("GrnDate") = "GrnDate"
                   AssignmentParams.Item("@param_GrnDate") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property CreditDebitId() As Integer 'Gets/sets CreditDebitId field value
           Get 'Gets CreditDebitId field value
               If (Not IsAffected()) Then
                   Return m_CreditDebitId
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Integer) 'Sets CreditDebitId field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_CreditDebitId")) Then Throw New Fennoren.ExpressionFoundException("CreditDebitId")
                   m_CreditDebitId = Value
                   DirtyFields.Item("CreditDebitId") = "CreditDebitId"
                   AssignmentParams.Item("@param_CreditDebitId") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property Amount() As Double 'Gets/sets Amount field value
           Get 'Gets Amount field value
               If (Not IsAffected()) Then
                   Return m_Amount
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Double) 'Sets Amount field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_Amount")) Then Throw New Fennoren.ExpressionFoundException("Amount")
                   m_Amount = Value
                   DirtyFields.Item("Amount") = "Amount"
                   AssignmentParams.Item("@param_Amount") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property TransDateTime() As DateTime 'Gets/sets TransDateTime field value
           Get 'Gets TransDateTime field value
               If (Not IsAffected()) Then
                   Return m_TransDateTime
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As DateTime) 'Sets TransDateTime field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_TransDateTime")) Then Throw New Fennoren.ExpressionFoundException("TransDateTime")
                   m_TransDateTime = Value
                   DirtyFields.Item("TransDateTime") = "TransDateTime"
                   AssignmentParams.Item("@param_TransDateTime") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property InvStatus() As String 'Gets/sets InvStatus field value
           Get 'Gets InvStatus field value
               If (Not IsAffected()) Then
                   Return m_InvStatus
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As String) 'Sets InvStatus field value
               ' Nothing is accepted like any other string. It is stored, InvStatus is marked
               ' dirty, and Nothing becomes the recorded parameter value.
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_InvStatus")) Then Throw New Fennoren.ExpressionFoundException("InvStatus")
                   m_InvStatus = Value
                   DirtyFields.Item("InvStatus") = "InvStatus"
                   AssignmentParams.Item("@param_InvStatus") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property TransactionValidity() As Boolean 'Gets/sets TransactionValidity field value
           Get 'Gets TransactionValidity field value
               If (Not IsAffected()) Then
                   Return m_TransactionValidity
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Boolean) 'Sets TransactionValidity field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_TransactionValidity")) Then Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                   m_TransactionValidity = Value
                   DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                   AssignmentParams.Item("@param_TransactionValidity") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property InvoiceSeries() As String 'Gets/sets InvoiceSeries field value
           Get 'Gets InvoiceSeries field value
               If (Not IsAffected()) Then
                   Return m_InvoiceSeries
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As String) 'Sets InvoiceSeries field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_InvoiceSeries")) Then Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
                   m_InvoiceSeries = Value
                   DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                   AssignmentParams.Item("@param_InvoiceSeries") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property SeriesTransID() As Byte
           Get 'Gets SeriesTransID field value
               If (Not IsAffected()) Then
                   Return m_SeriesTransID
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Byte) 'Sets SeriesTransID field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                   m_SeriesTransID = Value
                   DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                   AssignmentParams.Item("@param_SeriesTransID") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property TransNo() As String 'Gets/sets TransNo field value
           Get 'Gets TransNo field value
               If (Not IsAffected()) Then
                   Return m_TransNo
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As String) 'Sets TransNo field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_TransNo")) Then Throw New Fennoren.ExpressionFoundException("TransNo")
                   m_TransNo = Value
                   DirtyFields.Item("TransNo") = "TransNo"
                   AssignmentParams.Item("@param_TransNo") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property IssueNumber() As String 'Gets/sets IssueNumber field value
           Get 'Gets IssueNumber field value
               If (Not IsAffected()) Then
                   Return m_IssueNumber
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As String) 'Sets IssueNumber field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_IssueNumber")) Then Throw New Fennoren.ExpressionFoundException("IssueNumber")
                   m_IssueNumber = Value
                   DirtyFields.Item("IssueNumber") = "IssueNumber"
                   AssignmentParams.Item("@param_IssueNumber") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property IssueDate() As Date 'Gets/sets IssueDate field value
           Get 'Gets IssueDate field value
               If (Not IsAffected()) Then
                   Return m_IssueDate
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Date) 'Sets IssueDate field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_IssueDate")) Then Throw New Fennoren.ExpressionFoundException("IssueDate")
                   m_IssueDate = Value
                   DirtyFields.Item("IssueDate") = "IssueDate"
                   AssignmentParams.Item("@param_IssueDate") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property DebitNumber() As String 'Gets/sets DebitNumber field value
           Get 'Gets DebitNumber field value
               If (Not IsAffected()) Then
                   Return m_DebitNumber
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As String) 'Sets DebitNumber field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_DebitNumber")) Then Throw New Fennoren.ExpressionFoundException("DebitNumber")
                   m_DebitNumber = Value
                   DirtyFields.Item("DebitNumber") = "DebitNumber"
                   AssignmentParams.Item("@param_DebitNumber") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property

       Public Property AffectItemCost() As Boolean 'Gets/sets AffectItemCost field value
           Get 'Gets AffectItemCost field value
               If (Not IsAffected()) Then
                   Return m_AffectItemCost
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Get
           Set(ByVal Value As Boolean) 'Sets AffectItemCost field value
               If (Not IsAffected()) Then
                   If (ExpressionParams.ContainsKey("@param_AffectItemCost")) Then Throw New Fennoren.ExpressionFoundException("AffectItemCost")
                   m_AffectItemCost = Value
                   DirtyFields.Item("AffectItemCost") = "AffectItemCost"
                   AssignmentParams.Item("@param_AffectItemCost") = Value
               Else : Throw New NoCurrentPurchaseCreditDebitInfoException()
               End If
           End Set
       End Property
#End Region
#Region "Protected Constructors"
       ''' <summary>
       ''' Table is assigned only after the base constructor returns, so anything run inside the
       ''' base constructor cannot rely on it naming this table.
       ''' </summary>
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           MyBase.Table = "PurchaseCreditDebitInfo"
       End Sub

       ''' <summary>
       ''' Condition, Transaction and IsLockRequired pass straight through to the base constructor.
       ''' IsLockRequired defaults to False when omitted.
       ''' </summary>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           MyBase.Table = "PurchaseCreditDebitInfo"
       End Sub
#End Region
#Region "Protected Methods"
       ''' <summary>
       ''' Copies the current reader row into the members, bypassing the setters, so no field
       ''' becomes dirty and no parameter is recorded. The reader must already be on a row. On any
       ''' failure the reader is left open, so closing it stays with the caller. A missing column
       ''' surfaces as the IndexOutOfRangeException from GetOrdinal itself, not as an
       ''' ApplicationException.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           'Assign the result set values to the field of the wrapper
           Try
               ' A DBNull column is skipped, so the member keeps its previous value. On a fresh
               ' object that is 0, False, Nothing or the minimum Date.
               If (Not Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then 'Assigns the value of field ID, is neccessary to avoid any exception
                   m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber"))) Then 'Assigns the value of field GrnNumber, is neccessary to avoid any exception
                   m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate"))) Then 'Assigns the value of field GrnDate, is neccessary to avoid any exception
                   m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), Date)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId"))) Then 'Assigns the value of field CreditDebitId, is neccessary to avoid any exception
                   m_CreditDebitId = CType(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")), Integer)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("Amount"))) Then 'Assigns the value of field Amount, is neccessary to avoid any exception
                   ' CType from Object converts other numeric column types to Double. A decimal
                   ' value with more significant digits than a Double holds is rounded on load.
                   m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("TransDateTime"))) Then 'Assigns the value of field TransDateTime, is neccessary to avoid any exception
                   m_TransDateTime = CType(Reader.GetValue(Reader.GetOrdinal("TransDateTime")), DateTime)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("InvStatus"))) Then 'Assigns the value of field InvStatus, is neccessary to avoid any exception
                   m_InvStatus = CType(Reader.GetValue(Reader.GetOrdinal("InvStatus")), String)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then 'Assigns the value of field TransactionValidity, is neccessary to avoid any exception
                   m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then 'Assigns the value of field InvoiceSeries, is neccessary to avoid any exception
                   m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then 'Assigns the value of field SeriesTransID, is neccessary to avoid any exception
                   ' A column value outside 0 to 255 cannot become a Byte, so the load stops
                   ' here. Members assigned earlier in this method keep their new values.
                   m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then 'Assigns the value of field TransNo, is neccessary to avoid any exception
                   m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("IssueNumber"))) Then 'Assigns the value of field IssueNumber, is neccessary to avoid any exception
                   m_IssueNumber = CType(Reader.GetValue(Reader.GetOrdinal("IssueNumber")), String)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("IssueDate"))) Then 'Assigns the value of field IssueDate, is neccessary to avoid any exception
                   m_IssueDate = CType(Reader.GetValue(Reader.GetOrdinal("IssueDate")), Date)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("DebitNumber"))) Then 'Assigns the value of field DebitNumber, is neccessary to avoid any exception
                   m_DebitNumber = CType(Reader.GetValue(Reader.GetOrdinal("DebitNumber")), String)
               End If

               If (Not Reader.IsDBNull(Reader.GetOrdinal("AffectItemCost"))) Then 'Assigns the value of field AffectItemCost, is neccessary to avoid any exception
                   m_AffectItemCost = CType(Reader.GetValue(Reader.GetOrdinal("AffectItemCost")), Boolean)
               End If
           Catch ex As Exception
               ' The exception propagates with the reader still open and with any members loaded
               ' before the failure already overwritten.
               Throw ex
           End Try
       End Sub
#End Region
   End Class
