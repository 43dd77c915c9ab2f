' Mirrors one row of the ProformaSaleInformation table as a serializable, must-inherit wrapper
' built on GenericWrapper, with one private field and one public property per column. Every getter
' and setter first checks the inherited isAffected flag and throws
' NoCurrentProformaSaleInformationException when it is True. A setter also refuses, with
' ExpressionFoundException, any column whose "@param_" key is already in ExpressionParams. An
' accepted set stores the value, records the bare column name in DirtyFields and queues the value
' in AssignmentParams under "@param_" plus the property name. SetFieldValuesToFieldMembers fills
' the fields from the current row of a data reader and skips NULL columns, while the shared
' DeleteAll overloads remove rows directly through a command the caller supplies.
Imports System.Math
Imports System.Data.OleDb

Imports System.IO
Imports Fennoren
Imports Fennoren.ShopaidExceptions

#Region " Version Manager "

''' <summary><para>Description : The file GenericProformaSaleInformation.vb contains the abstract class GenericProformaSaleInformation and is the base class of the ProformaSaleInformation
''' class</para><para>Compiler Version : Visual Basic .NET 7.00.9419</para><para>Framework Version : 1.0.2914</para><para>Date of
''' Creation : Tue, September 16, 2003</para><para>Software Version : 6.0</para></summary>
<Serializable()> _
Public MustInherit Class GenericProformaSaleInformation
	Inherits GenericWrapper

#Region " Declarations "


	'Member Variable Name(Primary Key/Foreign Key)

#Region " Member Field Variables "

	''' <summary>
	''' Backing fields for the properties below, one per column. The reader routine writes them
	''' directly and does not go through the setters, so loading a row leaves DirtyFields and
	''' AssignmentParams untouched. Until a row is loaded or a setter runs, they hold the .NET
	''' defaults: 0 for numbers, Nothing for strings, False for flags and Date.MinValue for dates.
	''' </summary>
	Private m_SeriesTransID As Integer
	Private m_TerminalNumber As Integer
	''' <summary>
	''' BillDate and Billtime are two independent Date fields. Nothing in this class combines them,
	''' so a caller that wants one moment has to merge the date part of one with the time part of
	''' the other.
	''' </summary>
	Private m_BillDate As Date
	Private m_BillNumber As Integer
	''' <summary>
	''' BNumber is a String while BillNumber above is an Integer; the two are loaded and set
	''' separately, and no code here keeps them in step.
	''' </summary>
	Private m_BNumber As String
	Private m_SeriesName As String
	Private m_Billtime As Date
	''' <summary>
	''' The discount amount and percentage sit side by side with no link between them: setting
	''' Discountpercentage to 10 on a Billamount of 500 leaves Discountamount at its old value
	''' rather than 50.
	''' </summary>
	Private m_Discountamount As Double
	Private m_Discountpercentage As Double
	Private m_Billamount As Double
	Private m_Salesmancode As Integer
	Private m_Username As String
	Private m_Customercode As String
	Private m_Customername As String
	Private m_Doctorcode As Integer
	Private m_Doctorname As String
	Private m_Additionalinformation As String
	Private m_Creditcardnumber As String
	Private m_Creditcardinformation As String
	''' <summary>
	''' Transactionvalidity is held as an Integer, so it can carry any whole number and not only two
	''' states.
	''' </summary>
	Private m_Transactionvalidity As Integer
	Private m_Cancelleddate As Date
	Private m_Address As String
	Private m_Amounttendered As Double
	Private m_OrderID As Integer
	Private m_Cardtype As Integer
	Private m_Couponvalue As Double
	Private m_Margin As Double
	''' <summary>
	''' Usercancelled, Cancelleddate and Cancelledtime are three separate fields; setting one of
	''' them never fills in the others.
	''' </summary>
	Private m_Usercancelled As String
	Private m_Cancelledtime As Date
	Private m_Namemodified As Integer
	''' <summary>
	''' The Rst percentage and amount are stored independently, like the discount pair, and neither
	''' is computed from the other here.
	''' </summary>
	Private m_Rstpercentage As Double
	Private m_Rstamount As Double
	Private m_Deliverytype As Integer
	Private m_Patientname As String
	Private m_Deliveryperson As String
	Private m_Returnbillnumber As String
	Private m_Returnbilldate As Date
	''' <summary>
	''' Two charge slots, each made of a code, an amount and a percentage, are stored as six
	''' unrelated fields. No slot is validated as a whole, so Chargecode1 can be set while
	''' Chargeamount1 stays 0.
	''' </summary>
	Private m_Chargecode1 As String
	Private m_Chargeamount1 As Double
	Private m_Chargepercentage1 As Double
	Private m_Chargecode2 As String
	Private m_Chargeamount2 As Double
	Private m_Chargepercentage2 As Double
	Private m_Servicechargepercentage As Double
	Private m_Servicechargeamount As Double
	Private m_Lastsaledate As Date
	''' <summary>
	''' Totalitems is an Integer count and Totalquantity a Double, so fractional quantities fit only
	''' in the second; neither is recounted from any line items in this class.
	''' </summary>
	Private m_Totalitems As Integer
	Private m_Totalquantity As Double
	Private m_Locationid As Integer
	''' <summary>
	''' ROD is the only Single field, so it keeps roughly seven significant digits where the Double
	''' fields keep about fifteen; a database value of 1234567.89 loaded into it reads back as about
	''' 1234568.
	''' </summary>
	Private m_ROD As Single
	''' <summary>
	''' The four split amounts are independent of Billamount; nothing here checks that, for example,
	''' Splitcashamt 300 plus Splitcardamt 200 equals a Billamount of 500.
	''' </summary>
	Private m_Splitcashamt As Double
	Private m_Splitcardamt As Double
	Private m_Splitcouponamt As Double
	Private m_Splitcreditamt As Double
	Private m_AdjustedReturnValue As Double
	Private m_Totalsavings As Double
	''' <summary>
	''' GrossAmount and TaxAmount are plain stored values; no sum involving Billamount, discounts or
	''' charges is checked or derived from them.
	''' </summary>
	Private m_GrossAmount As Double
	Private m_TaxAmount As Double
	Private m_DueDate As Date
	Private m_OrderNumber As String
	Private m_OrderDate As Date
	Private m_BankCode As Integer
	Private m_OtherCredit As Double
	Private m_OtherDebit As Double
	Private m_TotalFreeQty As Double
	''' <summary>
	''' The first and second sales amount and tax pairs are four unrelated Doubles; neither tax is
	''' computed from its amount here.
	''' </summary>
	Private m_FirstSalesAmount As Double
	Private m_FirstSalesTax As Double
	Private m_SecondSalesAmount As Double
	Private m_SecondSalesTax As Double
	Private m_DivisionCode As String
	''' <summary>
	''' Boolean flags default to False. They also stay False when the matching column is NULL on the
	''' first load of an instance.
	''' </summary>
	Private m_DCProcessedTag As Boolean
	Private m_ProductDiscountAmount As Double
	Private m_IsPickListGen As Boolean
	Private m_CreditNoteAmount As Double
	Private m_DebitNoteAmount As Double
	Private m_StoreCode As Integer
	Private m_CSTType As Integer
	Private m_PrintCount As Integer
	Private m_DeliverySalesRep As Integer
	Private m_IsBatchLocked As Boolean
	Private m_Remarks As String
	Private m_CheckFreeStockInBill As Boolean
	Private m_CheckBatchFreeStock As Boolean
	Private m_AreaCode As Integer
	''' <summary>
	''' ExciseDutyPercentage is an Integer, so it holds whole numbers only. On load, a column value
	''' of 12.5 is converted by Visual Basic rounding to the nearest even integer, which gives 12,
	''' while 13.5 gives 14.
	''' </summary>
	Private m_ExciseDutyPercentage As Integer

	''' <summary>
	''' These last two fields follow the same get, set and load pattern as the rest and are the
	''' final columns read by the reader routine.
	''' </summary>
	Private m_AckConfirmationdate As Date
	Private m_AckConfirmationUser As String

	''' <summary>
	''' Every property has this shape. The getter returns the backing field only while isAffected is
	''' False. Under the same guard, the setter rejects a column that already has an expression
	''' entry, then stores the value and records it for the later write.
	''' </summary>
	Public Property SeriesTransID() As Integer
		Get
			' The flag is tested on each read, not once per instance, so once isAffected is True
			' every getter below throws, even for values that were already loaded.
			If Not (isAffected) Then
				Return m_SeriesTransID
			Else
				' Reading throws instead of returning a default, so a caller cannot mistake a zero
				' for a real SeriesTransID.
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			' The isAffected guard is tested before the expression check, so when both conditions
			' hold the caller gets NoCurrentProformaSaleInformationException, not
			' ExpressionFoundException.
			If Not (isAffected) Then
				' The key is "@param_" followed by the property name, built the same way as the
				' AssignmentParams key below, so one string identifies the column in both maps.
				If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then
					' The exception receives the bare property name without the "@param_" prefix,
					' and the field is left unchanged because the assignment below is skipped.
					Throw New ExpressionFoundException("SeriesTransID")
				Else
					' The field is updated before the two bookkeeping entries, so the getter
					' returns the new value at once.
					m_SeriesTransID = Value
					' The DirtyFields entry carries the bare column name while the
					' AssignmentParams entry below carries the prefixed parameter name, so the two
					' maps are keyed differently for the same column.
					DirtyFields("SeriesTransID") = "SeriesTransID"
					' A Value of 0 is queued like any other, so setting SeriesTransID to 0 still
					' counts as a change for the later write.
					AssignmentParams("@param_SeriesTransID") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Accepts any Integer, including 0 and negatives; no range check is made before the value is
	''' stored and queued, so TerminalNumber = -1 is recorded as -1.
	''' </summary>
	Public Property TerminalNumber() As Integer
		Get
			If Not (isAffected) Then
				' The Integer field is returned exactly as stored; no query runs on a get, so the
				' value reflects the last load or set and not the current database row.
				Return m_TerminalNumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_TerminalNumber")) Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields("TerminalNumber") = "TerminalNumber"
					AssignmentParams("@param_TerminalNumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stores the whole Date value including any time part; assigning the current date and time
	''' keeps the hours and minutes here even though Billtime holds a time separately.
	''' </summary>
	Public Property BillDate() As Date
		Get
			If Not (isAffected) Then
				Return m_BillDate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_BillDate")) Then
					Throw New ExpressionFoundException("BillDate")
				Else
					m_BillDate = Value
					DirtyFields("BillDate") = "BillDate"
					AssignmentParams("@param_BillDate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	Public Property BillNumber() As Integer
		Get
			If Not (isAffected) Then
				Return m_BillNumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_BillNumber")) Then
					Throw New ExpressionFoundException("BillNumber")
				Else
					m_BillNumber = Value
					DirtyFields("BillNumber") = "BillNumber"
					AssignmentParams("@param_BillNumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Nothing is accepted and queued as given. No trimming or length check is applied, so a value
	''' longer than the column is held here without complaint.
	''' </summary>
	Public Property BNumber() As String
		Get
			If Not (isAffected) Then
				Return m_BNumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_BNumber")) Then
					Throw New ExpressionFoundException("BNumber")
				Else
					m_BNumber = Value
					DirtyFields("BNumber") = "BNumber"
					AssignmentParams("@param_BNumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of SeriesTransID: changing one does not update the other, so a caller that
	''' changes the series has to set both if they are to stay consistent.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not (isAffected) Then
				Return m_SeriesName
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_SeriesName")) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Holds a full Date. The date part of whatever is assigned is stored and queued along with the
	''' time.
	''' </summary>
	Public Property Billtime() As Date
		Get
			If Not (isAffected) Then
				Return m_Billtime
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Billtime")) Then
					Throw New ExpressionFoundException("Billtime")
				Else
					m_Billtime = Value
					DirtyFields("Billtime") = "Billtime"
					AssignmentParams("@param_Billtime") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' No relation to Billamount is enforced; a discount of 600 on a Billamount of 500 is stored
	''' and queued unchanged.
	''' </summary>
	Public Property Discountamount() As Double
		Get
			If Not (isAffected) Then
				Return m_Discountamount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Discountamount")) Then
					Throw New ExpressionFoundException("Discountamount")
				Else
					m_Discountamount = Value
					DirtyFields("Discountamount") = "Discountamount"
					AssignmentParams("@param_Discountamount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Double with no range check, so 150 or -5 is stored as given; the percentage is not applied
	''' to any amount in this class.
	''' </summary>
	Public Property Discountpercentage() As Double
		Get
			If Not (isAffected) Then
				Return m_Discountpercentage
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Discountpercentage")) Then
					Throw New ExpressionFoundException("Discountpercentage")
				Else
					m_Discountpercentage = Value
					DirtyFields("Discountpercentage") = "Discountpercentage"
					AssignmentParams("@param_Discountpercentage") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Setting Billamount does not recompute discounts, charges or taxes. Each of those has its own
	''' property and has to be set separately if it depends on the total.
	''' </summary>
	Public Property Billamount() As Double
		Get
			If Not (isAffected) Then
				Return m_Billamount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Billamount")) Then
					Throw New ExpressionFoundException("Billamount")
				Else
					m_Billamount = Value
					DirtyFields("Billamount") = "Billamount"
					AssignmentParams("@param_Billamount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code, unlike Customercode, which is a String. The loader converts the column with
	''' CType, so a numeric column holding 7.5 would load as 8 by rounding to even.
	''' </summary>
	Public Property Salesmancode() As Integer
		Get
			If Not (isAffected) Then
				Return m_Salesmancode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Salesmancode")) Then
					Throw New ExpressionFoundException("Salesmancode")
				Else
					m_Salesmancode = Value
					DirtyFields("Salesmancode") = "Salesmancode"
					AssignmentParams("@param_Salesmancode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored exactly as given, including surrounding spaces; no lookup against any user list
	''' happens in this class.
	''' </summary>
	Public Property Username() As String
		Get
			If Not (isAffected) Then
				Return m_Username
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Username")) Then
					Throw New ExpressionFoundException("Username")
				Else
					m_Username = Value
					DirtyFields("Username") = "Username"
					AssignmentParams("@param_Username") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String code, so leading zeros survive: "007" stays "007" here, where an Integer field
	''' would hold 7.
	''' </summary>
	Public Property Customercode() As String
		Get
			If Not (isAffected) Then
				Return m_Customercode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Customercode")) Then
					Throw New ExpressionFoundException("Customercode")
				Else
					m_Customercode = Value
					DirtyFields("Customercode") = "Customercode"
					AssignmentParams("@param_Customercode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Not tied to Customercode: changing the code leaves the name as it was, and the reverse also
	''' holds.
	''' </summary>
	Public Property Customername() As String
		Get
			If Not (isAffected) Then
				Return m_Customername
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Customername")) Then
					Throw New ExpressionFoundException("Customername")
				Else
					m_Customername = Value
					DirtyFields("Customername") = "Customername"
					AssignmentParams("@param_Customername") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The getter returns 0 both when the column was loaded as 0 and when it was NULL on a fresh
	''' instance, because a NULL column leaves the field at its default.
	''' </summary>
	Public Property Doctorcode() As Integer
		Get
			If Not (isAffected) Then
				Return m_Doctorcode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Doctorcode")) Then
					Throw New ExpressionFoundException("Doctorcode")
				Else
					m_Doctorcode = Value
					DirtyFields("Doctorcode") = "Doctorcode"
					AssignmentParams("@param_Doctorcode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Set and loaded independently of Doctorcode, so the name and code may describe different
	''' entries if only one is changed.
	''' </summary>
	Public Property Doctorname() As String
		Get
			If Not (isAffected) Then
				Return m_Doctorname
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Doctorname")) Then
					Throw New ExpressionFoundException("Doctorname")
				Else
					m_Doctorname = Value
					DirtyFields("Doctorname") = "Doctorname"
					AssignmentParams("@param_Doctorname") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Any text is accepted. A later load overwrites it only if that row's column is not NULL;
	''' otherwise the earlier text remains.
	''' </summary>
	Public Property Additionalinformation() As String
		Get
			If Not (isAffected) Then
				Return m_Additionalinformation
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Additionalinformation")) Then
					Throw New ExpressionFoundException("Additionalinformation")
				Else
					m_Additionalinformation = Value
					DirtyFields("Additionalinformation") = "Additionalinformation"
					AssignmentParams("@param_Additionalinformation") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Kept as a String, so separators such as spaces or dashes are stored as typed, and no digit
	''' or length check is made here.
	''' </summary>
	Public Property Creditcardnumber() As String
		Get
			If Not (isAffected) Then
				Return m_Creditcardnumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Creditcardnumber")) Then
					Throw New ExpressionFoundException("Creditcardnumber")
				Else
					m_Creditcardnumber = Value
					DirtyFields("Creditcardnumber") = "Creditcardnumber"
					AssignmentParams("@param_Creditcardnumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A free-text companion to Creditcardnumber; the two are stored and queued separately and
	''' never compared.
	''' </summary>
	Public Property Creditcardinformation() As String
		Get
			If Not (isAffected) Then
				Return m_Creditcardinformation
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Creditcardinformation")) Then
					Throw New ExpressionFoundException("Creditcardinformation")
				Else
					m_Creditcardinformation = Value
					DirtyFields("Creditcardinformation") = "Creditcardinformation"
					AssignmentParams("@param_Creditcardinformation") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer rather than a Boolean. The loader's CType also turns a Boolean column into an
	''' Integer, with True becoming -1 and False 0 under Visual Basic conversion rules.
	''' </summary>
	Public Property Transactionvalidity() As Integer
		Get
			If Not (isAffected) Then
				Return m_Transactionvalidity
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Transactionvalidity")) Then
					Throw New ExpressionFoundException("Transactionvalidity")
				Else
					m_Transactionvalidity = Value
					DirtyFields("Transactionvalidity") = "Transactionvalidity"
					AssignmentParams("@param_Transactionvalidity") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' When never set and NULL in the row, this reads back as Date.MinValue. Callers have to treat
	''' that value as "no date" themselves, since this class has no nullable form.
	''' </summary>
	Public Property Cancelleddate() As Date
		Get
			If Not (isAffected) Then
				Return m_Cancelleddate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Cancelleddate")) Then
					Throw New ExpressionFoundException("Cancelleddate")
				Else
					m_Cancelleddate = Value
					DirtyFields("Cancelleddate") = "Cancelleddate"
					AssignmentParams("@param_Cancelleddate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A single String, so multi-line addresses keep whatever line breaks the caller supplies.
	''' </summary>
	Public Property Address() As String
		Get
			If Not (isAffected) Then
				Return m_Address
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Address")) Then
					Throw New ExpressionFoundException("Address")
				Else
					m_Address = Value
					DirtyFields("Address") = "Address"
					AssignmentParams("@param_Address") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of Billamount; any change due is not derived here, so tendering 1000 against a
	''' bill of 850 stores only 1000.
	''' </summary>
	Public Property Amounttendered() As Double
		Get
			If Not (isAffected) Then
				Return m_Amounttendered
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Amounttendered")) Then
					Throw New ExpressionFoundException("Amounttendered")
				Else
					m_Amounttendered = Value
					DirtyFields("Amounttendered") = "Amounttendered"
					AssignmentParams("@param_Amounttendered") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer, while OrderNumber is a String and OrderDate a Date; the three are set and loaded
	''' independently.
	''' </summary>
	Public Property OrderID() As Integer
		Get
			If Not (isAffected) Then
				Return m_OrderID
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_OrderID")) Then
					Throw New ExpressionFoundException("OrderID")
				Else
					m_OrderID = Value
					DirtyFields("OrderID") = "OrderID"
					AssignmentParams("@param_OrderID") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code with no enumeration check; any value, including 0, is stored and queued.
	''' </summary>
	Public Property Cardtype() As Integer
		Get
			If Not (isAffected) Then
				Return m_Cardtype
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Cardtype")) Then
					Throw New ExpressionFoundException("Cardtype")
				Else
					m_Cardtype = Value
					DirtyFields("Cardtype") = "Cardtype"
					AssignmentParams("@param_Cardtype") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from Splitcouponamt; setting either one leaves the other unchanged.
	''' </summary>
	Public Property Couponvalue() As Double
		Get
			If Not (isAffected) Then
				Return m_Couponvalue
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Couponvalue")) Then
					Throw New ExpressionFoundException("Couponvalue")
				Else
					m_Couponvalue = Value
					DirtyFields("Couponvalue") = "Couponvalue"
					AssignmentParams("@param_Couponvalue") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Double that is only stored and queued here; nothing in this class computes it from the
	''' amounts.
	''' </summary>
	Public Property Margin() As Double
		Get
			If Not (isAffected) Then
				Return m_Margin
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Margin")) Then
					Throw New ExpressionFoundException("Margin")
				Else
					m_Margin = Value
					DirtyFields("Margin") = "Margin"
					AssignmentParams("@param_Margin") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String like Username, so either can hold the same text; no comparison between them is
	''' made.
	''' </summary>
	Public Property Usercancelled() As String
		Get
			If Not (isAffected) Then
				Return m_Usercancelled
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Usercancelled")) Then
					Throw New ExpressionFoundException("Usercancelled")
				Else
					m_Usercancelled = Value
					DirtyFields("Usercancelled") = "Usercancelled"
					AssignmentParams("@param_Usercancelled") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Like Billtime, this keeps the date part of the assigned value as well as its time.
	''' </summary>
	Public Property Cancelledtime() As Date
		Get
			If Not (isAffected) Then
				Return m_Cancelledtime
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Cancelledtime")) Then
					Throw New ExpressionFoundException("Cancelledtime")
				Else
					m_Cancelledtime = Value
					DirtyFields("Cancelledtime") = "Cancelledtime"
					AssignmentParams("@param_Cancelledtime") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Held as an Integer, so any number can be stored, not only 0 and 1.
	''' </summary>
	Public Property Namemodified() As Integer
		Get
			If Not (isAffected) Then
				Return m_Namemodified
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Namemodified")) Then
					Throw New ExpressionFoundException("Namemodified")
				Else
					' No comparison with the old value is made, so assigning the value
					' Namemodified already holds still marks it dirty and queues it again.
					m_Namemodified = Value
					DirtyFields("Namemodified") = "Namemodified"
					AssignmentParams("@param_Namemodified") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Not applied to anything here: a percentage of 4 on an amount of 1000 does not set Rstamount
	''' to 40.
	''' </summary>
	Public Property Rstpercentage() As Double
		Get
			If Not (isAffected) Then
				Return m_Rstpercentage
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Rstpercentage")) Then
					Throw New ExpressionFoundException("Rstpercentage")
				Else
					m_Rstpercentage = Value
					DirtyFields("Rstpercentage") = "Rstpercentage"
					AssignmentParams("@param_Rstpercentage") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given; it is not derived from Rstpercentage, and setting it does not update the
	''' percentage.
	''' </summary>
	Public Property Rstamount() As Double
		Get
			If Not (isAffected) Then
				Return m_Rstamount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Rstamount")) Then
					Throw New ExpressionFoundException("Rstamount")
				Else
					m_Rstamount = Value
					DirtyFields("Rstamount") = "Rstamount"
					AssignmentParams("@param_Rstamount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code with no range check; the loader fills it by CType, which rounds a fractional
	''' numeric column to the nearest even integer.
	''' </summary>
	Public Property Deliverytype() As Integer
		Get
			If Not (isAffected) Then
				Return m_Deliverytype
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Deliverytype")) Then
					Throw New ExpressionFoundException("Deliverytype")
				Else
					m_Deliverytype = Value
					DirtyFields("Deliverytype") = "Deliverytype"
					AssignmentParams("@param_Deliverytype") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Kept apart from Customername, so a sale can carry different customer and patient names.
	''' </summary>
	Public Property Patientname() As String
		Get
			If Not (isAffected) Then
				Return m_Patientname
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Patientname")) Then
					Throw New ExpressionFoundException("Patientname")
				Else
					m_Patientname = Value
					DirtyFields("Patientname") = "Patientname"
					AssignmentParams("@param_Patientname") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String name, while DeliverySalesRep is an Integer code; the two are never linked here.
	''' </summary>
	Public Property Deliveryperson() As String
		Get
			If Not (isAffected) Then
				Return m_Deliveryperson
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Deliveryperson")) Then
					Throw New ExpressionFoundException("Deliveryperson")
				Else
					m_Deliveryperson = Value
					DirtyFields("Deliveryperson") = "Deliveryperson"
					AssignmentParams("@param_Deliveryperson") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String, unlike BillNumber, which is an Integer, so a value such as "A-12" is stored as
	''' typed.
	''' </summary>
	Public Property Returnbillnumber() As String
		Get
			If Not (isAffected) Then
				Return m_Returnbillnumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Returnbillnumber")) Then
					Throw New ExpressionFoundException("Returnbillnumber")
				Else
					m_Returnbillnumber = Value
					DirtyFields("Returnbillnumber") = "Returnbillnumber"
					AssignmentParams("@param_Returnbillnumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Defaults to Date.MinValue when neither set nor loaded, just like the other Date properties.
	''' </summary>
	Public Property Returnbilldate() As Date
		Get
			If Not (isAffected) Then
				Return m_Returnbilldate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Returnbilldate")) Then
					Throw New ExpressionFoundException("Returnbilldate")
				Else
					m_Returnbilldate = Value
					DirtyFields("Returnbilldate") = "Returnbilldate"
					AssignmentParams("@param_Returnbilldate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The first charge slot's code; setting it does not look up or fill the matching amount or
	''' percentage.
	''' </summary>
	Public Property Chargecode1() As String
		Get
			If Not (isAffected) Then
				Return m_Chargecode1
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargecode1")) Then
					Throw New ExpressionFoundException("Chargecode1")
				Else
					m_Chargecode1 = Value
					DirtyFields("Chargecode1") = "Chargecode1"
					AssignmentParams("@param_Chargecode1") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' No relation to Chargepercentage1 is kept: setting this to 50 on a Billamount of 1000 leaves
	''' the percentage at its earlier value rather than 5.
	''' </summary>
	Public Property Chargeamount1() As Double
		Get
			If Not (isAffected) Then
				Return m_Chargeamount1
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargeamount1")) Then
					Throw New ExpressionFoundException("Chargeamount1")
				Else
					m_Chargeamount1 = Value
					DirtyFields("Chargeamount1") = "Chargeamount1"
					AssignmentParams("@param_Chargeamount1") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Any Double is stored, including negatives and values over 100; the percentage is not applied
	''' here.
	''' </summary>
	Public Property Chargepercentage1() As Double
		Get
			If Not (isAffected) Then
				Return m_Chargepercentage1
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargepercentage1")) Then
					Throw New ExpressionFoundException("Chargepercentage1")
				Else
					m_Chargepercentage1 = Value
					DirtyFields("Chargepercentage1") = "Chargepercentage1"
					AssignmentParams("@param_Chargepercentage1") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The second charge slot's code; it behaves exactly like Chargecode1 and is unrelated to it.
	''' </summary>
	Public Property Chargecode2() As String
		Get
			If Not (isAffected) Then
				Return m_Chargecode2
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargecode2")) Then
					Throw New ExpressionFoundException("Chargecode2")
				Else
					m_Chargecode2 = Value
					DirtyFields("Chargecode2") = "Chargecode2"
					AssignmentParams("@param_Chargecode2") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of Chargeamount1; no total of the two slots is computed in this class.
	''' </summary>
	Public Property Chargeamount2() As Double
		Get
			If Not (isAffected) Then
				Return m_Chargeamount2
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargeamount2")) Then
					Throw New ExpressionFoundException("Chargeamount2")
				Else
					m_Chargeamount2 = Value
					DirtyFields("Chargeamount2") = "Chargeamount2"
					AssignmentParams("@param_Chargeamount2") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored and queued as given; a value of 0 is still recorded as a change.
	''' </summary>
	Public Property Chargepercentage2() As Double
		Get
			If Not (isAffected) Then
				Return m_Chargepercentage2
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Chargepercentage2")) Then
					Throw New ExpressionFoundException("Chargepercentage2")
				Else
					m_Chargepercentage2 = Value
					DirtyFields("Chargepercentage2") = "Chargepercentage2"
					AssignmentParams("@param_Chargepercentage2") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of Servicechargeamount; with a percentage of 10 on 200, the amount is not set to
	''' 20 here.
	''' </summary>
	Public Property Servicechargepercentage() As Double
		Get
			If Not (isAffected) Then
				Return m_Servicechargepercentage
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Servicechargepercentage")) Then
					Throw New ExpressionFoundException("Servicechargepercentage")
				Else
					m_Servicechargepercentage = Value
					DirtyFields("Servicechargepercentage") = "Servicechargepercentage"
					AssignmentParams("@param_Servicechargepercentage") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The stored amount is not recomputed when Servicechargepercentage or Billamount changes.
	''' </summary>
	Public Property Servicechargeamount() As Double
		Get
			If Not (isAffected) Then
				Return m_Servicechargeamount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Servicechargeamount")) Then
					Throw New ExpressionFoundException("Servicechargeamount")
				Else
					m_Servicechargeamount = Value
					DirtyFields("Servicechargeamount") = "Servicechargeamount"
					AssignmentParams("@param_Servicechargeamount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A plain Date holder; nothing here compares it with BillDate.
	''' </summary>
	Public Property Lastsaledate() As Date
		Get
			If Not (isAffected) Then
				Return m_Lastsaledate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Lastsaledate")) Then
					Throw New ExpressionFoundException("Lastsaledate")
				Else
					m_Lastsaledate = Value
					DirtyFields("Lastsaledate") = "Lastsaledate"
					AssignmentParams("@param_Lastsaledate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer count; assigning it does not touch Totalquantity or TotalFreeQty.
	''' </summary>
	Public Property Totalitems() As Integer
		Get
			If Not (isAffected) Then
				Return m_Totalitems
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Totalitems")) Then
					Throw New ExpressionFoundException("Totalitems")
				Else
					m_Totalitems = Value
					DirtyFields("Totalitems") = "Totalitems"
					AssignmentParams("@param_Totalitems") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Double, so quantities such as 2.5 fit here, while Totalitems holds only whole numbers.
	''' </summary>
	Public Property Totalquantity() As Double
		Get
			If Not (isAffected) Then
				Return m_Totalquantity
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Totalquantity")) Then
					Throw New ExpressionFoundException("Totalquantity")
				Else
					m_Totalquantity = Value
					DirtyFields("Totalquantity") = "Totalquantity"
					AssignmentParams("@param_Totalquantity") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer identifier, kept separately from StoreCode and AreaCode.
	''' </summary>
	Public Property Locationid() As Integer
		Get
			If Not (isAffected) Then
				Return m_Locationid
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Locationid")) Then
					Throw New ExpressionFoundException("Locationid")
				Else
					m_Locationid = Value
					DirtyFields("Locationid") = "Locationid"
					AssignmentParams("@param_Locationid") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The setter takes a Single, so a Double argument is narrowed before storage; 0.1 becomes the
	''' nearest Single, about 0.100000001 when widened back.
	''' </summary>
	Public Property ROD() As Single
		Get
			If Not (isAffected) Then
				Return m_ROD
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Single)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_ROD")) Then
					Throw New ExpressionFoundException("ROD")
				Else
					m_ROD = Value
					DirtyFields("ROD") = "ROD"
					AssignmentParams("@param_ROD") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' One of four split amounts. Nothing checks them against each other or against Billamount.
	''' </summary>
	Public Property Splitcashamt() As Double
		Get
			If Not (isAffected) Then
				Return m_Splitcashamt
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Splitcashamt")) Then
					Throw New ExpressionFoundException("Splitcashamt")
				Else
					m_Splitcashamt = Value
					DirtyFields("Splitcashamt") = "Splitcashamt"
					AssignmentParams("@param_Splitcashamt") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given; a card split of 0 is still queued when assigned.
	''' </summary>
	Public Property Splitcardamt() As Double
		Get
			If Not (isAffected) Then
				Return m_Splitcardamt
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Splitcardamt")) Then
					Throw New ExpressionFoundException("Splitcardamt")
				Else
					m_Splitcardamt = Value
					DirtyFields("Splitcardamt") = "Splitcardamt"
					AssignmentParams("@param_Splitcardamt") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from Couponvalue; the two can differ and neither is derived from the other.
	''' </summary>
	Public Property Splitcouponamt() As Double
		Get
			If Not (isAffected) Then
				Return m_Splitcouponamt
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Splitcouponamt")) Then
					Throw New ExpressionFoundException("Splitcouponamt")
				Else
					m_Splitcouponamt = Value
					DirtyFields("Splitcouponamt") = "Splitcouponamt"
					AssignmentParams("@param_Splitcouponamt") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Negative values are accepted; no sign check is made on any split amount.
	''' </summary>
	Public Property Splitcreditamt() As Double
		Get
			If Not (isAffected) Then
				Return m_Splitcreditamt
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Splitcreditamt")) Then
					Throw New ExpressionFoundException("Splitcreditamt")
				Else
					m_Splitcreditamt = Value
					DirtyFields("Splitcreditamt") = "Splitcreditamt"
					AssignmentParams("@param_Splitcreditamt") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A stored Double only; it is not calculated from the return bill fields.
	''' </summary>
	Public Property AdjustedReturnValue() As Double
		Get
			If Not (isAffected) Then
				Return m_AdjustedReturnValue
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_AdjustedReturnValue")) Then
					Throw New ExpressionFoundException("AdjustedReturnValue")
				Else
					m_AdjustedReturnValue = Value
					DirtyFields("AdjustedReturnValue") = "AdjustedReturnValue"
					AssignmentParams("@param_AdjustedReturnValue") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Not summed from the discount fields; it holds whatever was set or loaded.
	''' </summary>
	Public Property Totalsavings() As Double
		Get
			If Not (isAffected) Then
				Return m_Totalsavings
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Totalsavings")) Then
					Throw New ExpressionFoundException("Totalsavings")
				Else
					m_Totalsavings = Value
					DirtyFields("Totalsavings") = "Totalsavings"
					AssignmentParams("@param_Totalsavings") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' No check ties GrossAmount to Billamount or TaxAmount; setting it leaves both unchanged.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_GrossAmount")) Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_GrossAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of FirstSalesTax and SecondSalesTax; it is not their sum unless a caller makes
	''' it so.
	''' </summary>
	Public Property TaxAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_TaxAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_TaxAmount")) Then
					Throw New ExpressionFoundException("TaxAmount")
				Else
					m_TaxAmount = Value
					DirtyFields("TaxAmount") = "TaxAmount"
					AssignmentParams("@param_TaxAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Not derived from BillDate; a DueDate earlier than BillDate is stored without complaint.
	''' </summary>
	Public Property DueDate() As Date
		Get
			If Not (isAffected) Then
				Return m_DueDate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_DueDate")) Then
					Throw New ExpressionFoundException("DueDate")
				Else
					m_DueDate = Value
					DirtyFields("DueDate") = "DueDate"
					AssignmentParams("@param_DueDate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String, so an order number such as "PO-0042" is kept with its letters and leading zeros.
	''' </summary>
	Public Property OrderNumber() As String
		Get
			If Not (isAffected) Then
				Return m_OrderNumber
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_OrderNumber")) Then
					Throw New ExpressionFoundException("OrderNumber")
				Else
					m_OrderNumber = Value
					DirtyFields("OrderNumber") = "OrderNumber"
					AssignmentParams("@param_OrderNumber") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A full Date, stored separately from OrderID and OrderNumber.
	''' </summary>
	Public Property OrderDate() As Date
		Get
			If Not (isAffected) Then
				Return m_OrderDate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_OrderDate")) Then
					Throw New ExpressionFoundException("OrderDate")
				Else
					m_OrderDate = Value
					DirtyFields("OrderDate") = "OrderDate"
					AssignmentParams("@param_OrderDate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code; 0 is both the default and a valid stored value, so the getter cannot tell
	''' "not set" from zero.
	''' </summary>
	Public Property BankCode() As Integer
		Get
			If Not (isAffected) Then
				Return m_BankCode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_BankCode")) Then
					Throw New ExpressionFoundException("BankCode")
				Else
					m_BankCode = Value
					DirtyFields("BankCode") = "BankCode"
					AssignmentParams("@param_BankCode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' OtherCredit and OtherDebit are separate Doubles and are never netted against each other
	''' here.
	''' </summary>
	Public Property OtherCredit() As Double
		Get
			If Not (isAffected) Then
				Return m_OtherCredit
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_OtherCredit")) Then
					Throw New ExpressionFoundException("OtherCredit")
				Else
					m_OtherCredit = Value
					DirtyFields("OtherCredit") = "OtherCredit"
					AssignmentParams("@param_OtherCredit") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored and queued as given, independent of OtherCredit.
	''' </summary>
	Public Property OtherDebit() As Double
		Get
			If Not (isAffected) Then
				Return m_OtherDebit
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_OtherDebit")) Then
					Throw New ExpressionFoundException("OtherDebit")
				Else
					m_OtherDebit = Value
					DirtyFields("OtherDebit") = "OtherDebit"
					AssignmentParams("@param_OtherDebit") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Double, separate from Totalquantity; free quantity is not added into or subtracted from
	''' it.
	''' </summary>
	Public Property TotalFreeQty() As Double
		Get
			If Not (isAffected) Then
				Return m_TotalFreeQty
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_TotalFreeQty")) Then
					Throw New ExpressionFoundException("TotalFreeQty")
				Else
					m_TotalFreeQty = Value
					DirtyFields("TotalFreeQty") = "TotalFreeQty"
					AssignmentParams("@param_TotalFreeQty") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The first sales amount; its tax is the separate FirstSalesTax property and is not computed
	''' here.
	''' </summary>
	Public Property FirstSalesAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_FirstSalesAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_FirstSalesAmount")) Then
					Throw New ExpressionFoundException("FirstSalesAmount")
				Else
					m_FirstSalesAmount = Value
					DirtyFields("FirstSalesAmount") = "FirstSalesAmount"
					AssignmentParams("@param_FirstSalesAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Not derived from FirstSalesAmount; an amount of 1000 with tax set to 0 stays that way.
	''' </summary>
	Public Property FirstSalesTax() As Double
		Get
			If Not (isAffected) Then
				Return m_FirstSalesTax
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_FirstSalesTax")) Then
					Throw New ExpressionFoundException("FirstSalesTax")
				Else
					m_FirstSalesTax = Value
					DirtyFields("FirstSalesTax") = "FirstSalesTax"
					AssignmentParams("@param_FirstSalesTax") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The second sales amount, with the same independence from its tax as the first pair.
	''' </summary>
	Public Property SecondSalesAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_SecondSalesAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_SecondSalesAmount")) Then
					Throw New ExpressionFoundException("SecondSalesAmount")
				Else
					m_SecondSalesAmount = Value
					DirtyFields("SecondSalesAmount") = "SecondSalesAmount"
					AssignmentParams("@param_SecondSalesAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given, with no link to SecondSalesAmount or TaxAmount.
	''' </summary>
	Public Property SecondSalesTax() As Double
		Get
			If Not (isAffected) Then
				Return m_SecondSalesTax
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_SecondSalesTax")) Then
					Throw New ExpressionFoundException("SecondSalesTax")
				Else
					m_SecondSalesTax = Value
					DirtyFields("SecondSalesTax") = "SecondSalesTax"
					AssignmentParams("@param_SecondSalesTax") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A String code, so values such as "01" keep their leading zero.
	''' </summary>
	Public Property DivisionCode() As String
		Get
			If Not (isAffected) Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_DivisionCode")) Then
					Throw New ExpressionFoundException("DivisionCode")
				Else
					m_DivisionCode = Value
					DirtyFields("DivisionCode") = "DivisionCode"
					AssignmentParams("@param_DivisionCode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Boolean flag; the loader converts a numeric column so that any nonzero value loads as
	''' True.
	''' </summary>
	Public Property DCProcessedTag() As Boolean
		Get
			If Not (isAffected) Then
				Return m_DCProcessedTag
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_DCProcessedTag")) Then
					Throw New ExpressionFoundException("DCProcessedTag")
				Else
					m_DCProcessedTag = Value
					DirtyFields("DCProcessedTag") = "DCProcessedTag"
					AssignmentParams("@param_DCProcessedTag") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from Discountamount; setting one does not change the other.
	''' </summary>
	Public Property ProductDiscountAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_ProductDiscountAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_ProductDiscountAmount")) Then
					Throw New ExpressionFoundException("ProductDiscountAmount")
				Else
					m_ProductDiscountAmount = Value
					DirtyFields("ProductDiscountAmount") = "ProductDiscountAmount"
					AssignmentParams("@param_ProductDiscountAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Only a stored flag; setting it does not generate anything from within this class.
	''' </summary>
	Public Property IsPickListGen() As Boolean
		Get
			If Not (isAffected) Then
				Return m_IsPickListGen
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_IsPickListGen")) Then
					Throw New ExpressionFoundException("IsPickListGen")
				Else
					m_IsPickListGen = Value
					DirtyFields("IsPickListGen") = "IsPickListGen"
					AssignmentParams("@param_IsPickListGen") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Kept apart from DebitNoteAmount, with no netting between them.
	''' </summary>
	Public Property CreditNoteAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_CreditNoteAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_CreditNoteAmount")) Then
					Throw New ExpressionFoundException("CreditNoteAmount")
				Else
					m_CreditNoteAmount = Value
					DirtyFields("CreditNoteAmount") = "CreditNoteAmount"
					AssignmentParams("@param_CreditNoteAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored and queued as given, independent of CreditNoteAmount.
	''' </summary>
	Public Property DebitNoteAmount() As Double
		Get
			If Not (isAffected) Then
				Return m_DebitNoteAmount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_DebitNoteAmount")) Then
					Throw New ExpressionFoundException("DebitNoteAmount")
				Else
					m_DebitNoteAmount = Value
					DirtyFields("DebitNoteAmount") = "DebitNoteAmount"
					AssignmentParams("@param_DebitNoteAmount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code, set and loaded independently of Locationid.
	''' </summary>
	Public Property StoreCode() As Integer
		Get
			If Not (isAffected) Then
				Return m_StoreCode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_StoreCode")) Then
					Throw New ExpressionFoundException("StoreCode")
				Else
					m_StoreCode = Value
					DirtyFields("StoreCode") = "StoreCode"
					AssignmentParams("@param_StoreCode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code with no check against a fixed set of values.
	''' </summary>
	Public Property CSTType() As Integer
		Get
			If Not (isAffected) Then
				Return m_CSTType
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_CSTType")) Then
					Throw New ExpressionFoundException("CSTType")
				Else
					m_CSTType = Value
					DirtyFields("CSTType") = "CSTType"
					AssignmentParams("@param_CSTType") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The setter does not increment; it stores the absolute number given, so a caller that reads 2
	''' and assigns PrintCount + 1 queues 3.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If Not (isAffected) Then
				Return m_PrintCount
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_PrintCount")) Then
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = Value
					DirtyFields("PrintCount") = "PrintCount"
					AssignmentParams("@param_PrintCount") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer, unlike Deliveryperson, which is a String name.
	''' </summary>
	Public Property DeliverySalesRep() As Integer
		Get
			If Not (isAffected) Then
				Return m_DeliverySalesRep
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_DeliverySalesRep")) Then
					Throw New ExpressionFoundException("DeliverySalesRep")
				Else
					m_DeliverySalesRep = Value
					DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
					AssignmentParams("@param_DeliverySalesRep") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Only a stored flag; setting it to True does not lock anything from within this class.
	''' </summary>
	Public Property IsBatchLocked() As Boolean
		Get
			If Not (isAffected) Then
				Return m_IsBatchLocked
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_IsBatchLocked")) Then
					Throw New ExpressionFoundException("IsBatchLocked")
				Else
					m_IsBatchLocked = Value
					DirtyFields("IsBatchLocked") = "IsBatchLocked"
					AssignmentParams("@param_IsBatchLocked") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Free text with no length check; a NULL column keeps the previous value on reload.
	''' </summary>
	Public Property Remarks() As String
		Get
			If Not (isAffected) Then
				Return m_Remarks
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_Remarks")) Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields("Remarks") = "Remarks"
					AssignmentParams("@param_Remarks") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Boolean flag that is only stored and queued; no stock checking happens in this class.
	''' </summary>
	Public Property CheckFreeStockInBill() As Boolean
		Get
			If Not (isAffected) Then
				Return m_CheckFreeStockInBill
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_CheckFreeStockInBill")) Then
					Throw New ExpressionFoundException("CheckFreeStockInBill")
				Else
					m_CheckFreeStockInBill = Value
					DirtyFields("CheckFreeStockInBill") = "CheckFreeStockInBill"
					AssignmentParams("@param_CheckFreeStockInBill") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of CheckFreeStockInBill; either flag can be set without the other.
	''' </summary>
	Public Property CheckBatchFreeStock() As Boolean
		Get
			If Not (isAffected) Then
				Return m_CheckBatchFreeStock
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_CheckBatchFreeStock")) Then
					Throw New ExpressionFoundException("CheckBatchFreeStock")
				Else
					m_CheckBatchFreeStock = Value
					DirtyFields("CheckBatchFreeStock") = "CheckBatchFreeStock"
					AssignmentParams("@param_CheckBatchFreeStock") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer code kept separately from Locationid and StoreCode.
	''' </summary>
	Public Property AreaCode() As Integer
		Get
			If Not (isAffected) Then
				Return m_AreaCode
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_AreaCode")) Then
					Throw New ExpressionFoundException("AreaCode")
				Else
					m_AreaCode = Value
					DirtyFields("AreaCode") = "AreaCode"
					AssignmentParams("@param_AreaCode") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Only whole numbers can be held, so a caller with a percentage of 12.5 has to decide on
	''' rounding before assigning.
	''' </summary>
	Public Property ExciseDutyPercentage() As Integer
		Get
			If Not (isAffected) Then
				Return m_ExciseDutyPercentage
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_ExciseDutyPercentage")) Then
					Throw New ExpressionFoundException("ExciseDutyPercentage")
				Else
					m_ExciseDutyPercentage = Value
					DirtyFields("ExciseDutyPercentage") = "ExciseDutyPercentage"
					AssignmentParams("@param_ExciseDutyPercentage") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' A Date that defaults to Date.MinValue, and is not linked to AckConfirmationUser.
	''' </summary>
	Public Property AckConfirmationdate() As Date
		Get
			If Not (isAffected) Then
				Return m_AckConfirmationdate
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_AckConfirmationdate")) Then
					Throw New ExpressionFoundException("AckConfirmationdate")
				Else
					m_AckConfirmationdate = Value
					DirtyFields("AckConfirmationdate") = "AckConfirmationdate"
					AssignmentParams("@param_AckConfirmationdate") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as given; setting it does not fill in AckConfirmationdate.
	''' </summary>
	Public Property AckConfirmationUser() As String
		Get
			If Not (isAffected) Then
				Return m_AckConfirmationUser
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not (isAffected) Then
				If (ExpressionParams.ContainsKey("@param_AckConfirmationUser")) Then
					Throw New ExpressionFoundException("AckConfirmationUser")
				Else
					m_AckConfirmationUser = Value
					DirtyFields("AckConfirmationUser") = "AckConfirmationUser"
					AssignmentParams("@param_AckConfirmationUser") = Value
					'values changed
				End If
			Else
				Throw New NoCurrentProformaSaleInformationException
			End If
		End Set
	End Property


#End Region

#End Region

#Region " Constructor "

	''' <summary>Initializes the wrapper for the ProformaSaleInformation table using the given connection and optional transaction.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Table is assigned only after MyBase.New returns, so any work the base constructor does
		' happens before this class names its table.
		MyBase.new(Connection, Transaction)
		' Fixes the table name used by this wrapper, so every instance of a derived class
		' addresses ProformaSaleInformation.
		Table = "ProformaSaleInformation"
	End Sub

	''' <summary> Use this constructor <Br/>
	''' - When wanting to access existing records of the table that match the condition
	''' - delete existing class instances</summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Passes the condition text and the locking choice to the base unchanged; when omitted,
		' IsLockRequired is False and Transaction is Nothing.
		MyBase.new(Condition, Connection, Transaction, IsLockRequired)
		' The same ordering as the other constructor applies: the table name is set after the base
		' has received the condition.
		Table = "ProformaSaleInformation"
	End Sub


#End Region

#Region " Methods "

	''' <summary>Copies field values from a DataReader to the matching member fields.</summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Reader has to be positioned on a row already, because this routine never calls Read.
		' Each column is looked up by name, tested for DBNull and, when present, converted with
		' CType into its field. Column order in the query does not matter, but every named column
		' must be present.
		Try
			' GetOrdinal is called twice per column, once for the NULL test and once for the
			' value. A missing column fails at the first call and lands in the
			' IndexOutOfRangeException handler.
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")))) Then
				' A NULL column skips the assignment, so the field keeps what it had: a default on
				' a fresh instance, or the previous row's value if the same instance is loaded
				' twice.
				m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")))) Then
				m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("BillDate")))) Then
				' CType to Date accepts a Date value directly; a string column would be parsed
				' using the current culture's date rules.
				m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("BillNumber")))) Then
				m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("BNumber")))) Then
				' CType to String also accepts non-text columns, turning a number such as 101 into
				' "101".
				m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("SeriesName")))) Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Billtime")))) Then
				m_Billtime = CType(Reader.GetValue(Reader.GetOrdinal("Billtime")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Discountamount")))) Then
				' A Decimal or Single column widens to Double here; a Decimal with more than about
				' fifteen significant digits loses the extra digits.
				m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")))) Then
				m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Billamount")))) Then
				m_Billamount = CType(Reader.GetValue(Reader.GetOrdinal("Billamount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")))) Then
				' CType to Integer rounds a fractional value to the nearest even integer, so 2.5
				' loads as 2 and 3.5 as 4.
				m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Username")))) Then
				m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Customercode")))) Then
				m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Customername")))) Then
				m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Doctorcode")))) Then
				m_Doctorcode = CType(Reader.GetValue(Reader.GetOrdinal("Doctorcode")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Doctorname")))) Then
				m_Doctorname = CType(Reader.GetValue(Reader.GetOrdinal("Doctorname")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Additionalinformation")))) Then
				m_Additionalinformation = CType(Reader.GetValue(Reader.GetOrdinal("Additionalinformation")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Creditcardnumber")))) Then
				' The number is loaded as text, so it keeps whatever formatting the column holds.
				m_Creditcardnumber = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardnumber")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Creditcardinformation")))) Then
				m_Creditcardinformation = CType(Reader.GetValue(Reader.GetOrdinal("Creditcardinformation")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")))) Then
				m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")))) Then
				m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Address")))) Then
				m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Amounttendered")))) Then
				m_Amounttendered = CType(Reader.GetValue(Reader.GetOrdinal("Amounttendered")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("OrderID")))) Then
				m_OrderID = CType(Reader.GetValue(Reader.GetOrdinal("OrderID")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Cardtype")))) Then
				m_Cardtype = CType(Reader.GetValue(Reader.GetOrdinal("Cardtype")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Couponvalue")))) Then
				m_Couponvalue = CType(Reader.GetValue(Reader.GetOrdinal("Couponvalue")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Margin")))) Then
				m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")))) Then
				m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")))) Then
				m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Namemodified")))) Then
				m_Namemodified = CType(Reader.GetValue(Reader.GetOrdinal("Namemodified")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Rstpercentage")))) Then
				m_Rstpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Rstpercentage")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Rstamount")))) Then
				m_Rstamount = CType(Reader.GetValue(Reader.GetOrdinal("Rstamount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Deliverytype")))) Then
				m_Deliverytype = CType(Reader.GetValue(Reader.GetOrdinal("Deliverytype")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Patientname")))) Then
				m_Patientname = CType(Reader.GetValue(Reader.GetOrdinal("Patientname")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Deliveryperson")))) Then
				m_Deliveryperson = CType(Reader.GetValue(Reader.GetOrdinal("Deliveryperson")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Returnbillnumber")))) Then
				m_Returnbillnumber = CType(Reader.GetValue(Reader.GetOrdinal("Returnbillnumber")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Returnbilldate")))) Then
				m_Returnbilldate = CType(Reader.GetValue(Reader.GetOrdinal("Returnbilldate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargecode1")))) Then
				m_Chargecode1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode1")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargeamount1")))) Then
				m_Chargeamount1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount1")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage1")))) Then
				m_Chargepercentage1 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage1")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargecode2")))) Then
				m_Chargecode2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargecode2")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargeamount2")))) Then
				m_Chargeamount2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargeamount2")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Chargepercentage2")))) Then
				m_Chargepercentage2 = CType(Reader.GetValue(Reader.GetOrdinal("Chargepercentage2")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Servicechargepercentage")))) Then
				m_Servicechargepercentage = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargepercentage")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Servicechargeamount")))) Then
				m_Servicechargeamount = CType(Reader.GetValue(Reader.GetOrdinal("Servicechargeamount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Lastsaledate")))) Then
				m_Lastsaledate = CType(Reader.GetValue(Reader.GetOrdinal("Lastsaledate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Totalitems")))) Then
				m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")))) Then
				m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Locationid")))) Then
				m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("ROD")))) Then
				' Narrowing to Single happens here even when the column is a Double, so precision
				' beyond about seven digits is dropped on load.
				m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Splitcashamt")))) Then
				m_Splitcashamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcashamt")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Splitcardamt")))) Then
				m_Splitcardamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcardamt")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Splitcouponamt")))) Then
				m_Splitcouponamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcouponamt")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Splitcreditamt")))) Then
				m_Splitcreditamt = CType(Reader.GetValue(Reader.GetOrdinal("Splitcreditamt")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("AdjustedReturnValue")))) Then
				m_AdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedReturnValue")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Totalsavings")))) Then
				m_Totalsavings = CType(Reader.GetValue(Reader.GetOrdinal("Totalsavings")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")))) Then
				m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")))) Then
				m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("DueDate")))) Then
				m_DueDate = CType(Reader.GetValue(Reader.GetOrdinal("DueDate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")))) Then
				m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("OrderDate")))) Then
				m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("BankCode")))) Then
				m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("OtherCredit")))) Then
				m_OtherCredit = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredit")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("OtherDebit")))) Then
				m_OtherDebit = CType(Reader.GetValue(Reader.GetOrdinal("OtherDebit")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")))) Then
				m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("FirstSalesAmount")))) Then
				m_FirstSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("FirstSalesTax")))) Then
				m_FirstSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("FirstSalesTax")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("SecondSalesAmount")))) Then
				m_SecondSalesAmount = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("SecondSalesTax")))) Then
				m_SecondSalesTax = CType(Reader.GetValue(Reader.GetOrdinal("SecondSalesTax")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")))) Then
				m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("DCProcessedTag")))) Then
				' CType to Boolean maps a numeric column to True for any nonzero value and to
				' False for 0, so a column holding 2 loads as True.
				m_DCProcessedTag = CType(Reader.GetValue(Reader.GetOrdinal("DCProcessedTag")), Boolean)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountAmount")))) Then
				m_ProductDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("IsPickListGen")))) Then
				m_IsPickListGen = CType(Reader.GetValue(Reader.GetOrdinal("IsPickListGen")), Boolean)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("CreditNoteAmount")))) Then
				m_CreditNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("DebitNoteAmount")))) Then
				m_DebitNoteAmount = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteAmount")), Double)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("StoreCode")))) Then
				m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("CSTType")))) Then
				m_CSTType = CType(Reader.GetValue(Reader.GetOrdinal("CSTType")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("PrintCount")))) Then
				m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")))) Then
				m_DeliverySalesRep = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")))) Then
				m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("Remarks")))) Then
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("CheckFreeStockInBill")))) Then
				m_CheckFreeStockInBill = CType(Reader.GetValue(Reader.GetOrdinal("CheckFreeStockInBill")), Boolean)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("CheckBatchFreeStock")))) Then
				m_CheckBatchFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("CheckBatchFreeStock")), Boolean)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("AreaCode")))) Then
				m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyPercentage")))) Then
				' CType to Integer throws OverflowException for values beyond the Integer range;
				' the general handler then closes the reader and rethrows.
				m_ExciseDutyPercentage = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyPercentage")), Integer)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationdate")))) Then
				m_AckConfirmationdate = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationdate")), Date)
			End If
			If Not ((Reader.IsDBNull(Reader.GetOrdinal("AckConfirmationUser")))) Then
				' This is the last column read. A new column needs a field, a property and a block
				' here, or it is never loaded.
				m_AckConfirmationUser = CType(Reader.GetValue(Reader.GetOrdinal("AckConfirmationUser")), String)
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed here on failure, so a caller that catches the exception cannot
			' read further rows from it.
			Reader.Close()
			' The caught exception's message is placed between "The Field " and " does not exist
			' in table ", followed by the value of Table, and the original exception is not
			' attached as the inner exception.
			Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
		Catch e As Exception
			' Any other failure, such as a conversion error, also closes the reader before the
			' same exception object is thrown again.
			Reader.Close()
			Throw e
		End Try
	End Sub

	''' <summary>Use this method to Delete All Records of table from the file using the connection object.
	''' </summary>
	Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
		' Shared, so no instance is needed; the caller supplies the command object, which this
		' method reconfigures in place.
		Try
			' Removes every row of the table, since there is no WHERE clause.
			Dim SQLstr As String = "DELETE FROM ProformaSaleInformation"
			With Cmd
				' Connection, command text and transaction on Cmd are overwritten, so whatever Cmd
				' held before is replaced after this call.
				.Connection = Con
				.CommandText = SQLstr
				' Trans may be Nothing, in which case the command is given no transaction here.
				.Transaction = Trans
				' Returns the row count that ExecuteNonQuery reports, so 0 means no rows were
				' deleted.
				Return .ExecuteNonQuery
			End With
		Catch e As Exception
			' Exceptions reach the caller unchanged in type, and nothing is rolled back here even
			' when Trans was supplied.
			Throw e
		End Try
	End Function

	''' <summary>Use this method to Delete All Records of table from the file using the connection object with a specified condition on which the deletion is done.
	''' </summary>
	Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
		' Works like the unconditional overload, except that the caller's condition is appended
		' after WHERE.
		Try
			' Condition is concatenated as raw SQL with no parameters or quoting. It must already
			' be a complete predicate, for example BillNumber = 42, with any string literals
			' quoted by the caller.
			Dim SQLstr As String = "DELETE FROM ProformaSaleInformation WHERE " + Condition
			With Cmd
				.Connection = Con
				.CommandText = SQLstr
				.Transaction = Trans
				' Returns the number of rows that matched the condition and were deleted.
				Return .ExecuteNonQuery
			End With
		Catch e As Exception
			' As in the other overload, the exception is passed on after the command has been
			' reconfigured, and Cmd keeps the new text and connection.
			Throw e
		End Try
	End Function



#End Region

End Class

#End Region
