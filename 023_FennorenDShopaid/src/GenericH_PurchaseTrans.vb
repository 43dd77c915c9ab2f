Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

'** Summary of class H_PurchaseTrans
<Serializable()> _
Public MustInherit Class GenericH_PurchaseTrans
	Inherits Fennoren.GenericWrapper
	''' <summary>
	''' There is one backing field per column of H_PurchaseTrans, named m_ plus the exact column
	''' name. The class is MustInherit and both constructors are Protected, so only a derived class
	''' can create a record. Adding a column takes three matching edits: a field here, a property
	''' following the shared guard pattern, and a read in SetFieldValuesToFieldMembers, each spelled
	''' exactly as the column. For the class to serialize, every field type has to be serializable,
	''' and so does the base class.
	''' </summary>
	Private m_ID As Integer
	''' <summary>
	''' Integer and Double fields start at 0. After a load, a 0 can mean either a stored zero or a
	''' DBNull column, and the field alone cannot tell the two apart.
	''' </summary>
	Private m_Grnnumber As Integer
	''' <summary>
	''' Date fields start at 1 January 0001 00:00:00 and keep that value when the column is DBNull.
	''' </summary>
	Private m_Grndate As Date
	''' <summary>
	''' Each m_ field is read and written only by its own property and by
	''' SetFieldValuesToFieldMembers. No other member of this class touches it, so those two places
	''' decide every value a field can hold.
	''' </summary>
	Private m_Batchcode As Integer
	Private m_Productcode As Integer
	''' <summary>
	''' m_Stockreceived starts a run of Double fields. What their properties put into
	''' AssignmentParams is a boxed Double, whatever the numeric type of the column the value came
	''' from.
	''' </summary>
	Private m_Stockreceived As Double
	Private m_Purchaseunit As Double
	Private m_Purchaseprice As Double
	Private m_Saleunit As Double
	Private m_Saleprice As Double
	Private m_Totalamount As Double
	Private m_Totaltax As Double
	Private m_TotalNet As Double
	''' <summary>
	''' String fields start as Nothing and stay Nothing when the column is DBNull, so callers
	''' reading them must allow for Nothing.
	''' </summary>
	Private m_Batchdescription As String
	Private m_TaxStatus As String
	Private m_Purchasetaxcode As Integer
	Private m_Salestaxcode As Integer
	Private m_Schedulecode As Integer
	Private m_Taxid As Integer
	''' <summary>
	''' m_Expirydate, like every Date field here, carries a time of day as well as a date.
	''' Comparisons made on it by callers see the time part too.
	''' </summary>
	Private m_Expirydate As Date
	Private m_Itemcost As Double
	Private m_Taxamount As Double
	Private m_MRP As Double
	Private m_Surchargebeforetax As Double
	Private m_Surchargeaftertax As Double
	Private m_Margin As Double
	Private m_MarginOnCost As Double
	Private m_MarginOnSale As Double
	Private m_DiscountAmount As Double
	Private m_DueQty As Double
	Private m_ExiseDuty As Double
	Private m_Lastreceiveddate As Date
	Private m_LastGRNNo As Integer
	Private m_Locationid As Integer
	Private m_Invstatus As String
	Private m_InvoiceSeries As String
	''' <summary>
	''' This field is Single, unlike the Double fields around it. The property and the load cast use
	''' Single too, so changing the type means changing all three places.
	''' </summary>
	Private m_Cstamount As Single
	Private m_TaxonMRP As Double
	Private m_Tngstamount As Double
	Private m_SconST As Double
	Private m_Averagediscount As Double
	Private m_POId As Integer
	''' <summary>
	''' m_ConvFactor is Integer while the unit and quantity fields around it are Double, so a
	''' fractional factor cannot be held in it.
	''' </summary>
	Private m_ConvFactor As Integer
	Private m_FreeQty As Double
	Private m_RetailPrice As Double
	Private m_ConsumerOffer As String
	Private m_SubLocation As String
	Private m_FSF As Double
	Private m_MfrDate As Date
	''' <summary>
	''' ReturnType, SeriesTransID, SplitLevel, BatchLocked and BarcodePrinted are Byte and hold 0 to
	''' 255 only.
	''' </summary>
	Private m_ReturnType As Byte
	''' <summary>
	''' m_SeriesTransID is Byte, while m_ID is Integer. It cannot hold a value above 255.
	''' </summary>
	Private m_SeriesTransID As Byte
	''' <summary>
	''' Boolean fields start False. On a fresh object, a DBNull column therefore reads the same as a
	''' stored 0.
	''' </summary>
	Private m_StockAdjust As Boolean
	Private m_StockNotAffected As Boolean
	Private m_StatisticUpdated As Boolean
	Private m_MainProductCode As Integer
	Private m_FreeProductCode As Integer
	Private m_FreeProductGroupId As Integer
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_TransactionTime As Date
	Private m_TransactionValidity As Boolean
	Private m_TransNo As String
	Private m_ManufacturerCode As String
	Private m_DivisionCode As String
	Private m_SupplierCode As String
	Private m_BulkQty As Double
	Private m_LooseQty As Double
	Private m_FreeTag As Integer
	Private m_SchemeTag As Integer
	Private m_FreeVat As Double
	Private m_Rate1 As Double
	Private m_Rate2 As Double
	Private m_UserName As String
	''' <summary>
	''' m_IsStatisticsUpdated and m_StatisticUpdated are two separate Boolean fields, each tied to
	''' its own column. Nothing in this class sets one from the other.
	''' </summary>
	Private m_IsStatisticsUpdated As Boolean
	Private m_MRPTotal As Double
	Private m_RetailMargin As Double
	Private m_RackCode As Integer
	Private m_FreeSchemeCode As Integer
	Private m_ProductDiscPercent As Double
	Private m_ReferenceType As String
	Private m_OrderQuantity As Double
	''' <summary>
	''' m_SplitLevel and m_BatchLocked are Byte rather than Boolean, so each can hold any value from
	''' 0 to 255, not just 0 and 1.
	''' </summary>
	Private m_SplitLevel As Byte
	Private m_BatchLocked As Byte
	Private m_BatchReleasedDate As Date
	Private m_BatchReleasedUser As String
	Private m_FreeStockInSchemes As Double
	Private m_DiscountStockInSchemes As Double
	Private m_CESSAmount As Double
	Private m_TradeDiscPercent As Double
	Private m_GiftVoucherRange As String
	Private m_ExpectedOutputQuantity As Double
	Private m_PendingQuantity As Double
	Private m_WastageQuantity As Double
	Private m_BarcodePrinted As Byte
	''' <summary>
	''' m_OriginalPurchaseUnit and m_OriginalSaleUnit are loaded and set apart from m_Purchaseunit
	''' and m_Saleunit. No member copies one pair into the other, and m_OriginalItemCost stands
	''' apart from m_Itemcost in the same way.
	''' </summary>
	Private m_OriginalPurchaseUnit As Double
	Private m_OriginalSaleUnit As Double
	Private m_UniqueRefNumber As String
	Private m_UniqueRefDate As Date
	Private m_AdjustedTempStock As Double
	Private m_GiftCardRange As String
	Private m_BatchSerialGroupId As Integer
	Private m_AdditionalCost As Double
	Private m_OriginalItemCost As Double
	Private m_NewProductGroupId As Integer
		Public Property ID As Integer
			Get
				' No value is returned while IsAffected is True, not even one loaded or set
				' earlier on this instance.
				If Not IsAffected Then
					' The field is returned as it stands, whether it was loaded, assigned or never
					' touched. On a fresh instance that is 0.
					Return m_ID
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
			' gets NoCurrentH_PurchaseTransException, not ExpressionFoundException.
			If Not IsAffected Then
			' A column can carry either an expression or a plain value, not both. The key checked
			' here has to stay identical to the AssignmentParams key written two lines below. If
			' they drift apart, the guard no longer protects that column.
			If ExpressionParams.ContainsKey("@param_ID") Then
				' The exception is given the bare column name, without the @param_ prefix used for
				' the dictionary key.
				Throw New Fennoren.ExpressionFoundException("ID")
			Else
				' The field changes only after both checks pass. A refused write leaves the
				' previous value readable and leaves DirtyFields and AssignmentParams as they
				' were.
				m_ID = Value
				' The new value is not compared with the current one. Assigning the value a
				' property already holds still marks the column dirty and queues its parameter.
				' The key and the stored value are both the exact column name, the same text used
				' for the reader column in SetFieldValuesToFieldMembers.
				DirtyFields("ID") = "ID"
				' The parameter name is "@param_" followed by the column name, the same form
				' ExpressionParams is checked against above. A second assignment overwrites the
				' first under the same key.
				AssignmentParams("@param_ID") = Value
			End If
			Else
				' Writes are refused under the same IsAffected condition as reads, and with the
				' same exception type, so the exception alone does not say which was attempted.
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Grnnumber and LastGRNNo are separate Integer columns. Assigning one leaves the other
		''' unchanged, and nothing here keeps them consistent.
		''' </summary>
		Public Property Grnnumber As Integer
			Get
				If Not IsAffected Then
					Return m_Grnnumber
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Grnnumber") Then
				Throw New Fennoren.ExpressionFoundException("Grnnumber")
			Else
				' Under Option Strict Off a caller may assign a Double here. It is rounded at the
				' call site, before this setter runs: 7.5 becomes 8 and 6.5 becomes 6. The queued
				' parameter therefore holds the rounded Integer.
				m_Grnnumber = Value
				DirtyFields("Grnnumber") = "Grnnumber"
				AssignmentParams("@param_Grnnumber") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' The full Date is kept, time of day included. Nothing in this class strips the time.
		''' </summary>
		Public Property Grndate As Date
			Get
				If Not IsAffected Then
					Return m_Grndate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Grndate") Then
				Throw New Fennoren.ExpressionFoundException("Grndate")
			Else
				' Assigning Nothing to a Date property gives it the Date default. The field is set
				' to 1 January 0001 00:00:00, the column is marked dirty, and that value is
				' queued.
				m_Grndate = Value
				DirtyFields("Grndate") = "Grndate"
				AssignmentParams("@param_Grndate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property Batchcode As Integer
			Get
				If Not IsAffected Then
					Return m_Batchcode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Batchcode") Then
				Throw New Fennoren.ExpressionFoundException("Batchcode")
			Else
				m_Batchcode = Value
				DirtyFields("Batchcode") = "Batchcode"
				AssignmentParams("@param_Batchcode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Productcode, MainProductCode and FreeProductCode are three independent Integer columns.
		''' Each setter writes only its own field, dirty key and parameter.
		''' </summary>
		Public Property Productcode As Integer
			Get
				If Not IsAffected Then
					Return m_Productcode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Productcode") Then
				Throw New Fennoren.ExpressionFoundException("Productcode")
			Else
				' Under Option Strict Off, a String such as "42" assigned to this property is
				' converted at the call site. Text that is not a number throws
				' InvalidCastException before the setter runs, so the field, DirtyFields and
				' AssignmentParams stay as they were.
				m_Productcode = Value
				DirtyFields("Productcode") = "Productcode"
				AssignmentParams("@param_Productcode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' No range check is made here. Negative quantities, NaN and infinities are all stored and
		''' queued exactly as given.
		''' </summary>
		Public Property Stockreceived As Double
			Get
				If Not IsAffected Then
					Return m_Stockreceived
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Stockreceived") Then
				Throw New Fennoren.ExpressionFoundException("Stockreceived")
			Else
				' An Integer assigned here widens exactly, so 5 is stored and queued as 5.0.
				m_Stockreceived = Value
				DirtyFields("Stockreceived") = "Stockreceived"
				AssignmentParams("@param_Stockreceived") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A Decimal such as 19.99D assigned here is turned into the nearest Double at the call
		''' site. The parameter queued for Purchaseunit is therefore a Double, not a Decimal.
		''' </summary>
		Public Property Purchaseunit As Double
			Get
				If Not IsAffected Then
					Return m_Purchaseunit
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
				Throw New Fennoren.ExpressionFoundException("Purchaseunit")
			Else
				m_Purchaseunit = Value
				DirtyFields("Purchaseunit") = "Purchaseunit"
				AssignmentParams("@param_Purchaseunit") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Setting Purchaseprice does not recompute Itemcost, Totalamount or any other field. Every
		''' column that should be written has to be assigned through its own property.
		''' </summary>
		Public Property Purchaseprice As Double
			Get
				If Not IsAffected Then
					Return m_Purchaseprice
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
				Throw New Fennoren.ExpressionFoundException("Purchaseprice")
			Else
				m_Purchaseprice = Value
				DirtyFields("Purchaseprice") = "Purchaseprice"
				AssignmentParams("@param_Purchaseprice") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A String such as "2.5" assigned here is parsed at the call site with the current
		''' culture's number rules. Which decimal separator it accepts therefore depends on regional
		''' settings.
		''' </summary>
		Public Property Saleunit As Double
			Get
				If Not IsAffected Then
					Return m_Saleunit
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Saleunit") Then
				Throw New Fennoren.ExpressionFoundException("Saleunit")
			Else
				m_Saleunit = Value
				DirtyFields("Saleunit") = "Saleunit"
				AssignmentParams("@param_Saleunit") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Saleprice, RetailPrice and MRP are kept in separate fields. None of their setters reads
		''' or changes the others.
		''' </summary>
		Public Property Saleprice As Double
			Get
				If Not IsAffected Then
					Return m_Saleprice
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Saleprice") Then
				Throw New Fennoren.ExpressionFoundException("Saleprice")
			Else
				m_Saleprice = Value
				DirtyFields("Saleprice") = "Saleprice"
				AssignmentParams("@param_Saleprice") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Totalamount, Totaltax and TotalNet are not derived from one another here. After setting
		''' Totalamount to 100 and Totaltax to 18, TotalNet still holds its earlier value, which is
		''' 0 on a fresh instance.
		''' </summary>
		Public Property Totalamount As Double
			Get
				If Not IsAffected Then
					Return m_Totalamount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Totalamount") Then
				Throw New Fennoren.ExpressionFoundException("Totalamount")
			Else
				m_Totalamount = Value
				DirtyFields("Totalamount") = "Totalamount"
				AssignmentParams("@param_Totalamount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Reading the property has no side effect. It can be read any number of times between
		''' assignments without marking anything dirty or queuing a parameter.
		''' </summary>
		Public Property Totaltax As Double
			Get
				If Not IsAffected Then
					Return m_Totaltax
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Totaltax") Then
				Throw New Fennoren.ExpressionFoundException("Totaltax")
			Else
				m_Totaltax = Value
				DirtyFields("Totaltax") = "Totaltax"
				AssignmentParams("@param_Totaltax") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Results assigned here keep full Double precision, with no rounding to currency places.
		''' For example, 100 / 3 is stored as 33.333333333333336.
		''' </summary>
		Public Property TotalNet As Double
			Get
				If Not IsAffected Then
					Return m_TotalNet
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TotalNet") Then
				Throw New Fennoren.ExpressionFoundException("TotalNet")
			Else
				m_TotalNet = Value
				DirtyFields("TotalNet") = "TotalNet"
				AssignmentParams("@param_TotalNet") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' No null or length check is made here, so Nothing is stored and queued like any other
		''' value.
		''' </summary>
		Public Property Batchdescription As String
			Get
				If Not IsAffected Then
					Return m_Batchdescription
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Batchdescription") Then
				Throw New Fennoren.ExpressionFoundException("Batchdescription")
			Else
				' Text is kept exactly, with no trimming and no change of case, so "Lot A " and
				' "Lot A" are different values.
				m_Batchdescription = Value
				DirtyFields("Batchdescription") = "Batchdescription"
				AssignmentParams("@param_Batchdescription") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' An empty string and Nothing are distinct here. "" is stored and queued as an empty
		''' string and Nothing as Nothing, and either one marks the column dirty.
		''' </summary>
		Public Property TaxStatus As String
			Get
				If Not IsAffected Then
					Return m_TaxStatus
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TaxStatus") Then
				Throw New Fennoren.ExpressionFoundException("TaxStatus")
			Else
				m_TaxStatus = Value
				DirtyFields("TaxStatus") = "TaxStatus"
				AssignmentParams("@param_TaxStatus") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' No lookup or validation is done on the code. Any Integer, including 0 and negative
		''' numbers, is stored and queued.
		''' </summary>
		Public Property Purchasetaxcode As Integer
			Get
				If Not IsAffected Then
					Return m_Purchasetaxcode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
				Throw New Fennoren.ExpressionFoundException("Purchasetaxcode")
			Else
				m_Purchasetaxcode = Value
				DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
				AssignmentParams("@param_Purchasetaxcode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning Nothing stores 0, marks Salestaxcode dirty and queues 0. Nothing therefore
		''' cannot be used to send a database null through this Integer property.
		''' </summary>
		Public Property Salestaxcode As Integer
			Get
				If Not IsAffected Then
					Return m_Salestaxcode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
				Throw New Fennoren.ExpressionFoundException("Salestaxcode")
			Else
				m_Salestaxcode = Value
				DirtyFields("Salestaxcode") = "Salestaxcode"
				AssignmentParams("@param_Salestaxcode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A Long above 2147483647 cannot reach this setter. The narrowing to Integer at the call
		''' site throws OverflowException first, and the previous value stays.
		''' </summary>
		Public Property Schedulecode As Integer
			Get
				If Not IsAffected Then
					Return m_Schedulecode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Schedulecode") Then
				Throw New Fennoren.ExpressionFoundException("Schedulecode")
			Else
				m_Schedulecode = Value
				DirtyFields("Schedulecode") = "Schedulecode"
				AssignmentParams("@param_Schedulecode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Suppose Taxid is assigned and SetFieldValuesToFieldMembers later loads a row whose Taxid
		''' is DBNull. The assigned value then stays in the field, because a null column leaves its
		''' field untouched.
		''' </summary>
		Public Property Taxid As Integer
			Get
				If Not IsAffected Then
					Return m_Taxid
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Taxid") Then
				Throw New Fennoren.ExpressionFoundException("Taxid")
			Else
				m_Taxid = Value
				DirtyFields("Taxid") = "Taxid"
				AssignmentParams("@param_Taxid") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Expirydate and MfrDate are separate Date columns. Nothing here checks that one comes
		''' after the other.
		''' </summary>
		Public Property Expirydate As Date
			Get
				If Not IsAffected Then
					Return m_Expirydate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Expirydate") Then
				Throw New Fennoren.ExpressionFoundException("Expirydate")
			Else
				' The Kind of the assigned Date is kept as it is. No conversion to or from UTC
				' happens before the value is stored or queued.
				m_Expirydate = Value
				DirtyFields("Expirydate") = "Expirydate"
				AssignmentParams("@param_Expirydate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning Itemcost does not touch AdditionalCost or OriginalItemCost. Each cost column
		''' is queued only when its own property is set.
		''' </summary>
		Public Property Itemcost As Double
			Get
				If Not IsAffected Then
					Return m_Itemcost
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Itemcost") Then
				Throw New Fennoren.ExpressionFoundException("Itemcost")
			Else
				m_Itemcost = Value
				DirtyFields("Itemcost") = "Itemcost"
				AssignmentParams("@param_Itemcost") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Taxamount and Totaltax are held in separate fields. Setting one does not add to or
		''' replace the other.
		''' </summary>
		Public Property Taxamount As Double
			Get
				If Not IsAffected Then
					Return m_Taxamount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Taxamount") Then
				Throw New Fennoren.ExpressionFoundException("Taxamount")
			Else
				m_Taxamount = Value
				DirtyFields("Taxamount") = "Taxamount"
				AssignmentParams("@param_Taxamount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' MRP and MRPTotal are independent. Setting MRP to 50 leaves MRPTotal at its earlier value
		''' until MRPTotal itself is assigned.
		''' </summary>
		Public Property MRP As Double
			Get
				If Not IsAffected Then
					Return m_MRP
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MRP") Then
				Throw New Fennoren.ExpressionFoundException("MRP")
			Else
				m_MRP = Value
				DirtyFields("MRP") = "MRP"
				AssignmentParams("@param_MRP") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Surchargebeforetax and Surchargeaftertax are two plain Double columns. This class
		''' applies neither of them to any tax or total.
		''' </summary>
		Public Property Surchargebeforetax As Double
			Get
				If Not IsAffected Then
					Return m_Surchargebeforetax
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
				Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
			Else
				m_Surchargebeforetax = Value
				DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
				AssignmentParams("@param_Surchargebeforetax") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property Surchargeaftertax As Double
			Get
				If Not IsAffected Then
					' On a fresh instance, while IsAffected is False, this returns 0 instead of
					' throwing, even though no row has been loaded.
					Return m_Surchargeaftertax
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
				Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
			Else
				m_Surchargeaftertax = Value
				DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
				AssignmentParams("@param_Surchargeaftertax") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Margin, MarginOnCost, MarginOnSale and RetailMargin are four separate Double fields.
		''' None of them is computed from prices here, so each one must be assigned for its column
		''' to be written.
		''' </summary>
		Public Property Margin As Double
			Get
				If Not IsAffected Then
					Return m_Margin
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Margin") Then
				Throw New Fennoren.ExpressionFoundException("Margin")
			Else
				m_Margin = Value
				DirtyFields("Margin") = "Margin"
				AssignmentParams("@param_Margin") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property MarginOnCost As Double
			Get
				If Not IsAffected Then
					Return m_MarginOnCost
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
				Throw New Fennoren.ExpressionFoundException("MarginOnCost")
			Else
				' Values are stored as given, so a percentage such as 12.5 and a fraction such as
				' 0.125 are both accepted. The class gives the number no unit.
				m_MarginOnCost = Value
				DirtyFields("MarginOnCost") = "MarginOnCost"
				AssignmentParams("@param_MarginOnCost") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property MarginOnSale As Double
			Get
				If Not IsAffected Then
					Return m_MarginOnSale
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
				Throw New Fennoren.ExpressionFoundException("MarginOnSale")
			Else
				m_MarginOnSale = Value
				DirtyFields("MarginOnSale") = "MarginOnSale"
				AssignmentParams("@param_MarginOnSale") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' DiscountAmount is independent of ProductDiscPercent and TradeDiscPercent. Setting a 10
		''' percent rate in either of those does not fill in an amount here.
		''' </summary>
		Public Property DiscountAmount As Double
			Get
				If Not IsAffected Then
					Return m_DiscountAmount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_DiscountAmount") Then
				Throw New Fennoren.ExpressionFoundException("DiscountAmount")
			Else
				m_DiscountAmount = Value
				DirtyFields("DiscountAmount") = "DiscountAmount"
				AssignmentParams("@param_DiscountAmount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' DueQty, OrderQuantity and PendingQuantity are separate Double columns. Setting one does
		''' not update the others.
		''' </summary>
		Public Property DueQty As Double
			Get
				If Not IsAffected Then
					Return m_DueQty
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_DueQty") Then
				Throw New Fennoren.ExpressionFoundException("DueQty")
			Else
				m_DueQty = Value
				DirtyFields("DueQty") = "DueQty"
				AssignmentParams("@param_DueQty") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' The column, the dirty key, the parameter key and the reader lookup are all spelled
		''' ExiseDuty. Renaming the property alone would change none of them.
		''' </summary>
		Public Property ExiseDuty As Double
			Get
				If Not IsAffected Then
					Return m_ExiseDuty
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
				Throw New Fennoren.ExpressionFoundException("ExiseDuty")
			Else
				m_ExiseDuty = Value
				DirtyFields("ExiseDuty") = "ExiseDuty"
				AssignmentParams("@param_ExiseDuty") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Lastreceiveddate is separate from Grndate. Loading or setting one never changes the
		''' other.
		''' </summary>
		Public Property Lastreceiveddate As Date
			Get
				If Not IsAffected Then
					Return m_Lastreceiveddate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
				Throw New Fennoren.ExpressionFoundException("Lastreceiveddate")
			Else
				' A String assigned here is parsed at the call site with the current culture's
				' date rules. Text that cannot be parsed throws InvalidCastException before the
				' setter body runs.
				m_Lastreceiveddate = Value
				DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
				AssignmentParams("@param_Lastreceiveddate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property LastGRNNo As Integer
			Get
				If Not IsAffected Then
					Return m_LastGRNNo
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_LastGRNNo") Then
				Throw New Fennoren.ExpressionFoundException("LastGRNNo")
			Else
				' Negative numbers are accepted. No check ties LastGRNNo to Grnnumber or to any
				' other field.
				m_LastGRNNo = Value
				DirtyFields("LastGRNNo") = "LastGRNNo"
				AssignmentParams("@param_LastGRNNo") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Locationid is an Integer while SubLocation is text. The two are loaded and set
		''' separately, and nothing links them.
		''' </summary>
		Public Property Locationid As Integer
			Get
				If Not IsAffected Then
					Return m_Locationid
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Locationid") Then
				Throw New Fennoren.ExpressionFoundException("Locationid")
			Else
				m_Locationid = Value
				DirtyFields("Locationid") = "Locationid"
				AssignmentParams("@param_Locationid") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Any text is accepted, because there is no list of allowed status values here. A misspelt
		''' status is stored and queued as given.
		''' </summary>
		Public Property Invstatus As String
			Get
				If Not IsAffected Then
					Return m_Invstatus
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Invstatus") Then
				Throw New Fennoren.ExpressionFoundException("Invstatus")
			Else
				m_Invstatus = Value
				DirtyFields("Invstatus") = "Invstatus"
				AssignmentParams("@param_Invstatus") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' InvoiceSeries is text while SeriesTransID is a Byte. Setting one leaves the other
		''' unchanged.
		''' </summary>
		Public Property InvoiceSeries As String
			Get
				If Not IsAffected Then
					Return m_InvoiceSeries
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
				Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
			Else
				m_InvoiceSeries = Value
				DirtyFields("InvoiceSeries") = "InvoiceSeries"
				AssignmentParams("@param_InvoiceSeries") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' This property takes and returns Single. A Double handed in is narrowed on the way, so
		''' 0.1 comes back as 0.100000001490116 once widened to Double again.
		''' </summary>
		Public Property Cstamount As Single
			Get
				If Not IsAffected Then
					Return m_Cstamount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Single)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Cstamount") Then
				Throw New Fennoren.ExpressionFoundException("Cstamount")
			Else
				' AssignmentParams receives a boxed Single. Anything that reads the parameter
				' later sees the narrowed value, not the Double the caller started with.
				m_Cstamount = Value
				DirtyFields("Cstamount") = "Cstamount"
				AssignmentParams("@param_Cstamount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' TaxonMRP is stored as a Double with no link to MRP. Assigning MRP does not change
		''' TaxonMRP.
		''' </summary>
		Public Property TaxonMRP As Double
			Get
				If Not IsAffected Then
					Return m_TaxonMRP
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
				Throw New Fennoren.ExpressionFoundException("TaxonMRP")
			Else
				m_TaxonMRP = Value
				DirtyFields("TaxonMRP") = "TaxonMRP"
				AssignmentParams("@param_TaxonMRP") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' NaN assigned here is stored and queued as NaN. Because NaN is not equal to itself,
		''' testing this property against NaN with = never gives True.
		''' </summary>
		Public Property Tngstamount As Double
			Get
				If Not IsAffected Then
					Return m_Tngstamount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Tngstamount") Then
				Throw New Fennoren.ExpressionFoundException("Tngstamount")
			Else
				m_Tngstamount = Value
				DirtyFields("Tngstamount") = "Tngstamount"
				AssignmentParams("@param_Tngstamount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Infinity can end up here. For example, 1.0 / 0.0 on Doubles yields positive infinity
		''' rather than throwing, and that value is stored and queued like any other.
		''' </summary>
		Public Property SconST As Double
			Get
				If Not IsAffected Then
					Return m_SconST
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SconST") Then
				Throw New Fennoren.ExpressionFoundException("SconST")
			Else
				m_SconST = Value
				DirtyFields("SconST") = "SconST"
				AssignmentParams("@param_SconST") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' No average is computed here. The value is whatever the caller last assigned or the last
		''' loaded row supplied.
		''' </summary>
		Public Property Averagediscount As Double
			Get
				If Not IsAffected Then
					Return m_Averagediscount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Averagediscount") Then
				Throw New Fennoren.ExpressionFoundException("Averagediscount")
			Else
				m_Averagediscount = Value
				DirtyFields("Averagediscount") = "Averagediscount"
				AssignmentParams("@param_Averagediscount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' POId is an Integer held only for this column. No related record is fetched or checked
		''' when it is set or loaded.
		''' </summary>
		Public Property POId As Integer
			Get
				If Not IsAffected Then
					Return m_POId
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_POId") Then
				Throw New Fennoren.ExpressionFoundException("POId")
			Else
				m_POId = Value
				DirtyFields("POId") = "POId"
				AssignmentParams("@param_POId") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' This property holds a whole number. A Double converted to assign it is rounded half to
		''' even, so 2.5 becomes 2 and 3.5 becomes 4.
		''' </summary>
		Public Property ConvFactor As Integer
			Get
				If Not IsAffected Then
					Return m_ConvFactor
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ConvFactor") Then
				Throw New Fennoren.ExpressionFoundException("ConvFactor")
			Else
				' A factor of 0 or a negative factor is accepted. Nothing in this class divides by
				' ConvFactor, so such values raise no error here.
				m_ConvFactor = Value
				DirtyFields("ConvFactor") = "ConvFactor"
				AssignmentParams("@param_ConvFactor") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeQty, FreeStockInSchemes and FreeVat are separate Double fields. No setter moves a
		''' value between them.
		''' </summary>
		Public Property FreeQty As Double
			Get
				If Not IsAffected Then
					Return m_FreeQty
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeQty") Then
				Throw New Fennoren.ExpressionFoundException("FreeQty")
			Else
				m_FreeQty = Value
				DirtyFields("FreeQty") = "FreeQty"
				AssignmentParams("@param_FreeQty") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property RetailPrice As Double
			Get
				If Not IsAffected Then
					Return m_RetailPrice
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_RetailPrice") Then
				Throw New Fennoren.ExpressionFoundException("RetailPrice")
			Else
				' The value is taken as it is, with no rounding to two decimal places, so 9.999
				' stays 9.999.
				m_RetailPrice = Value
				DirtyFields("RetailPrice") = "RetailPrice"
				AssignmentParams("@param_RetailPrice") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Text longer than the column allows is neither cut nor rejected here. The field and the
		''' queued parameter both keep the whole string.
		''' </summary>
		Public Property ConsumerOffer As String
			Get
				If Not IsAffected Then
					Return m_ConsumerOffer
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
				Throw New Fennoren.ExpressionFoundException("ConsumerOffer")
			Else
				m_ConsumerOffer = Value
				DirtyFields("ConsumerOffer") = "ConsumerOffer"
				AssignmentParams("@param_ConsumerOffer") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning Nothing stores and queues Nothing. This differs from the Integer Locationid,
		''' where Nothing becomes 0.
		''' </summary>
		Public Property SubLocation As String
			Get
				If Not IsAffected Then
					Return m_SubLocation
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SubLocation") Then
				Throw New Fennoren.ExpressionFoundException("SubLocation")
			Else
				m_SubLocation = Value
				DirtyFields("SubLocation") = "SubLocation"
				AssignmentParams("@param_SubLocation") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property FSF As Double
			Get
				If Not IsAffected Then
					Return m_FSF
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FSF") Then
				Throw New Fennoren.ExpressionFoundException("FSF")
			Else
				' Negative values are kept as given, because FSF has no sign or range check.
				m_FSF = Value
				DirtyFields("FSF") = "FSF"
				AssignmentParams("@param_FSF") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A date-only value assigned here has midnight as its time, and the class adds no time
		''' part of its own.
		''' </summary>
		Public Property MfrDate As Date
			Get
				If Not IsAffected Then
					Return m_MfrDate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MfrDate") Then
				Throw New Fennoren.ExpressionFoundException("MfrDate")
			Else
				m_MfrDate = Value
				DirtyFields("MfrDate") = "MfrDate"
				AssignmentParams("@param_MfrDate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' This property holds 0 to 255 only. A larger Integer has to be converted to Byte before
		''' it can be assigned, and that conversion throws OverflowException rather than storing a
		''' wrapped value.
		''' </summary>
		Public Property ReturnType As Byte
			Get
				If Not IsAffected Then
					Return m_ReturnType
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReturnType") Then
				Throw New Fennoren.ExpressionFoundException("ReturnType")
			Else
				' The value reaches AssignmentParams as a boxed Byte, not as an Integer.
				m_ReturnType = Value
				DirtyFields("ReturnType") = "ReturnType"
				AssignmentParams("@param_ReturnType") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A Double assigned here is rounded half to even before the Byte conversion, so 4.5
		''' becomes 4 and 5.5 becomes 6. A rounded result outside 0 to 255 throws before the setter
		''' runs.
		''' </summary>
		Public Property SeriesTransID As Byte
			Get
				If Not IsAffected Then
					Return m_SeriesTransID
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
				Throw New Fennoren.ExpressionFoundException("SeriesTransID")
			Else
				m_SeriesTransID = Value
				DirtyFields("SeriesTransID") = "SeriesTransID"
				AssignmentParams("@param_SeriesTransID") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Under Option Strict Off an Integer can be assigned. Before the setter runs, 0 becomes
		''' False and any other value, such as 2 or -1, becomes True.
		''' </summary>
		Public Property StockAdjust As Boolean
			Get
				If Not IsAffected Then
					Return m_StockAdjust
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_StockAdjust") Then
				Throw New Fennoren.ExpressionFoundException("StockAdjust")
			Else
				m_StockAdjust = Value
				DirtyFields("StockAdjust") = "StockAdjust"
				AssignmentParams("@param_StockAdjust") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' StockNotAffected and StockAdjust are separate Boolean columns. Nothing here stops both
		''' from being True at once.
		''' </summary>
		Public Property StockNotAffected As Boolean
			Get
				If Not IsAffected Then
					Return m_StockNotAffected
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
				Throw New Fennoren.ExpressionFoundException("StockNotAffected")
			Else
				m_StockNotAffected = Value
				DirtyFields("StockNotAffected") = "StockNotAffected"
				AssignmentParams("@param_StockNotAffected") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning Nothing stores and queues False. A database null cannot be sent for this
		''' column through the property.
		''' </summary>
		Public Property StatisticUpdated As Boolean
			Get
				If Not IsAffected Then
					Return m_StatisticUpdated
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_StatisticUpdated") Then
				Throw New Fennoren.ExpressionFoundException("StatisticUpdated")
			Else
				m_StatisticUpdated = Value
				DirtyFields("StatisticUpdated") = "StatisticUpdated"
				AssignmentParams("@param_StatisticUpdated") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property MainProductCode As Integer
			Get
				If Not IsAffected Then
					Return m_MainProductCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MainProductCode") Then
				Throw New Fennoren.ExpressionFoundException("MainProductCode")
			Else
				' The code is stored without any lookup. Once read back, 0, the default, cannot be
				' told apart from a value that was never set.
				m_MainProductCode = Value
				DirtyFields("MainProductCode") = "MainProductCode"
				AssignmentParams("@param_MainProductCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeProductCode is set and loaded on its own. Assigning it does not change
		''' MainProductCode or FreeProductGroupId.
		''' </summary>
		Public Property FreeProductCode As Integer
			Get
				If Not IsAffected Then
					Return m_FreeProductCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
				Throw New Fennoren.ExpressionFoundException("FreeProductCode")
			Else
				m_FreeProductCode = Value
				DirtyFields("FreeProductCode") = "FreeProductCode"
				AssignmentParams("@param_FreeProductCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeProductGroupId and NewProductGroupId are separate Integer columns, each with its own
		''' dirty key and parameter.
		''' </summary>
		Public Property FreeProductGroupId As Integer
			Get
				If Not IsAffected Then
					Return m_FreeProductGroupId
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
				Throw New Fennoren.ExpressionFoundException("FreeProductGroupId")
			Else
				m_FreeProductGroupId = Value
				DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
				AssignmentParams("@param_FreeProductGroupId") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' ReferenceNumber is text, so leading zeros, as in "007", are kept exactly as assigned or
		''' loaded.
		''' </summary>
		Public Property ReferenceNumber As String
			Get
				If Not IsAffected Then
					Return m_ReferenceNumber
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
				Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
			Else
				m_ReferenceNumber = Value
				DirtyFields("ReferenceNumber") = "ReferenceNumber"
				AssignmentParams("@param_ReferenceNumber") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' ReferenceDate is set on its own. Assigning it neither requires nor changes
		''' ReferenceNumber.
		''' </summary>
		Public Property ReferenceDate As Date
			Get
				If Not IsAffected Then
					Return m_ReferenceDate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
				Throw New Fennoren.ExpressionFoundException("ReferenceDate")
			Else
				m_ReferenceDate = Value
				DirtyFields("ReferenceDate") = "ReferenceDate"
				AssignmentParams("@param_ReferenceDate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' TransactionTime holds a full Date value, date part and time part together, the same type
		''' as every other Date property here.
		''' </summary>
		Public Property TransactionTime As Date
			Get
				If Not IsAffected Then
					Return m_TransactionTime
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TransactionTime") Then
				Throw New Fennoren.ExpressionFoundException("TransactionTime")
			Else
				m_TransactionTime = Value
				DirtyFields("TransactionTime") = "TransactionTime"
				AssignmentParams("@param_TransactionTime") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property TransactionValidity As Boolean
			Get
				' While IsAffected is False, the field is returned as it stands, which is False on
				' a fresh instance until a row or an assignment sets it.
				If Not IsAffected Then
					Return m_TransactionValidity
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
				Throw New Fennoren.ExpressionFoundException("TransactionValidity")
			Else
				m_TransactionValidity = Value
				DirtyFields("TransactionValidity") = "TransactionValidity"
				AssignmentParams("@param_TransactionValidity") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' TransNo is a String, so "00012" keeps its leading zeros and any ordering on it is
		''' textual, where "10" sorts before "9".
		''' </summary>
		Public Property TransNo As String
			Get
				If Not IsAffected Then
					Return m_TransNo
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TransNo") Then
				Throw New Fennoren.ExpressionFoundException("TransNo")
			Else
				m_TransNo = Value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' ManufacturerCode is kept with its exact case and spacing. Any matching against other
		''' codes is left to callers.
		''' </summary>
		Public Property ManufacturerCode As String
			Get
				If Not IsAffected Then
					Return m_ManufacturerCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
				Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
			Else
				m_ManufacturerCode = Value
				DirtyFields("ManufacturerCode") = "ManufacturerCode"
				AssignmentParams("@param_ManufacturerCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' DivisionCode is stored and queued as given. An empty string is sent as an empty string,
		''' not as Nothing.
		''' </summary>
		Public Property DivisionCode As String
			Get
				If Not IsAffected Then
					Return m_DivisionCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_DivisionCode") Then
				Throw New Fennoren.ExpressionFoundException("DivisionCode")
			Else
				m_DivisionCode = Value
				DirtyFields("DivisionCode") = "DivisionCode"
				AssignmentParams("@param_DivisionCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' SupplierCode is text and is not checked against any supplier list in this class.
		''' </summary>
		Public Property SupplierCode As String
			Get
				If Not IsAffected Then
					Return m_SupplierCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SupplierCode") Then
				Throw New Fennoren.ExpressionFoundException("SupplierCode")
			Else
				m_SupplierCode = Value
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("@param_SupplierCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BulkQty and LooseQty are not combined here. Setting BulkQty to 2 and LooseQty to 5
		''' leaves Stockreceived unchanged.
		''' </summary>
		Public Property BulkQty As Double
			Get
				If Not IsAffected Then
					Return m_BulkQty
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BulkQty") Then
				Throw New Fennoren.ExpressionFoundException("BulkQty")
			Else
				m_BulkQty = Value
				DirtyFields("BulkQty") = "BulkQty"
				AssignmentParams("@param_BulkQty") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' LooseQty accepts fractions and negative numbers, with no check against BulkQty.
		''' </summary>
		Public Property LooseQty As Double
			Get
				If Not IsAffected Then
					Return m_LooseQty
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_LooseQty") Then
				Throw New Fennoren.ExpressionFoundException("LooseQty")
			Else
				m_LooseQty = Value
				DirtyFields("LooseQty") = "LooseQty"
				AssignmentParams("@param_LooseQty") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeTag is an Integer, not a Boolean, so values other than 0 and 1 are stored as given.
		''' </summary>
		Public Property FreeTag As Integer
			Get
				If Not IsAffected Then
					Return m_FreeTag
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeTag") Then
				Throw New Fennoren.ExpressionFoundException("FreeTag")
			Else
				m_FreeTag = Value
				DirtyFields("FreeTag") = "FreeTag"
				AssignmentParams("@param_FreeTag") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' SchemeTag, like FreeTag, is a plain Integer. Assigning one of them does not set the
		''' other.
		''' </summary>
		Public Property SchemeTag As Integer
			Get
				If Not IsAffected Then
					Return m_SchemeTag
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SchemeTag") Then
				Throw New Fennoren.ExpressionFoundException("SchemeTag")
			Else
				m_SchemeTag = Value
				DirtyFields("SchemeTag") = "SchemeTag"
				AssignmentParams("@param_SchemeTag") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeVat is a stored Double. This class does not compute it from FreeQty or from any tax
		''' code.
		''' </summary>
		Public Property FreeVat As Double
			Get
				If Not IsAffected Then
					Return m_FreeVat
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeVat") Then
				Throw New Fennoren.ExpressionFoundException("FreeVat")
			Else
				m_FreeVat = Value
				DirtyFields("FreeVat") = "FreeVat"
				AssignmentParams("@param_FreeVat") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Rate1 and Rate2 are two independent Double columns. Neither setter reads or writes the
		''' other.
		''' </summary>
		Public Property Rate1 As Double
			Get
				If Not IsAffected Then
					Return m_Rate1
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Rate1") Then
				Throw New Fennoren.ExpressionFoundException("Rate1")
			Else
				m_Rate1 = Value
				DirtyFields("Rate1") = "Rate1"
				AssignmentParams("@param_Rate1") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A value assigned to Rate2 is kept at full Double precision, with no rounding applied.
		''' </summary>
		Public Property Rate2 As Double
			Get
				If Not IsAffected Then
					Return m_Rate2
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Rate2") Then
				Throw New Fennoren.ExpressionFoundException("Rate2")
			Else
				m_Rate2 = Value
				DirtyFields("Rate2") = "Rate2"
				AssignmentParams("@param_Rate2") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' UserName is stored exactly as assigned. This class never fills it in on its own.
		''' </summary>
		Public Property UserName As String
			Get
				If Not IsAffected Then
					Return m_UserName
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_UserName") Then
				Throw New Fennoren.ExpressionFoundException("UserName")
			Else
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning this property leaves StatisticUpdated untouched, and each of the two queues
		''' its own parameter.
		''' </summary>
		Public Property IsStatisticsUpdated As Boolean
			Get
				If Not IsAffected Then
					Return m_IsStatisticsUpdated
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
				Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
			Else
				m_IsStatisticsUpdated = Value
				DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
				AssignmentParams("@param_IsStatisticsUpdated") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' MRPTotal keeps whatever value it is given. It is not recalculated when MRP or any
		''' quantity changes.
		''' </summary>
		Public Property MRPTotal As Double
			Get
				If Not IsAffected Then
					Return m_MRPTotal
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_MRPTotal") Then
				Throw New Fennoren.ExpressionFoundException("MRPTotal")
			Else
				m_MRPTotal = Value
				DirtyFields("MRPTotal") = "MRPTotal"
				AssignmentParams("@param_MRPTotal") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' RetailMargin is separate from Margin, MarginOnCost and MarginOnSale, and is queued only
		''' when set through this property.
		''' </summary>
		Public Property RetailMargin As Double
			Get
				If Not IsAffected Then
					Return m_RetailMargin
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_RetailMargin") Then
				Throw New Fennoren.ExpressionFoundException("RetailMargin")
			Else
				m_RetailMargin = Value
				DirtyFields("RetailMargin") = "RetailMargin"
				AssignmentParams("@param_RetailMargin") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' RackCode is an Integer held as given. Nothing here checks it against SubLocation or
		''' Locationid.
		''' </summary>
		Public Property RackCode As Integer
			Get
				If Not IsAffected Then
					Return m_RackCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_RackCode") Then
				Throw New Fennoren.ExpressionFoundException("RackCode")
			Else
				m_RackCode = Value
				DirtyFields("RackCode") = "RackCode"
				AssignmentParams("@param_RackCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeSchemeCode is independent of SchemeTag and FreeTag. Setting it does not change
		''' either one.
		''' </summary>
		Public Property FreeSchemeCode As Integer
			Get
				If Not IsAffected Then
					Return m_FreeSchemeCode
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
				Throw New Fennoren.ExpressionFoundException("FreeSchemeCode")
			Else
				m_FreeSchemeCode = Value
				DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
				AssignmentParams("@param_FreeSchemeCode") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' A percentage above 100 or below 0 is accepted, so 150 is stored and queued unchanged.
		''' </summary>
		Public Property ProductDiscPercent As Double
			Get
				If Not IsAffected Then
					Return m_ProductDiscPercent
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
				Throw New Fennoren.ExpressionFoundException("ProductDiscPercent")
			Else
				m_ProductDiscPercent = Value
				DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
				AssignmentParams("@param_ProductDiscPercent") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' ReferenceType is free text, and it is not checked against ReferenceNumber or
		''' ReferenceDate.
		''' </summary>
		Public Property ReferenceType As String
			Get
				If Not IsAffected Then
					Return m_ReferenceType
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReferenceType") Then
				Throw New Fennoren.ExpressionFoundException("ReferenceType")
			Else
				m_ReferenceType = Value
				DirtyFields("ReferenceType") = "ReferenceType"
				AssignmentParams("@param_ReferenceType") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' OrderQuantity is a Double, so fractional quantities such as 2.5 are kept without
		''' rounding.
		''' </summary>
		Public Property OrderQuantity As Double
			Get
				If Not IsAffected Then
					Return m_OrderQuantity
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
				Throw New Fennoren.ExpressionFoundException("OrderQuantity")
			Else
				m_OrderQuantity = Value
				DirtyFields("OrderQuantity") = "OrderQuantity"
				AssignmentParams("@param_OrderQuantity") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' SplitLevel accepts any Byte. Assigning Nothing stores and queues 0.
		''' </summary>
		Public Property SplitLevel As Byte
			Get
				If Not IsAffected Then
					Return m_SplitLevel
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SplitLevel") Then
				Throw New Fennoren.ExpressionFoundException("SplitLevel")
			Else
				m_SplitLevel = Value
				DirtyFields("SplitLevel") = "SplitLevel"
				AssignmentParams("@param_SplitLevel") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BatchLocked is a Byte, not a Boolean. A caller testing it must compare with a number,
		''' and any value from 1 to 255 is stored as given.
		''' </summary>
		Public Property BatchLocked As Byte
			Get
				If Not IsAffected Then
					Return m_BatchLocked
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BatchLocked") Then
				Throw New Fennoren.ExpressionFoundException("BatchLocked")
			Else
				m_BatchLocked = Value
				DirtyFields("BatchLocked") = "BatchLocked"
				AssignmentParams("@param_BatchLocked") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BatchReleasedDate is not set when BatchLocked changes. Each property writes only its own
		''' column.
		''' </summary>
		Public Property BatchReleasedDate As Date
			Get
				If Not IsAffected Then
					Return m_BatchReleasedDate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
				Throw New Fennoren.ExpressionFoundException("BatchReleasedDate")
			Else
				m_BatchReleasedDate = Value
				DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
				AssignmentParams("@param_BatchReleasedDate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BatchReleasedUser is text stored as given. It is not filled from UserName.
		''' </summary>
		Public Property BatchReleasedUser As String
			Get
				If Not IsAffected Then
					Return m_BatchReleasedUser
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
				Throw New Fennoren.ExpressionFoundException("BatchReleasedUser")
			Else
				m_BatchReleasedUser = Value
				DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
				AssignmentParams("@param_BatchReleasedUser") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' FreeStockInSchemes and DiscountStockInSchemes are separate Double columns, each queued
		''' only when set.
		''' </summary>
		Public Property FreeStockInSchemes As Double
			Get
				If Not IsAffected Then
					Return m_FreeStockInSchemes
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FreeStockInSchemes") Then
				Throw New Fennoren.ExpressionFoundException("FreeStockInSchemes")
			Else
				m_FreeStockInSchemes = Value
				DirtyFields("FreeStockInSchemes") = "FreeStockInSchemes"
				AssignmentParams("@param_FreeStockInSchemes") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property DiscountStockInSchemes As Double
			Get
				If Not IsAffected Then
					Return m_DiscountStockInSchemes
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_DiscountStockInSchemes") Then
				Throw New Fennoren.ExpressionFoundException("DiscountStockInSchemes")
			Else
				m_DiscountStockInSchemes = Value
				DirtyFields("DiscountStockInSchemes") = "DiscountStockInSchemes"
				AssignmentParams("@param_DiscountStockInSchemes") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' CESSAmount is a stored Double. It is not derived from Taxamount or Totaltax here.
		''' </summary>
		Public Property CESSAmount As Double
			Get
				If Not IsAffected Then
					Return m_CESSAmount
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CESSAmount") Then
				Throw New Fennoren.ExpressionFoundException("CESSAmount")
			Else
				m_CESSAmount = Value
				DirtyFields("CESSAmount") = "CESSAmount"
				AssignmentParams("@param_CESSAmount") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' TradeDiscPercent is independent of ProductDiscPercent. Neither is applied to any price
		''' in this class.
		''' </summary>
		Public Property TradeDiscPercent As Double
			Get
				If Not IsAffected Then
					Return m_TradeDiscPercent
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TradeDiscPercent") Then
				Throw New Fennoren.ExpressionFoundException("TradeDiscPercent")
			Else
				m_TradeDiscPercent = Value
				DirtyFields("TradeDiscPercent") = "TradeDiscPercent"
				AssignmentParams("@param_TradeDiscPercent") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' GiftVoucherRange is kept as text, with no parsing of its contents.
		''' </summary>
		Public Property GiftVoucherRange As String
			Get
				If Not IsAffected Then
					Return m_GiftVoucherRange
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_GiftVoucherRange") Then
				Throw New Fennoren.ExpressionFoundException("GiftVoucherRange")
			Else
				m_GiftVoucherRange = Value
				DirtyFields("GiftVoucherRange") = "GiftVoucherRange"
				AssignmentParams("@param_GiftVoucherRange") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' ExpectedOutputQuantity, PendingQuantity and WastageQuantity are three independent Double
		''' columns. No setter keeps a sum or difference between them.
		''' </summary>
		Public Property ExpectedOutputQuantity As Double
			Get
				If Not IsAffected Then
					Return m_ExpectedOutputQuantity
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ExpectedOutputQuantity") Then
				Throw New Fennoren.ExpressionFoundException("ExpectedOutputQuantity")
			Else
				m_ExpectedOutputQuantity = Value
				DirtyFields("ExpectedOutputQuantity") = "ExpectedOutputQuantity"
				AssignmentParams("@param_ExpectedOutputQuantity") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property PendingQuantity As Double
			Get
				If Not IsAffected Then
					Return m_PendingQuantity
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_PendingQuantity") Then
				Throw New Fennoren.ExpressionFoundException("PendingQuantity")
			Else
				m_PendingQuantity = Value
				DirtyFields("PendingQuantity") = "PendingQuantity"
				AssignmentParams("@param_PendingQuantity") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property WastageQuantity As Double
			Get
				If Not IsAffected Then
					Return m_WastageQuantity
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_WastageQuantity") Then
				Throw New Fennoren.ExpressionFoundException("WastageQuantity")
			Else
				m_WastageQuantity = Value
				DirtyFields("WastageQuantity") = "WastageQuantity"
				AssignmentParams("@param_WastageQuantity") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BarcodePrinted is a Byte, so a count or flag up to 255 fits, and Nothing stores 0.
		''' </summary>
		Public Property BarcodePrinted As Byte
			Get
				If Not IsAffected Then
					Return m_BarcodePrinted
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BarcodePrinted") Then
				Throw New Fennoren.ExpressionFoundException("BarcodePrinted")
			Else
				m_BarcodePrinted = Value
				DirtyFields("BarcodePrinted") = "BarcodePrinted"
				AssignmentParams("@param_BarcodePrinted") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Assigning OriginalPurchaseUnit does not change Purchaseunit, and a later load overwrites
		''' only the field, not the queued parameter.
		''' </summary>
		Public Property OriginalPurchaseUnit As Double
			Get
				If Not IsAffected Then
					Return m_OriginalPurchaseUnit
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_OriginalPurchaseUnit") Then
				Throw New Fennoren.ExpressionFoundException("OriginalPurchaseUnit")
			Else
				m_OriginalPurchaseUnit = Value
				DirtyFields("OriginalPurchaseUnit") = "OriginalPurchaseUnit"
				AssignmentParams("@param_OriginalPurchaseUnit") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		Public Property OriginalSaleUnit As Double
			Get
				If Not IsAffected Then
					Return m_OriginalSaleUnit
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_OriginalSaleUnit") Then
				Throw New Fennoren.ExpressionFoundException("OriginalSaleUnit")
			Else
				m_OriginalSaleUnit = Value
				DirtyFields("OriginalSaleUnit") = "OriginalSaleUnit"
				AssignmentParams("@param_OriginalSaleUnit") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' Nothing here checks that the value is unique. Two instances can hold and queue the same
		''' UniqueRefNumber.
		''' </summary>
		Public Property UniqueRefNumber As String
			Get
				If Not IsAffected Then
					Return m_UniqueRefNumber
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_UniqueRefNumber") Then
				Throw New Fennoren.ExpressionFoundException("UniqueRefNumber")
			Else
				m_UniqueRefNumber = Value
				DirtyFields("UniqueRefNumber") = "UniqueRefNumber"
				AssignmentParams("@param_UniqueRefNumber") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' UniqueRefDate is a full Date. Assigning Nothing stores and queues 1 January 0001.
		''' </summary>
		Public Property UniqueRefDate As Date
			Get
				If Not IsAffected Then
					Return m_UniqueRefDate
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_UniqueRefDate") Then
				Throw New Fennoren.ExpressionFoundException("UniqueRefDate")
			Else
				m_UniqueRefDate = Value
				DirtyFields("UniqueRefDate") = "UniqueRefDate"
				AssignmentParams("@param_UniqueRefDate") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' AdjustedTempStock accepts negative values, so a stock adjustment below zero is stored as
		''' given.
		''' </summary>
		Public Property AdjustedTempStock As Double
			Get
				If Not IsAffected Then
					Return m_AdjustedTempStock
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_AdjustedTempStock") Then
				Throw New Fennoren.ExpressionFoundException("AdjustedTempStock")
			Else
				m_AdjustedTempStock = Value
				DirtyFields("AdjustedTempStock") = "AdjustedTempStock"
				AssignmentParams("@param_AdjustedTempStock") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' GiftCardRange, like GiftVoucherRange, is plain text, stored and queued without any
		''' format check.
		''' </summary>
		Public Property GiftCardRange As String
			Get
				If Not IsAffected Then
					Return m_GiftCardRange
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_GiftCardRange") Then
				Throw New Fennoren.ExpressionFoundException("GiftCardRange")
			Else
				m_GiftCardRange = Value
				DirtyFields("GiftCardRange") = "GiftCardRange"
				AssignmentParams("@param_GiftCardRange") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' BatchSerialGroupId is an Integer. A Long too large for it throws OverflowException
		''' before this setter runs.
		''' </summary>
		Public Property BatchSerialGroupId As Integer
			Get
				If Not IsAffected Then
					Return m_BatchSerialGroupId
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BatchSerialGroupId") Then
				Throw New Fennoren.ExpressionFoundException("BatchSerialGroupId")
			Else
				m_BatchSerialGroupId = Value
				DirtyFields("BatchSerialGroupId") = "BatchSerialGroupId"
				AssignmentParams("@param_BatchSerialGroupId") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' AdditionalCost is not added to Itemcost or to any total here.
		''' </summary>
		Public Property AdditionalCost As Double
			Get
				If Not IsAffected Then
					Return m_AdditionalCost
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_AdditionalCost") Then
				Throw New Fennoren.ExpressionFoundException("AdditionalCost")
			Else
				m_AdditionalCost = Value
				DirtyFields("AdditionalCost") = "AdditionalCost"
				AssignmentParams("@param_AdditionalCost") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' OriginalItemCost is written only through this property or by a load, and Itemcost is
		''' never copied into it.
		''' </summary>
		Public Property OriginalItemCost As Double
			Get
				If Not IsAffected Then
					Return m_OriginalItemCost
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_OriginalItemCost") Then
				Throw New Fennoren.ExpressionFoundException("OriginalItemCost")
			Else
				m_OriginalItemCost = Value
				DirtyFields("OriginalItemCost") = "OriginalItemCost"
				AssignmentParams("@param_OriginalItemCost") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property
		''' <summary>
		''' NewProductGroupId is the last property, and its column is also the last one read in
		''' SetFieldValuesToFieldMembers.
		''' </summary>
		Public Property NewProductGroupId As Integer
			Get
				If Not IsAffected Then
					Return m_NewProductGroupId
				Else
					Throw New NoCurrentH_PurchaseTransException()
				End If
			End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_NewProductGroupId") Then
				Throw New Fennoren.ExpressionFoundException("NewProductGroupId")
			Else
				m_NewProductGroupId = Value
				DirtyFields("NewProductGroupId") = "NewProductGroupId"
				AssignmentParams("@param_NewProductGroupId") = Value
			End If
			Else
				Throw New NoCurrentH_PurchaseTransException()
			End If
		End Set
		End Property

	''' <summary>
	''' Builds a record with no condition, and its fields stay at their type defaults. Table is
	''' assigned only after MyBase.New returns, so anything the base constructor does runs before
	''' the table name is set. Transaction defaults to Nothing and is passed on as given.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' This class itself neither opens Connection nor begins Transaction. It only passes both
		' to the base.
		MyBase.New(Connection, Transaction)
		' Both constructors assign this same table name after the base call, so a change here has
		' to be repeated in the other constructor.
		MyBase.Table="H_PurchaseTrans"
	End Sub

	''' <summary>
	''' Condition, Connection, Transaction and IsLockRequired go to the base unchanged.
	''' IsLockRequired defaults to False. Whatever the base constructor does with them happens
	''' before Table is assigned on the next line.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' No check is made on Condition in this class. An empty or Nothing Condition reaches the
		' base as it is.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Assigned after the base constructor has already run with Condition, the same order as in
		' the other constructor.
		MyBase.Table="H_PurchaseTrans"
	End Sub

		''' <summary>
		''' Copies one reader row into the backing fields directly, not through the properties.
		''' Loading therefore marks nothing in DirtyFields, adds nothing to AssignmentParams, and
		''' skips both the IsAffected check and the ExpressionParams check. The reader must already
		''' be on a row, because this method never calls Read. Overridable, so a derived class can
		''' read extra columns and then call this one for the shared set.
		''' </summary>
		Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
			' Each column is found by name through GetOrdinal, which throws when the name is not
			' in the result set. The query feeding this reader therefore has to return every
			' column named below, not only the ones a caller needs. The reads run top to bottom
			' with no rollback. If one fails part-way, the fields read before it already hold
			' their new values and the ones after it keep their old values.
			Try
                ' A DBNull column leaves its field untouched. On a fresh object that means the
                ' type default: 0, False, Nothing, or 1 January 0001 for dates. If this method
                ' runs again on the same instance, the field keeps the earlier value, so a null in
                ' the second row does not clear what the first row set.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then
                    ' Option Strict Off makes CType from Object follow the Visual Basic conversion
                    ' rules rather than a plain unbox. A decimal, bigint or numeric-text column
                    ' still loads into an Integer field. A fractional value is rounded half to
                    ' even, so 2.5 gives 2 and 3.5 gives 4. A value outside the Integer range
                    ' throws OverflowException, which ends the load at this column.
                    m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
                    End If
                ' Both GetOrdinal calls on a line must use the same spelling. If only the one
                ' inside GetValue were changed, the null check would test one column and the value
                ' would come from another.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber"))) Then
                    m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Grndate"))) Then
                    ' A datetime column converts directly. A text column is parsed with the
                    ' current culture's date rules, so the same text can load as different dates
                    ' on machines with different regional settings.
                    m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
                    End If
                ' A smallint or tinyint column widens to Integer here without loss.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode"))) Then
                    m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Productcode"))) Then
                    m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived"))) Then
                    ' Double is binary floating point. A decimal column value such as 0.1 is held
                    ' as the nearest Double, and sums built from these fields can differ from an
                    ' exact decimal total in the last digits. For example, 0.1 + 0.2 gives
                    ' 0.30000000000000004.
                    m_Stockreceived = CType(Reader.GetValue(Reader.GetOrdinal("Stockreceived")), Double)
                    End If
                ' A float column arrives as Double and is stored unchanged. A real column arrives
                ' as Single and is widened.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit"))) Then
                    m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
                    End If
                ' A money or decimal column arrives as Decimal and becomes the nearest Double,
                ' which can lose digits beyond about fifteen significant figures.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice"))) Then
                    m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit"))) Then
                    m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice"))) Then
                    m_Saleprice = CType(Reader.GetValue(Reader.GetOrdinal("Saleprice")), Double)
                    End If
                ' Totalamount is loaded as stored, with no check against Totaltax or TotalNet from
                ' the same row.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount"))) Then
                    m_Totalamount = CType(Reader.GetValue(Reader.GetOrdinal("Totalamount")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax"))) Then
                    m_Totaltax = CType(Reader.GetValue(Reader.GetOrdinal("Totaltax")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet"))) Then
                    m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription"))) Then
                    ' A text column is used as it is. A non-text column is turned into its text
                    ' form, so an int column holding 12 loads as "12".
                    m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
                    End If
                ' No Trim is applied, so trailing spaces that the reader returns stay in
                ' m_TaxStatus, and "Y  " then differs from "Y".
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxStatus"))) Then
                    m_TaxStatus = CType(Reader.GetValue(Reader.GetOrdinal("TaxStatus")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode"))) Then
                    m_Purchasetaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode"))) Then
                    m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode"))) Then
                    m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Taxid"))) Then
                    m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
                    End If
                ' A date column with no time part loads with midnight as its time.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate"))) Then
                    m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost"))) Then
                    m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount"))) Then
                    m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
                    End If
                ' MRP is read on its own. A failure here leaves MRP and every later column with
                ' its earlier value.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then
                    m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax"))) Then
                    m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax"))) Then
                    m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Margin"))) Then
                    m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost"))) Then
                    m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale"))) Then
                    m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount"))) Then
                    m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("DueQty"))) Then
                    m_DueQty = CType(Reader.GetValue(Reader.GetOrdinal("DueQty")), Double)
                    End If
                ' The query must return this column under the name ExiseDuty exactly as written
                ' here, or the lookup fails.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty"))) Then
                    m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate"))) Then
                    m_Lastreceiveddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo"))) Then
                    m_LastGRNNo = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")), Integer)
                    End If
                ' Locationid is loaded as an Integer. A bigint value outside the Integer range
                ' ends the load here.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Locationid"))) Then
                    m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
                    End If
                ' Invstatus loads as text, and a non-text column is converted to its text form.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus"))) Then
                    m_Invstatus = CType(Reader.GetValue(Reader.GetOrdinal("Invstatus")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then
                    m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount"))) Then
                    ' Cstamount is read into a Single, which keeps about seven significant digits.
                    ' For example, a column value of 1234567.89 is held as 1234567.875.
                    m_Cstamount = CType(Reader.GetValue(Reader.GetOrdinal("Cstamount")), Single)
                    End If
                ' TaxonMRP is loaded independently of MRP, even though both come from the same
                ' row.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP"))) Then
                    m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount"))) Then
                    m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SconST"))) Then
                    m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount"))) Then
                    m_Averagediscount = CType(Reader.GetValue(Reader.GetOrdinal("Averagediscount")), Double)
                    End If
                ' POId loads as an Integer. A DBNull column leaves the previous value, not 0, when
                ' this runs a second time.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("POId"))) Then
                    m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor"))) Then
                    ' ConvFactor is loaded as a whole number, so the half-to-even rounding
                    ' applies: a stored 1.5 becomes 2 and 2.5 also becomes 2.
                    m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Integer)
                    End If
                ' FreeQty is read as a Double, and fractions in the stored value are kept.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty"))) Then
                    m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice"))) Then
                    m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
                    End If
                ' ConsumerOffer loads as given, keeping any trailing spaces the reader returns.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer"))) Then
                    m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation"))) Then
                    m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FSF"))) Then
                    m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
                    End If
                ' MfrDate is read after FSF. If FSF fails to convert, MfrDate keeps its earlier
                ' value.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate"))) Then
                    m_MfrDate = CType(Reader.GetValue(Reader.GetOrdinal("MfrDate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType"))) Then
                    ' A Byte field takes 0 to 255 only. A negative value, or one above 255, throws
                    ' OverflowException here and stops the load. The same holds for SeriesTransID,
                    ' SplitLevel, BatchLocked and BarcodePrinted below.
                    m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
                    m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjust"))) Then
                    ' A bit column maps straight to Boolean. A numeric column gives True for any
                    ' non-zero value and False for 0. A text column must read "True" or "False"
                    ' (in any letter case), or the conversion throws.
                    m_StockAdjust = CType(Reader.GetValue(Reader.GetOrdinal("StockAdjust")), Boolean)
                    End If
                ' StockNotAffected is read independently of StockAdjust, so both can load as True.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected"))) Then
                    m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("StatisticUpdated"))) Then
                    m_StatisticUpdated = CType(Reader.GetValue(Reader.GetOrdinal("StatisticUpdated")), Boolean)
                    End If
                ' MainProductCode loads as an Integer, with no lookup of the product it names.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode"))) Then
                    m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode"))) Then
                    m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId"))) Then
                    m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber"))) Then
                    m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
                    End If
                ' ReferenceDate loads through the same Date conversion as the other date columns.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate"))) Then
                    m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime"))) Then
                    m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), Date)
                    End If
                ' TransactionValidity loads through the same Boolean conversion as StockAdjust.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then
                    m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
                    End If
                ' TransNo loads as text, so leading zeros stored in the column are kept.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                    m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))) Then
                    m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) Then
                    m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                    m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
                    End If
                ' BulkQty and LooseQty load separately, and no total of the two is formed.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty"))) Then
                    m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty"))) Then
                    m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
                    End If
                ' FreeTag loads as an Integer, so a bit column arrives here through the
                ' Boolean-to-Integer conversion rather than as 0 or 1 directly.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag"))) Then
                    m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag"))) Then
                    m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat"))) Then
                    m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate1"))) Then
                    m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Rate2"))) Then
                    m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
                    End If
                ' UserName loads exactly as stored, including its case.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then
                    m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
                    End If
                ' IsStatisticsUpdated is read separately from StatisticUpdated earlier in the
                ' list.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated"))) Then
                    m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal"))) Then
                    m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin"))) Then
                    m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), Double)
                    End If
                ' RackCode loads as an Integer, independent of SubLocation.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("RackCode"))) Then
                    m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode"))) Then
                    m_FreeSchemeCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent"))) Then
                    m_ProductDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType"))) Then
                    m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity"))) Then
                    m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
                    End If
                ' SplitLevel is narrowed to Byte, so the stored value has to lie from 0 to 255 for
                ' the load to continue.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel"))) Then
                    m_SplitLevel = CType(Reader.GetValue(Reader.GetOrdinal("SplitLevel")), Byte)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked"))) Then
                    m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)
                    End If
                ' BatchReleasedDate loads with its stored time of day.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate"))) Then
                    m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser"))) Then
                    m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockInSchemes"))) Then
                    m_FreeStockInSchemes = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockInSchemes")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockInSchemes"))) Then
                    m_DiscountStockInSchemes = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockInSchemes")), Double)
                    End If
                ' CESSAmount is converted from the column's type to Double like the other amounts.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("CESSAmount"))) Then
                    m_CESSAmount = CType(Reader.GetValue(Reader.GetOrdinal("CESSAmount")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TradeDiscPercent"))) Then
                    m_TradeDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("TradeDiscPercent")), Double)
                    End If
                ' GiftVoucherRange loads as text, with no parsing.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherRange"))) Then
                    m_GiftVoucherRange = CType(Reader.GetValue(Reader.GetOrdinal("GiftVoucherRange")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedOutputQuantity"))) Then
                    m_ExpectedOutputQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ExpectedOutputQuantity")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("PendingQuantity"))) Then
                    m_PendingQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PendingQuantity")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("WastageQuantity"))) Then
                    m_WastageQuantity = CType(Reader.GetValue(Reader.GetOrdinal("WastageQuantity")), Double)
                    End If
                ' BarcodePrinted is one of the five Byte columns. An out-of-range value stops the
                ' load here, and the columns read after it keep their earlier values.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BarcodePrinted"))) Then
                    m_BarcodePrinted = CType(Reader.GetValue(Reader.GetOrdinal("BarcodePrinted")), Byte)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OriginalPurchaseUnit"))) Then
                    m_OriginalPurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("OriginalPurchaseUnit")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OriginalSaleUnit"))) Then
                    m_OriginalSaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("OriginalSaleUnit")), Double)
                    End If
                ' UniqueRefNumber loads as text and is not checked for uniqueness.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefNumber"))) Then
                    m_UniqueRefNumber = CType(Reader.GetValue(Reader.GetOrdinal("UniqueRefNumber")), String)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefDate"))) Then
                    m_UniqueRefDate = CType(Reader.GetValue(Reader.GetOrdinal("UniqueRefDate")), Date)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedTempStock"))) Then
                    m_AdjustedTempStock = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedTempStock")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardRange"))) Then
                    m_GiftCardRange = CType(Reader.GetValue(Reader.GetOrdinal("GiftCardRange")), String)
                    End If
                ' BatchSerialGroupId loads as an Integer like the other group identifiers.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchSerialGroupId"))) Then
                    m_BatchSerialGroupId = CType(Reader.GetValue(Reader.GetOrdinal("BatchSerialGroupId")), Integer)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost"))) Then
                    m_AdditionalCost = CType(Reader.GetValue(Reader.GetOrdinal("AdditionalCost")), Double)
                    End If
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost"))) Then
                    m_OriginalItemCost = CType(Reader.GetValue(Reader.GetOrdinal("OriginalItemCost")), Double)
                    End If
                ' This is the last column read. A failure on any earlier column means this field
                ' keeps its previous value.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("NewProductGroupId"))) Then
                    m_NewProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("NewProductGroupId")), Integer)
                    End If
            Catch ex As System.Exception
                ' Whatever a read above raised is thrown again to the caller, so no column failure
                ' is swallowed. The fields already assigned before the failure stay assigned.
                Throw ex
			End Try
		End Sub

End Class
