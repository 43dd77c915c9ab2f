' Represents one row of the SupplierTrans table as typed fields and records each change so the
' inherited GenericWrapper machinery can write it back. Both constructors pass the connection and
' optional transaction to the base class, plus a condition and lock flag for the second one, and
' then name the table. SetFieldValuesToFieldMembers copies a positioned data reader's row into the
' fields. Each property setter stores a value, marks the column in DirtyFields and queues the
' value in AssignmentParams under an "@param_" key. SetProperties queues values directly from a
' Hashtable, and GetProperties fills a Hashtable through reflection. Every property read or write
' requires the inherited IsAffected flag to be False.
Imports System.Reflection
Imports Fennoren
''' <summary>
''' The attribute lets the field values below be serialized along with the instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierTrans
      Inherits GenericWrapper

#Region "  - DATA MEMBERS -"

      ''' <summary>
      ''' Each field holds the value of the table column with the same name. The value is whatever
      ''' SetFieldValuesToFieldMembers last read or a property setter last stored. Until then it is
      ''' the type default: Nothing for String, 0 for numbers, 1/1/0001 for Date.
      ''' </summary>
      Private m_Suppliercode As String
      ''' <summary>
      ''' A NULL column is skipped on load, so on a new instance this Date stays 1/1/0001 when the
      ''' row has no value.
      ''' </summary>
      Private m_MonthOfStatistics As Date
      Private m_Transactionid As Integer
      Private m_Purchasevaluetoday As Double
      Private m_Purchasevalueuptopreviousday As Double
      Private m_Purchasevalueuptopreviousmonth As Double
      Private m_Taxpaidtoday As Double
      Private m_Taxpaiduptopreviousday As Double
      Private m_Taxpaiduptopreviousmonth As Double
      Private m_Lastbill As String
      ''' <summary>
      ''' The Double fields are not rounded anywhere in this class, so they keep whatever precision
      ''' the reader or the caller supplied.
      ''' </summary>
      Private m_DCQty As Double
      Private m_Openingbalance As Double
      Private m_Closingbalance As Double
      Private m_Salevalue As Double
      Private m_LastGRNDate As Date
      Private m_PurchaseCount As Integer
      Private m_UnAdjustedReturnCount As Integer
      Private m_SupplierDCCount As Integer
      Private m_NoOfPendingCreditDebitNote As Integer
      Private m_PendingCreditDebitNoteValue As Double
      Private m_NoOfPendingCheques As Integer
      Private m_NoOfPendingInvoices As Integer
      Private m_PendingAcknowledgementQty As Double
      Private m_PendingAcknowledgementValue As Double
      Private m_LastPONumber As String
      Private m_LastPODate As Date
      ''' <summary>
      ''' This field is a String, unlike the Double LastIssueValue, so a numeric column value is
      ''' converted to text when it is loaded.
      ''' </summary>
      Private m_LastPOValue As String
      Private m_PendingPOCount As Integer
      Private m_LastIssueDate As Date
      Private m_LastIssueNumber As String
      Private m_LastIssueValue As Double
#End Region

#Region "  - CONSTRUCTORS - "

      ''' <summary>
      ''' Visual Basic requires the base call to come first, so Table is set only after MyBase.New
      ''' returns. Anything the base constructor does therefore runs before Table holds
      ''' "SupplierTrans".
      ''' </summary>
      Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
         MyBase.New(Connection, Transaction)
         Table = "SupplierTrans"
      End Sub 'New

      ''' <summary>
      ''' Condition, Transaction and IsLockRequired are passed to GenericWrapper unchanged. Row
      ''' selection and locking happen in the base class, and Table is assigned only afterwards.
      ''' </summary>
      Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
         MyBase.New(Condition, Connection, Transaction, IsLockRequired)
         Table = "SupplierTrans"
      End Sub 'New

#End Region


#Region "   - PROPERTIES -  "

      ''' <summary>
      ''' This is the access pattern every property below repeats: guarded read, guarded write, and
      ''' recording of the change for the later write.
      ''' </summary>
      Public Property Suppliercode() As String
          Get
              ' A read is allowed only while IsAffected is False. Otherwise the getter throws
              ' NoCurrentSupplierTransException instead of returning the field.
              If Not IsAffected Then
                  Return m_Suppliercode
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As String)
              ' IsAffected is tested first. On an affected instance the setter therefore throws
              ' NoCurrentSupplierTransException, even when an expression is also registered for
              ' the column.
              If Not IsAffected Then

                  ' A column already bound to an expression in ExpressionParams cannot also take a
                  ' plain value. The check runs before anything changes, so a rejected set leaves
                  ' the field, DirtyFields and AssignmentParams untouched.
                  If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                      Throw New ExpressionFoundException("Suppliercode")
                  End If
                  m_Suppliercode = Value
                  ' DirtyFields is keyed by the bare column name, and AssignmentParams by
                  ' "@param_" plus that name, the same key form ExpressionParams is checked with.
                  ' Setting the property twice writes the same keys again, so the later value is
                  ' the one queued.
                  DirtyFields("Suppliercode") = "Suppliercode"
                  AssignmentParams("@param_Suppliercode") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. The queued value is a Date, and a read
      ''' before any load or set returns 1/1/0001.
      ''' </summary>
      Public Property MonthOfStatistics() As Date
          Get
              If Not IsAffected Then
                  Return m_MonthOfStatistics
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Date)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                      Throw New ExpressionFoundException("MonthOfStatistics")
                  End If
                  m_MonthOfStatistics = Value
                  DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                  AssignmentParams("@param_MonthOfStatistics") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      Public Property Transactionid() As Integer
          Get
              If Not IsAffected Then
                  Return m_Transactionid
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Transactionid") Then
                      Throw New ExpressionFoundException("Transactionid")
                  End If
                  m_Transactionid = Value
                  DirtyFields("Transactionid") = "Transactionid"
                  AssignmentParams("@param_Transactionid") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      Public Property Purchasevaluetoday() As Double
          Get
              If Not IsAffected Then
                  Return m_Purchasevaluetoday
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Purchasevaluetoday") Then
                      Throw New ExpressionFoundException("Purchasevaluetoday")
                  End If
                  m_Purchasevaluetoday = Value
                  DirtyFields("Purchasevaluetoday") = "Purchasevaluetoday"
                  AssignmentParams("@param_Purchasevaluetoday") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' Nothing here links this total to Purchasevaluetoday or the monthly figure; each is set and
      ''' queued independently.
      ''' </summary>
      Public Property Purchasevalueuptopreviousday() As Double
          Get
              If Not IsAffected Then
                  Return m_Purchasevalueuptopreviousday
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Purchasevalueuptopreviousday") Then
                      Throw New ExpressionFoundException("Purchasevalueuptopreviousday")
                  End If
                  m_Purchasevalueuptopreviousday = Value
                  DirtyFields("Purchasevalueuptopreviousday") = "Purchasevalueuptopreviousday"
                  AssignmentParams("@param_Purchasevalueuptopreviousday") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' The monthly figure uses the same guard and queuing as the daily one, with no check against
      ''' the other purchase totals.
      ''' </summary>
      Public Property Purchasevalueuptopreviousmonth() As Double
          Get
              If Not IsAffected Then
                  Return m_Purchasevalueuptopreviousmonth
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Purchasevalueuptopreviousmonth") Then
                      Throw New ExpressionFoundException("Purchasevalueuptopreviousmonth")
                  End If
                  m_Purchasevalueuptopreviousmonth = Value
                  DirtyFields("Purchasevalueuptopreviousmonth") = "Purchasevalueuptopreviousmonth"
                  AssignmentParams("@param_Purchasevalueuptopreviousmonth") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' Tax values are taken as given. No relation to the purchase values is computed or checked
      ''' in this class.
      ''' </summary>
      Public Property Taxpaidtoday() As Double
          Get
              If Not IsAffected Then
                  Return m_Taxpaidtoday
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Taxpaidtoday") Then
                      Throw New ExpressionFoundException("Taxpaidtoday")
                  End If
                  m_Taxpaidtoday = Value
                  DirtyFields("Taxpaidtoday") = "Taxpaidtoday"
                  AssignmentParams("@param_Taxpaidtoday") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. A reader NULL leaves the previous value in
      ''' place rather than zero.
      ''' </summary>
      Public Property Taxpaiduptopreviousday() As Double
          Get
              If Not IsAffected Then
                  Return m_Taxpaiduptopreviousday
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Taxpaiduptopreviousday") Then
                      Throw New ExpressionFoundException("Taxpaiduptopreviousday")
                  End If
                  m_Taxpaiduptopreviousday = Value
                  DirtyFields("Taxpaiduptopreviousday") = "Taxpaiduptopreviousday"
                  AssignmentParams("@param_Taxpaiduptopreviousday") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' Setting 0 still marks the column dirty and queues 0. That is distinct from never setting
      ''' it, when nothing is queued.
      ''' </summary>
      Public Property Taxpaiduptopreviousmonth() As Double
          Get
              If Not IsAffected Then
                  Return m_Taxpaiduptopreviousmonth
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Taxpaiduptopreviousmonth") Then
                      Throw New ExpressionFoundException("Taxpaiduptopreviousmonth")
                  End If
                  m_Taxpaiduptopreviousmonth = Value
                  DirtyFields("Taxpaiduptopreviousmonth") = "Taxpaiduptopreviousmonth"
                  AssignmentParams("@param_Taxpaiduptopreviousmonth") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' Nothing is accepted as a value and is queued as Nothing in AssignmentParams. Only a reader
      ''' NULL is skipped on load.
      ''' </summary>
      Public Property Lastbill() As String
          Get
              If Not IsAffected Then
                  Return m_Lastbill
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As String)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Lastbill") Then
                      Throw New ExpressionFoundException("Lastbill")
                  End If
                  m_Lastbill = Value
                  DirtyFields("Lastbill") = "Lastbill"
                  AssignmentParams("@param_Lastbill") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Double quantity. Negative values are
      ''' not rejected.
      ''' </summary>
      Public Property DCQty() As Double
          Get
              If Not IsAffected Then
                  Return m_DCQty
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_DCQty") Then
                      Throw New ExpressionFoundException("DCQty")
                  End If
                  m_DCQty = Value
                  DirtyFields("DCQty") = "DCQty"
                  AssignmentParams("@param_DCQty") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' Opening and closing balances are set independently. Nothing here derives one from the
      ''' other or checks that they agree.
      ''' </summary>
      Public Property Openingbalance() As Double
          Get
              If Not IsAffected Then
                  Return m_Openingbalance
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Openingbalance") Then
                      Throw New ExpressionFoundException("Openingbalance")
                  End If
                  m_Openingbalance = Value
                  DirtyFields("Openingbalance") = "Openingbalance"
                  AssignmentParams("@param_Openingbalance") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' A set changes only this column's entry. Openingbalance and the transaction values are not
      ''' adjusted along with it.
      ''' </summary>
      Public Property Closingbalance() As Double
          Get
              If Not IsAffected Then
                  Return m_Closingbalance
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Closingbalance") Then
                      Throw New ExpressionFoundException("Closingbalance")
                  End If
                  m_Closingbalance = Value
                  DirtyFields("Closingbalance") = "Closingbalance"
                  AssignmentParams("@param_Closingbalance") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. The getter throws rather than returning 0
      ''' when IsAffected is True.
      ''' </summary>
      Public Property Salevalue() As Double
          Get
              If Not IsAffected Then
                  Return m_Salevalue
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_Salevalue") Then
                      Throw New ExpressionFoundException("Salevalue")
                  End If
                  m_Salevalue = Value
                  DirtyFields("Salevalue") = "Salevalue"
                  AssignmentParams("@param_Salevalue") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Date. A NULL column on load keeps the
      ''' prior date, 1/1/0001 on a new instance.
      ''' </summary>
      Public Property LastGRNDate() As Date
          Get
              If Not IsAffected Then
                  Return m_LastGRNDate
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Date)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastGRNDate") Then
                      Throw New ExpressionFoundException("LastGRNDate")
                  End If
                  m_LastGRNDate = Value
                  DirtyFields("LastGRNDate") = "LastGRNDate"
                  AssignmentParams("@param_LastGRNDate") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' The Integer counts below have no range check, so negative numbers are queued as given.
      ''' </summary>
      Public Property PurchaseCount() As Integer
          Get
              If Not IsAffected Then
                  Return m_PurchaseCount
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_PurchaseCount") Then
                      Throw New ExpressionFoundException("PurchaseCount")
                  End If
                  m_PurchaseCount = Value
                  DirtyFields("PurchaseCount") = "PurchaseCount"
                  AssignmentParams("@param_PurchaseCount") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. On load, the column value is converted
      ''' implicitly from the reader's Object.
      ''' </summary>
      Public Property UnAdjustedReturnCount() As Integer
          Get
              If Not IsAffected Then
                  Return m_UnAdjustedReturnCount
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_UnAdjustedReturnCount") Then
                      Throw New ExpressionFoundException("UnAdjustedReturnCount")
                  End If
                  m_UnAdjustedReturnCount = Value
                  DirtyFields("UnAdjustedReturnCount") = "UnAdjustedReturnCount"
                  AssignmentParams("@param_UnAdjustedReturnCount") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      Public Property SupplierDCCount() As Integer
          Get
              If Not IsAffected Then
                  Return m_SupplierDCCount
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_SupplierDCCount") Then
                      Throw New ExpressionFoundException("SupplierDCCount")
                  End If
                  m_SupplierDCCount = Value
                  DirtyFields("SupplierDCCount") = "SupplierDCCount"
                  AssignmentParams("@param_SupplierDCCount") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This count is not tied to PendingCreditDebitNoteValue; changing one does not touch the
      ''' other.
      ''' </summary>
      Public Property NoOfPendingCreditDebitNote() As Integer
          Get
              If Not IsAffected Then
                  Return m_NoOfPendingCreditDebitNote
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_NoOfPendingCreditDebitNote") Then
                      Throw New ExpressionFoundException("NoOfPendingCreditDebitNote")
                  End If
                  m_NoOfPendingCreditDebitNote = Value
                  DirtyFields("NoOfPendingCreditDebitNote") = "NoOfPendingCreditDebitNote"
                  AssignmentParams("@param_NoOfPendingCreditDebitNote") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Double amount, with no check against
      ''' NoOfPendingCreditDebitNote.
      ''' </summary>
      Public Property PendingCreditDebitNoteValue() As Double
          Get
              If Not IsAffected Then
                  Return m_PendingCreditDebitNoteValue
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_PendingCreditDebitNoteValue") Then
                      Throw New ExpressionFoundException("PendingCreditDebitNoteValue")
                  End If
                  m_PendingCreditDebitNoteValue = Value
                  DirtyFields("PendingCreditDebitNoteValue") = "PendingCreditDebitNoteValue"
                  AssignmentParams("@param_PendingCreditDebitNoteValue") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. A rejected set throws before the field
      ''' changes.
      ''' </summary>
      Public Property NoOfPendingCheques() As Integer
          Get
              If Not IsAffected Then
                  Return m_NoOfPendingCheques
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_NoOfPendingCheques") Then
                      Throw New ExpressionFoundException("NoOfPendingCheques")
                  End If
                  m_NoOfPendingCheques = Value
                  DirtyFields("NoOfPendingCheques") = "NoOfPendingCheques"
                  AssignmentParams("@param_NoOfPendingCheques") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern. DirtyFields receives the bare name
      ''' "NoOfPendingInvoices".
      ''' </summary>
      Public Property NoOfPendingInvoices() As Integer
          Get
              If Not IsAffected Then
                  Return m_NoOfPendingInvoices
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_NoOfPendingInvoices") Then
                      Throw New ExpressionFoundException("NoOfPendingInvoices")
                  End If
                  m_NoOfPendingInvoices = Value
                  DirtyFields("NoOfPendingInvoices") = "NoOfPendingInvoices"
                  AssignmentParams("@param_NoOfPendingInvoices") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' The quantity and the value of pending acknowledgements are separate columns, set and
      ''' queued independently.
      ''' </summary>
      Public Property PendingAcknowledgementQty() As Double
          Get
              If Not IsAffected Then
                  Return m_PendingAcknowledgementQty
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_PendingAcknowledgementQty") Then
                      Throw New ExpressionFoundException("PendingAcknowledgementQty")
                  End If
                  m_PendingAcknowledgementQty = Value
                  DirtyFields("PendingAcknowledgementQty") = "PendingAcknowledgementQty"
                  AssignmentParams("@param_PendingAcknowledgementQty") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Double. Setting it does not recompute
      ''' PendingAcknowledgementQty.
      ''' </summary>
      Public Property PendingAcknowledgementValue() As Double
          Get
              If Not IsAffected Then
                  Return m_PendingAcknowledgementValue
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_PendingAcknowledgementValue") Then
                      Throw New ExpressionFoundException("PendingAcknowledgementValue")
                  End If
                  m_PendingAcknowledgementValue = Value
                  DirtyFields("PendingAcknowledgementValue") = "PendingAcknowledgementValue"
                  AssignmentParams("@param_PendingAcknowledgementValue") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a String. Empty text and Nothing are
      ''' both queued as given.
      ''' </summary>
      Public Property LastPONumber() As String
          Get
              If Not IsAffected Then
                  Return m_LastPONumber
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As String)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastPONumber") Then
                      Throw New ExpressionFoundException("LastPONumber")
                  End If
                  m_LastPONumber = Value
                  DirtyFields("LastPONumber") = "LastPONumber"
                  AssignmentParams("@param_LastPONumber") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Date. There is no ordering check
      ''' against LastGRNDate or LastIssueDate.
      ''' </summary>
      Public Property LastPODate() As Date
          Get
              If Not IsAffected Then
                  Return m_LastPODate
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Date)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastPODate") Then
                      Throw New ExpressionFoundException("LastPODate")
                  End If
                  m_LastPODate = Value
                  DirtyFields("LastPODate") = "LastPODate"
                  AssignmentParams("@param_LastPODate") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' The value is taken and queued as a String, so any numeric formatting is left to whoever
      ''' sets it.
      ''' </summary>
      Public Property LastPOValue() As String
          Get
              If Not IsAffected Then
                  Return m_LastPOValue
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As String)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastPOValue") Then
                      Throw New ExpressionFoundException("LastPOValue")
                  End If
                  m_LastPOValue = Value
                  DirtyFields("LastPOValue") = "LastPOValue"
                  AssignmentParams("@param_LastPOValue") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for an Integer count.
      ''' </summary>
      Public Property PendingPOCount() As Integer
          Get
              If Not IsAffected Then
                  Return m_PendingPOCount
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Integer)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_PendingPOCount") Then
                      Throw New ExpressionFoundException("PendingPOCount")
                  End If
                  m_PendingPOCount = Value
                  DirtyFields("PendingPOCount") = "PendingPOCount"
                  AssignmentParams("@param_PendingPOCount") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a Date. It reads 1/1/0001 until a
      ''' non-null value is loaded or set.
      ''' </summary>
      Public Property LastIssueDate() As Date
          Get
              If Not IsAffected Then
                  Return m_LastIssueDate
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Date)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastIssueDate") Then
                      Throw New ExpressionFoundException("LastIssueDate")
                  End If
                  m_LastIssueDate = Value
                  DirtyFields("LastIssueDate") = "LastIssueDate"
                  AssignmentParams("@param_LastIssueDate") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This property follows the Suppliercode pattern for a String. It is not linked to
      ''' LastIssueDate or LastIssueValue.
      ''' </summary>
      Public Property LastIssueNumber() As String
          Get
              If Not IsAffected Then
                  Return m_LastIssueNumber
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As String)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastIssueNumber") Then
                      Throw New ExpressionFoundException("LastIssueNumber")
                  End If
                  m_LastIssueNumber = Value
                  DirtyFields("LastIssueNumber") = "LastIssueNumber"
                  AssignmentParams("@param_LastIssueNumber") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


      ''' <summary>
      ''' This is the last column property. Like every other one, it throws
      ''' NoCurrentSupplierTransException on read or write while IsAffected is True.
      ''' </summary>
      Public Property LastIssueValue() As Double
          Get
              If Not IsAffected Then
                  Return m_LastIssueValue
              End If
              Throw New NoCurrentSupplierTransException
          End Get
          Set(ByVal Value As Double)
              If Not IsAffected Then

                  If ExpressionParams.ContainsKey("@param_LastIssueValue") Then
                      Throw New ExpressionFoundException("LastIssueValue")
                  End If
                  m_LastIssueValue = Value
                  DirtyFields("LastIssueValue") = "LastIssueValue"
                  AssignmentParams("@param_LastIssueValue") = Value
              Else
                  Throw New NoCurrentSupplierTransException
              End If
          End Set
      End Property


#End Region

#Region "   - METHODS - "

      ''' <summary>
      ''' Fills every field from the reader's current row, so the caller must already have
      ''' positioned the reader. On success the caller keeps the reader open. It is closed here only
      ''' when an exception occurs. The method is Overridable so a derived class can read further
      ''' columns.
      ''' </summary>
      Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
         ' Each column is looked up by name twice, once for the NULL test and once for the value.
         ' Every name listed must therefore exist in the result set, even where the value is NULL.
         Try

            ' A NULL column is skipped, not reset. The field keeps its type default on a new
            ' instance, or the previous row's value when the same instance is loaded again.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
               ' GetValue returns Object, and the assignment relies on implicit conversion. A
               ' value that cannot convert to the field's type raises an exception that the
               ' general catch below handles.
               m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
               ' A Date field accepts a date value or text that converts to a date. Otherwise the
               ' conversion throws and the load stops here.
               m_MonthOfStatistics = Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionid")) Then
               ' If this column arrives as a fractional number, the implicit Integer conversion
               ' rounds to even: 2.5 becomes 2 and 3.5 becomes 4.
               m_Transactionid = Reader.GetValue(Reader.GetOrdinal("Transactionid"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluetoday")) Then
               m_Purchasevaluetoday = Reader.GetValue(Reader.GetOrdinal("Purchasevaluetoday"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevalueuptopreviousday")) Then
               m_Purchasevalueuptopreviousday = Reader.GetValue(Reader.GetOrdinal("Purchasevalueuptopreviousday"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevalueuptopreviousmonth")) Then
               m_Purchasevalueuptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("Purchasevalueuptopreviousmonth"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaidtoday")) Then
               m_Taxpaidtoday = Reader.GetValue(Reader.GetOrdinal("Taxpaidtoday"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaiduptopreviousday")) Then
               m_Taxpaiduptopreviousday = Reader.GetValue(Reader.GetOrdinal("Taxpaiduptopreviousday"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaiduptopreviousmonth")) Then
               m_Taxpaiduptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("Taxpaiduptopreviousmonth"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastbill")) Then
               m_Lastbill = Reader.GetValue(Reader.GetOrdinal("Lastbill"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCQty")) Then
               m_DCQty = Reader.GetValue(Reader.GetOrdinal("DCQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Openingbalance")) Then
               m_Openingbalance = Reader.GetValue(Reader.GetOrdinal("Openingbalance"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Closingbalance")) Then
               m_Closingbalance = Reader.GetValue(Reader.GetOrdinal("Closingbalance"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevalue")) Then
               m_Salevalue = Reader.GetValue(Reader.GetOrdinal("Salevalue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNDate")) Then
               ' When the column is NULL, LastGRNDate keeps its old value.
               m_LastGRNDate = Reader.GetValue(Reader.GetOrdinal("LastGRNDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseCount")) Then
               m_PurchaseCount = Reader.GetValue(Reader.GetOrdinal("PurchaseCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UnAdjustedReturnCount")) Then
               m_UnAdjustedReturnCount = Reader.GetValue(Reader.GetOrdinal("UnAdjustedReturnCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierDCCount")) Then
               m_SupplierDCCount = Reader.GetValue(Reader.GetOrdinal("SupplierDCCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCreditDebitNote")) Then
               m_NoOfPendingCreditDebitNote = Reader.GetValue(Reader.GetOrdinal("NoOfPendingCreditDebitNote"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCreditDebitNoteValue")) Then
               m_PendingCreditDebitNoteValue = Reader.GetValue(Reader.GetOrdinal("PendingCreditDebitNoteValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCheques")) Then
               m_NoOfPendingCheques = Reader.GetValue(Reader.GetOrdinal("NoOfPendingCheques"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingInvoices")) Then
               m_NoOfPendingInvoices = Reader.GetValue(Reader.GetOrdinal("NoOfPendingInvoices"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementQty")) Then
               m_PendingAcknowledgementQty = Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementValue")) Then
               m_PendingAcknowledgementValue = Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPONumber")) Then
               m_LastPONumber = Reader.GetValue(Reader.GetOrdinal("LastPONumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPODate")) Then
               m_LastPODate = Reader.GetValue(Reader.GetOrdinal("LastPODate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPOValue")) Then
               ' A numeric column value becomes text here under the current culture's formatting,
               ' because the field is a String.
               m_LastPOValue = Reader.GetValue(Reader.GetOrdinal("LastPOValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingPOCount")) Then
               m_PendingPOCount = Reader.GetValue(Reader.GetOrdinal("PendingPOCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueDate")) Then
               m_LastIssueDate = Reader.GetValue(Reader.GetOrdinal("LastIssueDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNumber")) Then
               m_LastIssueNumber = Reader.GetValue(Reader.GetOrdinal("LastIssueNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueValue")) Then
               ' This is the last column read. Fields assigned above keep their new values even if
               ' a later step in a derived override fails.
               m_LastIssueValue = Reader.GetValue(Reader.GetOrdinal("LastIssueValue"))
            End If

         Catch IOR As IndexOutOfRangeException
            ' Fields read before the failing column already hold the new values, so a failed load
            ' leaves a mix of old and new data. The reader is closed before the error is raised,
            ' so the caller cannot keep reading from it.
            Reader.Close()
            ' GetOrdinal reports a missing column with IndexOutOfRangeException. Its message is
            ' combined with Table to name the missing field, for example "... does not exist in
            ' table SupplierTrans".
            Throw New ApplicationException("The Field " + IOR.Message + " does not exist in table " + Table)
         Catch ex As Exception
            ' Any other failure, such as a value that does not convert to its field's type, also
            ' closes the reader before the exception is rethrown.
            Reader.Close()
            Throw ex
         End Try
      End Sub 'SetFieldValuesToFieldMembers


      ''' <summary>
      ''' Queues every entry of PropertyTable for the write without going through the property
      ''' setters. The IsAffected and ExpressionParams checks are skipped, the m_ fields stay
      ''' unchanged so getters still return old values, and no key is checked against an existing
      ''' property. An empty table changes nothing.
      ''' </summary>
      Public Sub SetProperties(ByVal PropertyTable As Hashtable)
         ' Each key is converted to String when it is assigned here. A key that does not convert
         ' ends the loop with an exception, after earlier keys have already been queued.
         Dim key As String
         Try
            Dim obEnum As IEnumerator = PropertyTable.Keys.GetEnumerator
            While obEnum.MoveNext
               key = obEnum.Current
               ' Hashtable order is unspecified, but each key is handled on its own. Order matters
               ' only when two keys differ just by spaces, such as "Closing balance" and
               ' "Closingbalance": both map to the same entries, and the one enumerated later
               ' wins.
               DirtyFields(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "") & ""
               ' Spaces are removed for the parameter name as for the DirtyFields key above.
               ' Example: the key "Closing balance" sets DirtyFields("Closingbalance") and
               ' AssignmentParams("@param_Closingbalance").
               AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            End While

         Catch ex As Exception
            Throw ex
         End Try
      End Sub

      ''' <summary>
      ''' Replaces the values of a caller-supplied Hashtable whose keys name properties, possibly
      ''' with spaces. The table's own keys decide which properties are read. The same Hashtable
      ''' instance is modified and never reassigned, so the caller sees the result through its own
      ''' reference.
      ''' </summary>
      Public Sub GetProperties(ByRef PropertyTable As Hashtable)
         Dim key As String
         ' Keys are first copied into PropTable, because writing values into PropertyTable while
         ' enumerating its own Keys makes the Hashtable enumerator throw.
         Dim PropTable As New Hashtable
         Dim theProperty As PropertyInfo
         ' Me.GetType gives the runtime derived type, so properties declared in a subclass are
         ' found as well as the ones here.
         Dim klass As Type = Me.GetType
         Try
            Dim obEnum As System.Collections.IEnumerator = PropertyTable.Keys.GetEnumerator
            While obEnum.MoveNext
               key = obEnum.Current
               PropTable.Add(key, PropertyTable(key))

            End While



            ' Enumerating the copy allows PropertyTable to be written freely inside the loop.
            obEnum = PropTable.Keys.GetEnumerator
            While obEnum.MoveNext
               key = obEnum.Current
               ' GetProperty with only a name matches public properties case-sensitively. For
               ' example, "closing balance" becomes "closingbalance" and is not found.
               theProperty = klass.GetProperty(Replace(key, " ", ""))
               If theProperty IsNot Nothing Then
                  ' Example: the key "Closing balance" finds Closingbalance and stores its current
                  ' value, say 2500.0, under the original spaced key. The getter still applies the
                  ' IsAffected check, and its exception arrives wrapped by reflection in a
                  ' TargetInvocationException.
                  PropertyTable(key) = theProperty.GetValue(Me, Nothing)
               Else
                  ' An unknown name stops the loop with PropertyNotFoundException naming
                  ' "SupplierTrans", even on a derived type. Keys handled before it already hold
                  ' their new values.
                  Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type " + "SupplierTrans", Replace(key, " ", ""), "SupplierTrans")
               End If
            End While

         Catch ex As Exception
            Throw ex
         End Try
      End Sub

#End Region


   End Class
