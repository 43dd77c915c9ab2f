' Maps one row of the RejectedBatches table onto an abstract, serializable object built on
' GenericWrapper. Each column has a private field and a matching property. The getters and setters
' refuse to work once the base reports IsAffected, and the setters also refuse any column already
' bound to an expression in ExpressionParams. A successful set stores the value, records the
' column name in DirtyFields and puts the value in AssignmentParams under "@param_" plus the
' column name; both collections belong to the base class. The constructors fix the table name, and
' SetFieldValuesToFieldMembers fills the fields from a data reader by column name, leaving a field
' unchanged where its column is NULL.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' MustInherit means only subclasses can be created, and both constructors are Protected to match.
''' Serializable lets the field values below travel with the object when it is serialized, which
''' also requires GenericWrapper to be serializable for serialization to succeed.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericRejectedBatch
	Inherits GenericWrapper


#Region " Field Members "

	''' <summary>
	''' Each field keeps the last value that was either loaded by SetFieldValuesToFieldMembers or
	''' assigned through its property. Until one of those happens it holds its type default, so
	''' BatchCode reads 0 rather than signalling that no row is present.
	''' </summary>
	Private m_BatchCode As Integer
	Private m_ProductCode As Integer
	''' <summary>
	''' The stock and money fields are Double and are held in binary floating point, so a sum such
	''' as 0.1 + 0.2 may read back as 0.30000000000000004 rather than exactly 0.3.
	''' </summary>
	Private m_Stock As Double
	Private m_FreeStock As Double
	Private m_DisStock As Double
	Private m_TemporaryStock As Double
	Private m_DCTemporaryStock As Double
	Private m_GodownStock As Double
	Private m_VanStock As Double
	''' <summary>
	''' String fields start as Nothing and stay Nothing when their column is NULL on load, so
	''' callers reading BatchDescription or the other text properties must handle Nothing.
	''' </summary>
	Private m_BatchDescription As String
	''' <summary>
	''' Date fields default to #1/1/0001# (Date.MinValue) and keep that value when the column is
	''' NULL on a first load, which cannot be told apart from a stored date with that same value.
	''' </summary>
	Private m_ExpiryDate As Date
	Private m_PurchaseTaxCode As Integer
	Private m_PurchasePrice As Double
	Private m_PurchaseUnit As Double
	Private m_SalesTaxCode As Integer
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_MRP As Double
	Private m_TaxAmount As Double
	Private m_SurchargeBeforeTax As Double
	Private m_SurchargeAfterTax As Double
	Private m_ItemCost As Double
	Private m_Margin As Double
	Private m_MarginOnCost As Double
	Private m_MarginOnSale As Double
	Private m_MarginWithoutFreeOnCost As Double
	Private m_MarginWithoutFreeOnSale As Double
	Private m_PreviousMargin As Double
	Private m_SupplierCode As String
	Private m_InvoiceNumber As String
	Private m_InvoiceDate As Date
	Private m_GrnNumber As Integer
	Private m_GrnDate As Date
	Private m_Rate1 As Double
	Private m_Rate2 As Double
	''' <summary>
	''' Boolean fields default to False, so a NULL ConsumerOffer or IsLocked column on a first load
	''' reads the same as a stored False.
	''' </summary>
	Private m_ConsumerOffer As Boolean
	Private m_OfferDescription As String
	Private m_LastReceivedDate As Date
	Private m_LastSaleDate As Date
	Private m_FirstRecivedDate As Date
	Private m_FirstSoldDate As Date
	Private m_ExciseDuty As Double
	Private m_RetailPrice As Double
	Private m_RetailMargin As Double
	Private m_ManufacturingDate As Date
	Private m_LocationId As Integer
	Private m_SubLocation As String
	Private m_IsLocked As Boolean
	''' <summary>
	''' ConvFactor is an Integer, unlike the Double quantities around it, so any fractional value
	''' reaching it is converted to a whole number by VB conversion rules.
	''' </summary>
	Private m_ConvFactor As Integer
	Private m_FSF As Double
	Private m_CSTStkValue As Double
	Private m_GrsStkValueatCost As Double
	Private m_GrsStkValueatSale As Double
	Private m_GrsStkValueatPurchase As Double
	Private m_TaxStkValueatCost As Double
	Private m_TaxStkValueatSale As Double
	Private m_TaxStkValueatPurchase As Double
	Private m_NetStkValueatCost As Double
	Private m_NetStkValueatSale As Double
	Private m_NetStkValueatPurchase As Double
	Private m_GenBatchCode As Integer
	Private m_AdjustmentType As String
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_ReferenceType As String

#End Region

#Region " Field Member Properties "

   Public Property BatchCode() As Integer
     Get
       ' IsAffected comes from GenericWrapper. While it is True, the getter throws
       ' NoCurrentRejectedBatchException instead of returning a field value.
       If Not IsAffected Then
         Return m_BatchCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       ' The IsAffected check runs before the expression check, so on an affected object the
       ' caller gets NoCurrentRejectedBatchException even when the column also has an expression
       ' registered.
       If Not IsAffected Then
         ' A column already given an expression in ExpressionParams cannot also be given a plain
         ' value. The check uses the full parameter name with its "@param_" prefix, while the
         ' exception reports only the bare name "BatchCode".
         If ExpressionParams.ContainsKey("@param_BatchCode") Then
           Throw New ExpressionFoundException("BatchCode")
         Else
           ' Nothing is stored when either guard throws, so a failed set leaves the field,
           ' DirtyFields and AssignmentParams exactly as they were.
           m_BatchCode = Value
           ' DirtyFields is written with the column name as both key and value, so assigning
           ' BatchCode twice writes under the same key instead of adding a second entry.
           DirtyFields("BatchCode") = "BatchCode"
           ' AssignmentParams receives the boxed value under the parameter name. Setting BatchCode
           ' to 12 and then 15 leaves 15 under "@param_BatchCode", because both writes use that
           ' one key and the later write is the one left there.
           AssignmentParams("@param_BatchCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The setter writes the field before the two bookkeeping collections, so a getter call right
   ''' after a successful set returns the new value. Nothing in this class writes that value to the
   ''' table.
   ''' </summary>
   Public Property ProductCode() As Integer
     Get
       If Not IsAffected Then
         Return m_ProductCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         ' The ExpressionFoundException carries the name ProductCode, which is how a caller can
         ' tell which of the many columns caused the refusal.
         If ExpressionParams.ContainsKey("@param_ProductCode") Then
           Throw New ExpressionFoundException("ProductCode")
         Else
           m_ProductCode = Value
           DirtyFields("ProductCode") = "ProductCode"
           AssignmentParams("@param_ProductCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Stock is loaded from the Stock column as a Double. A NULL there on load leaves the previous
   ''' value, so an object that has never loaded a value shows 0, and an object that has loaded
   ''' before keeps what it last held.
   ''' </summary>
   Public Property Stock() As Double
     Get
       If Not IsAffected Then
         Return m_Stock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_Stock") Then
           Throw New ExpressionFoundException("Stock")
         Else
           m_Stock = Value
           DirtyFields("Stock") = "Stock"
           AssignmentParams("@param_Stock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Negative or fractional values are accepted as given, because the setter checks only
   ''' IsAffected and ExpressionParams and never the range of the number.
   ''' </summary>
   Public Property FreeStock() As Double
     Get
       If Not IsAffected Then
         Return m_FreeStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FreeStock") Then
           Throw New ExpressionFoundException("FreeStock")
         Else
           m_FreeStock = Value
           DirtyFields("FreeStock") = "FreeStock"
           AssignmentParams("@param_FreeStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Writing DisStock does not touch Stock, FreeStock or any other stock field. Each column is
   ''' tracked separately in DirtyFields, so only the columns actually set are marked.
   ''' </summary>
   Public Property DisStock() As Double
     Get
       If Not IsAffected Then
         Return m_DisStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_DisStock") Then
           Throw New ExpressionFoundException("DisStock")
         Else
           m_DisStock = Value
           DirtyFields("DisStock") = "DisStock"
           AssignmentParams("@param_DisStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Setting TemporaryStock to its current value still marks it dirty and records a parameter,
   ''' because the setter never compares the new value with the old one.
   ''' </summary>
   Public Property TemporaryStock() As Double
     Get
       If Not IsAffected Then
         Return m_TemporaryStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
           Throw New ExpressionFoundException("TemporaryStock")
         Else
           m_TemporaryStock = Value
           DirtyFields("TemporaryStock") = "TemporaryStock"
           AssignmentParams("@param_TemporaryStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Because the getter is guarded, even reading DCTemporaryStock can throw. Code that inspects
   ''' several fields after IsAffected becomes True fails on the first property it touches.
   ''' </summary>
   Public Property DCTemporaryStock() As Double
     Get
       If Not IsAffected Then
         Return m_DCTemporaryStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
           Throw New ExpressionFoundException("DCTemporaryStock")
         Else
           m_DCTemporaryStock = Value
           DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
           AssignmentParams("@param_DCTemporaryStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The expression check happens only when the setter runs. If an expression for GodownStock is
   ''' registered after a value was set, the earlier entries in DirtyFields and AssignmentParams
   ''' remain.
   ''' </summary>
   Public Property GodownStock() As Double
     Get
       If Not IsAffected Then
         Return m_GodownStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GodownStock") Then
           Throw New ExpressionFoundException("GodownStock")
         Else
           m_GodownStock = Value
           DirtyFields("GodownStock") = "GodownStock"
           AssignmentParams("@param_GodownStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' VanStock accepts NaN and the infinities unchanged, since the setter performs no numeric
   ''' validation.
   ''' </summary>
   Public Property VanStock() As Double
     Get
       If Not IsAffected Then
         Return m_VanStock
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_VanStock") Then
           Throw New ExpressionFoundException("VanStock")
         Else
           m_VanStock = Value
           DirtyFields("VanStock") = "VanStock"
           AssignmentParams("@param_VanStock") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' A Nothing assigned to BatchDescription is stored and passed to AssignmentParams as Nothing.
   ''' This setter does no conversion to DBNull.Value.
   ''' </summary>
   Public Property BatchDescription() As String
     Get
       If Not IsAffected Then
         Return m_BatchDescription
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_BatchDescription") Then
           Throw New ExpressionFoundException("BatchDescription")
         Else
           m_BatchDescription = Value
           DirtyFields("BatchDescription") = "BatchDescription"
           AssignmentParams("@param_BatchDescription") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ExpiryDate is not compared with ManufacturingDate or any other date. Any Date, including
   ''' Date.MinValue, is accepted and recorded.
   ''' </summary>
   Public Property ExpiryDate() As Date
     Get
       If Not IsAffected Then
         Return m_ExpiryDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
           Throw New ExpressionFoundException("ExpiryDate")
         Else
           m_ExpiryDate = Value
           DirtyFields("ExpiryDate") = "ExpiryDate"
           AssignmentParams("@param_ExpiryDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' PurchaseTaxCode is stored as a plain Integer. This class neither looks up nor checks the code
   ''' against any other table.
   ''' </summary>
   Public Property PurchaseTaxCode() As Integer
     Get
       If Not IsAffected Then
         Return m_PurchaseTaxCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
           Throw New ExpressionFoundException("PurchaseTaxCode")
         Else
           m_PurchaseTaxCode = Value
           DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
           AssignmentParams("@param_PurchaseTaxCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' PurchasePrice is independent of ItemCost, TaxAmount and the margin fields, so changing it
   ''' recalculates none of them. The caller must set those derived figures if they are to change
   ''' together.
   ''' </summary>
   Public Property PurchasePrice() As Double
     Get
       If Not IsAffected Then
         Return m_PurchasePrice
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
           Throw New ExpressionFoundException("PurchasePrice")
         Else
           m_PurchasePrice = Value
           DirtyFields("PurchasePrice") = "PurchasePrice"
           AssignmentParams("@param_PurchasePrice") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' PurchaseUnit is a Double, so a value such as 0.5 is kept as is rather than rounded to a whole
   ''' unit.
   ''' </summary>
   Public Property PurchaseUnit() As Double
     Get
       If Not IsAffected Then
         Return m_PurchaseUnit
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
           Throw New ExpressionFoundException("PurchaseUnit")
         Else
           m_PurchaseUnit = Value
           DirtyFields("PurchaseUnit") = "PurchaseUnit"
           AssignmentParams("@param_PurchaseUnit") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' SalesTaxCode and PurchaseTaxCode are separate columns with separate keys, so setting one
   ''' never marks the other dirty or blocks it.
   ''' </summary>
   Public Property SalesTaxCode() As Integer
     Get
       If Not IsAffected Then
         Return m_SalesTaxCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
           Throw New ExpressionFoundException("SalesTaxCode")
         Else
           m_SalesTaxCode = Value
           DirtyFields("SalesTaxCode") = "SalesTaxCode"
           AssignmentParams("@param_SalesTaxCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' SalePrice, RetailPrice and MRP are three distinct columns. Assigning one leaves the others
   ''' untouched, both in the fields and in the parameter collection.
   ''' </summary>
   Public Property SalePrice() As Double
     Get
       If Not IsAffected Then
         Return m_SalePrice
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SalePrice") Then
           Throw New ExpressionFoundException("SalePrice")
         Else
           m_SalePrice = Value
           DirtyFields("SalePrice") = "SalePrice"
           AssignmentParams("@param_SalePrice") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property SaleUnit() As Double
     Get
       If Not IsAffected Then
         Return m_SaleUnit
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SaleUnit") Then
           Throw New ExpressionFoundException("SaleUnit")
         Else
           m_SaleUnit = Value
           DirtyFields("SaleUnit") = "SaleUnit"
           AssignmentParams("@param_SaleUnit") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The exception argument and both keys use the name MRP spelled exactly as the reader's column
   ''' name. The spelling must stay in step everywhere if the column is renamed.
   ''' </summary>
   Public Property MRP() As Double
     Get
       If Not IsAffected Then
         Return m_MRP
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MRP") Then
           Throw New ExpressionFoundException("MRP")
         Else
           m_MRP = Value
           DirtyFields("MRP") = "MRP"
           AssignmentParams("@param_MRP") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' TaxAmount holds whatever was loaded or assigned. Nothing in this class computes it from the
   ''' price or tax-code fields.
   ''' </summary>
   Public Property TaxAmount() As Double
     Get
       If Not IsAffected Then
         Return m_TaxAmount
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TaxAmount") Then
           Throw New ExpressionFoundException("TaxAmount")
         Else
           m_TaxAmount = Value
           DirtyFields("TaxAmount") = "TaxAmount"
           AssignmentParams("@param_TaxAmount") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The before-tax and after-tax surcharges are tracked as two independent columns, and this
   ''' class enforces no relation or ordering between them.
   ''' </summary>
   Public Property SurchargeBeforeTax() As Double
     Get
       If Not IsAffected Then
         Return m_SurchargeBeforeTax
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
           Throw New ExpressionFoundException("SurchargeBeforeTax")
         Else
           m_SurchargeBeforeTax = Value
           DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
           AssignmentParams("@param_SurchargeBeforeTax") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' SurchargeAfterTax can be set without SurchargeBeforeTax ever being set. Only the columns
   ''' actually assigned end up in DirtyFields.
   ''' </summary>
   Public Property SurchargeAfterTax() As Double
     Get
       If Not IsAffected Then
         Return m_SurchargeAfterTax
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
           Throw New ExpressionFoundException("SurchargeAfterTax")
         Else
           m_SurchargeAfterTax = Value
           DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
           AssignmentParams("@param_SurchargeAfterTax") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' On a loaded object, ItemCost returns the value of the ItemCost column at load time. It reads
   ''' 0 if that column was NULL and no earlier load or set supplied a value.
   ''' </summary>
   Public Property ItemCost() As Double
     Get
       If Not IsAffected Then
         Return m_ItemCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ItemCost") Then
           Throw New ExpressionFoundException("ItemCost")
         Else
           m_ItemCost = Value
           DirtyFields("ItemCost") = "ItemCost"
           AssignmentParams("@param_ItemCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Margin and the four MarginOn and MarginWithoutFree properties below are independent stored
   ''' values. None of them is derived here from ItemCost or the sale prices.
   ''' </summary>
   Public Property Margin() As Double
     Get
       If Not IsAffected Then
         Return m_Margin
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_Margin") Then
           Throw New ExpressionFoundException("Margin")
         Else
           m_Margin = Value
           DirtyFields("Margin") = "Margin"
           AssignmentParams("@param_Margin") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property MarginOnCost() As Double
     Get
       If Not IsAffected Then
         Return m_MarginOnCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
           Throw New ExpressionFoundException("MarginOnCost")
         Else
           m_MarginOnCost = Value
           DirtyFields("MarginOnCost") = "MarginOnCost"
           AssignmentParams("@param_MarginOnCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' MarginOnSale is checked and recorded only under its own names, so an expression entry for
   ''' MarginOnCost does not block it.
   ''' </summary>
   Public Property MarginOnSale() As Double
     Get
       If Not IsAffected Then
         Return m_MarginOnSale
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
           Throw New ExpressionFoundException("MarginOnSale")
         Else
           m_MarginOnSale = Value
           DirtyFields("MarginOnSale") = "MarginOnSale"
           AssignmentParams("@param_MarginOnSale") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' These long names are plain string literals in three places besides the identifiers. A typo in
   ''' any one of them is not caught by the compiler and only shows up when the keys or the column
   ''' lookup fail to match.
   ''' </summary>
   Public Property MarginWithoutFreeOnCost() As Double
     Get
       If Not IsAffected Then
         Return m_MarginWithoutFreeOnCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
           Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
         Else
           m_MarginWithoutFreeOnCost = Value
           DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
           AssignmentParams("@param_MarginWithoutFreeOnCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' MarginWithoutFreeOnSale follows the same guard order: the affected-object check first, then
   ''' the expression check, then the three writes.
   ''' </summary>
   Public Property MarginWithoutFreeOnSale() As Double
     Get
       If Not IsAffected Then
         Return m_MarginWithoutFreeOnSale
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
           Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
         Else
           m_MarginWithoutFreeOnSale = Value
           DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
           AssignmentParams("@param_MarginWithoutFreeOnSale") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' PreviousMargin is not filled from Margin when Margin changes. The caller must set it
   ''' explicitly if it is to hold an earlier value.
   ''' </summary>
   Public Property PreviousMargin() As Double
     Get
       If Not IsAffected Then
         Return m_PreviousMargin
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
           Throw New ExpressionFoundException("PreviousMargin")
         Else
           m_PreviousMargin = Value
           DirtyFields("PreviousMargin") = "PreviousMargin"
           AssignmentParams("@param_PreviousMargin") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' SupplierCode is a String, unlike the Integer codes above, so it is kept as text, and a value
   ''' such as "007" keeps its leading zeros.
   ''' </summary>
   Public Property SupplierCode() As String
     Get
       If Not IsAffected Then
         Return m_SupplierCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SupplierCode") Then
           Throw New ExpressionFoundException("SupplierCode")
         Else
           m_SupplierCode = Value
           DirtyFields("SupplierCode") = "SupplierCode"
           AssignmentParams("@param_SupplierCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' InvoiceNumber is also text. The setter neither trims it nor changes its case before storing
   ''' and recording it.
   ''' </summary>
   Public Property InvoiceNumber() As String
     Get
       If Not IsAffected Then
         Return m_InvoiceNumber
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
           Throw New ExpressionFoundException("InvoiceNumber")
         Else
           m_InvoiceNumber = Value
           DirtyFields("InvoiceNumber") = "InvoiceNumber"
           AssignmentParams("@param_InvoiceNumber") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' InvoiceDate keeps any time-of-day part that is assigned, since the setter stores the full
   ''' Date value unchanged.
   ''' </summary>
   Public Property InvoiceDate() As Date
     Get
       If Not IsAffected Then
         Return m_InvoiceDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
           Throw New ExpressionFoundException("InvoiceDate")
         Else
           m_InvoiceDate = Value
           DirtyFields("InvoiceDate") = "InvoiceDate"
           AssignmentParams("@param_InvoiceDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' GrnNumber is an Integer while InvoiceNumber is a String. Changing the type of either means
   ''' changing its field, property and reader conversion together.
   ''' </summary>
   Public Property GrnNumber() As Integer
     Get
       If Not IsAffected Then
         Return m_GrnNumber
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GrnNumber") Then
           Throw New ExpressionFoundException("GrnNumber")
         Else
           m_GrnNumber = Value
           DirtyFields("GrnNumber") = "GrnNumber"
           AssignmentParams("@param_GrnNumber") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' GrnDate and InvoiceDate are separate columns, and no rule here ties one date to the other.
   ''' </summary>
   Public Property GrnDate() As Date
     Get
       If Not IsAffected Then
         Return m_GrnDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GrnDate") Then
           Throw New ExpressionFoundException("GrnDate")
         Else
           m_GrnDate = Value
           DirtyFields("GrnDate") = "GrnDate"
           AssignmentParams("@param_GrnDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property Rate1() As Double
     Get
       If Not IsAffected Then
         Return m_Rate1
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_Rate1") Then
           Throw New ExpressionFoundException("Rate1")
         Else
           m_Rate1 = Value
           DirtyFields("Rate1") = "Rate1"
           AssignmentParams("@param_Rate1") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property Rate2() As Double
     Get
       If Not IsAffected Then
         Return m_Rate2
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_Rate2") Then
           Throw New ExpressionFoundException("Rate2")
         Else
           m_Rate2 = Value
           DirtyFields("Rate2") = "Rate2"
           AssignmentParams("@param_Rate2") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ConsumerOffer and OfferDescription are not linked, so setting ConsumerOffer to False does not
   ''' clear OfferDescription.
   ''' </summary>
   Public Property ConsumerOffer() As Boolean
     Get
       If Not IsAffected Then
         Return m_ConsumerOffer
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Boolean)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
           Throw New ExpressionFoundException("ConsumerOffer")
         Else
           m_ConsumerOffer = Value
           DirtyFields("ConsumerOffer") = "ConsumerOffer"
           AssignmentParams("@param_ConsumerOffer") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' OfferDescription may be set whether or not ConsumerOffer is True, because the setter looks at
   ''' no other field.
   ''' </summary>
   Public Property OfferDescription() As String
     Get
       If Not IsAffected Then
         Return m_OfferDescription
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_OfferDescription") Then
           Throw New ExpressionFoundException("OfferDescription")
         Else
           m_OfferDescription = Value
           DirtyFields("OfferDescription") = "OfferDescription"
           AssignmentParams("@param_OfferDescription") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' LastReceivedDate returns #1/1/0001# if it was never loaded or set, and callers may need to
   ''' treat that value as no date.
   ''' </summary>
   Public Property LastReceivedDate() As Date
     Get
       If Not IsAffected Then
         Return m_LastReceivedDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
           Throw New ExpressionFoundException("LastReceivedDate")
         Else
           m_LastReceivedDate = Value
           DirtyFields("LastReceivedDate") = "LastReceivedDate"
           AssignmentParams("@param_LastReceivedDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' LastSaleDate changes only when it is loaded or assigned. Nothing in this class updates it in
   ''' step with any other field.
   ''' </summary>
   Public Property LastSaleDate() As Date
     Get
       If Not IsAffected Then
         Return m_LastSaleDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
           Throw New ExpressionFoundException("LastSaleDate")
         Else
           m_LastSaleDate = Value
           DirtyFields("LastSaleDate") = "LastSaleDate"
           AssignmentParams("@param_LastSaleDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The spelling FirstRecivedDate is used identically in the field, both keys and the reader
   ''' column name. It must be kept as is unless all of them change together.
   ''' </summary>
   Public Property FirstRecivedDate() As Date
     Get
       If Not IsAffected Then
         Return m_FirstRecivedDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
           Throw New ExpressionFoundException("FirstRecivedDate")
         Else
           m_FirstRecivedDate = Value
           DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
           AssignmentParams("@param_FirstRecivedDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property FirstSoldDate() As Date
     Get
       If Not IsAffected Then
         Return m_FirstSoldDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
           Throw New ExpressionFoundException("FirstSoldDate")
         Else
           m_FirstSoldDate = Value
           DirtyFields("FirstSoldDate") = "FirstSoldDate"
           AssignmentParams("@param_FirstSoldDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ExciseDuty is stored independently of TaxAmount, and neither is added into the other here.
   ''' </summary>
   Public Property ExciseDuty() As Double
     Get
       If Not IsAffected Then
         Return m_ExciseDuty
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
           Throw New ExpressionFoundException("ExciseDuty")
         Else
           m_ExciseDuty = Value
           DirtyFields("ExciseDuty") = "ExciseDuty"
           AssignmentParams("@param_ExciseDuty") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Setting RetailPrice does not recalculate RetailMargin. Both are plain stored columns.
   ''' </summary>
   Public Property RetailPrice() As Double
     Get
       If Not IsAffected Then
         Return m_RetailPrice
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_RetailPrice") Then
           Throw New ExpressionFoundException("RetailPrice")
         Else
           m_RetailPrice = Value
           DirtyFields("RetailPrice") = "RetailPrice"
           AssignmentParams("@param_RetailPrice") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' RetailMargin is held as given, and the class does not check it against RetailPrice or
   ''' ItemCost.
   ''' </summary>
   Public Property RetailMargin() As Double
     Get
       If Not IsAffected Then
         Return m_RetailMargin
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_RetailMargin") Then
           Throw New ExpressionFoundException("RetailMargin")
         Else
           m_RetailMargin = Value
           DirtyFields("RetailMargin") = "RetailMargin"
           AssignmentParams("@param_RetailMargin") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ManufacturingDate is accepted without comparison to ExpiryDate, so the two may be set in any
   ''' order and to any values.
   ''' </summary>
   Public Property ManufacturingDate() As Date
     Get
       If Not IsAffected Then
         Return m_ManufacturingDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
           Throw New ExpressionFoundException("ManufacturingDate")
         Else
           m_ManufacturingDate = Value
           DirtyFields("ManufacturingDate") = "ManufacturingDate"
           AssignmentParams("@param_ManufacturingDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' LocationId (an Integer) and SubLocation (a String) are separate columns, so setting a new
   ''' LocationId does not reset SubLocation.
   ''' </summary>
   Public Property LocationId() As Integer
     Get
       If Not IsAffected Then
         Return m_LocationId
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LocationId") Then
           Throw New ExpressionFoundException("LocationId")
         Else
           m_LocationId = Value
           DirtyFields("LocationId") = "LocationId"
           AssignmentParams("@param_LocationId") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' SubLocation is stored as the given text, or Nothing, with no check against LocationId.
   ''' </summary>
   Public Property SubLocation() As String
     Get
       If Not IsAffected Then
         Return m_SubLocation
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SubLocation") Then
           Throw New ExpressionFoundException("SubLocation")
         Else
           m_SubLocation = Value
           DirtyFields("SubLocation") = "SubLocation"
           AssignmentParams("@param_SubLocation") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' IsLocked is an ordinary column value here. Setting it to True does not stop later setters on
   ''' this object from running, since the setters check only IsAffected and ExpressionParams.
   ''' </summary>
   Public Property IsLocked() As Boolean
     Get
       If Not IsAffected Then
         Return m_IsLocked
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Boolean)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_IsLocked") Then
           Throw New ExpressionFoundException("IsLocked")
         Else
           m_IsLocked = Value
           DirtyFields("IsLocked") = "IsLocked"
           AssignmentParams("@param_IsLocked") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Where a caller's Double is implicitly converted into this Integer property, VB rounds half to
   ''' even, so 2.5 arrives as 2 and 3.5 arrives as 4.
   ''' </summary>
   Public Property ConvFactor() As Integer
     Get
       If Not IsAffected Then
         Return m_ConvFactor
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ConvFactor") Then
           Throw New ExpressionFoundException("ConvFactor")
         Else
           m_ConvFactor = Value
           DirtyFields("ConvFactor") = "ConvFactor"
           AssignmentParams("@param_ConvFactor") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property FSF() As Double
     Get
       If Not IsAffected Then
         Return m_FSF
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FSF") Then
           Throw New ExpressionFoundException("FSF")
         Else
           m_FSF = Value
           DirtyFields("FSF") = "FSF"
           AssignmentParams("@param_FSF") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property CSTStkValue() As Double
     Get
       If Not IsAffected Then
         Return m_CSTStkValue
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
           Throw New ExpressionFoundException("CSTStkValue")
         Else
           m_CSTStkValue = Value
           DirtyFields("CSTStkValue") = "CSTStkValue"
           AssignmentParams("@param_CSTStkValue") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' The nine stock-value properties that follow (gross, tax and net, each at cost, sale and
   ''' purchase) are stored separately. Gross, tax and net are never summed or checked against one
   ''' another here.
   ''' </summary>
   Public Property GrsStkValueatCost() As Double
     Get
       If Not IsAffected Then
         Return m_GrsStkValueatCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
           Throw New ExpressionFoundException("GrsStkValueatCost")
         Else
           m_GrsStkValueatCost = Value
           DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
           AssignmentParams("@param_GrsStkValueatCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property GrsStkValueatSale() As Double
     Get
       If Not IsAffected Then
         Return m_GrsStkValueatSale
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
           Throw New ExpressionFoundException("GrsStkValueatSale")
         Else
           m_GrsStkValueatSale = Value
           DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
           AssignmentParams("@param_GrsStkValueatSale") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property GrsStkValueatPurchase() As Double
     Get
       If Not IsAffected Then
         Return m_GrsStkValueatPurchase
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
           Throw New ExpressionFoundException("GrsStkValueatPurchase")
         Else
           m_GrsStkValueatPurchase = Value
           DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
           AssignmentParams("@param_GrsStkValueatPurchase") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' Setting TaxStkValueatCost = 18 after GrsStkValueatCost = 100 leaves NetStkValueatCost
   ''' unchanged, and only those two keys are added to DirtyFields.
   ''' </summary>
   Public Property TaxStkValueatCost() As Double
     Get
       If Not IsAffected Then
         Return m_TaxStkValueatCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
           Throw New ExpressionFoundException("TaxStkValueatCost")
         Else
           m_TaxStkValueatCost = Value
           DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
           AssignmentParams("@param_TaxStkValueatCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property TaxStkValueatSale() As Double
     Get
       If Not IsAffected Then
         Return m_TaxStkValueatSale
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
           Throw New ExpressionFoundException("TaxStkValueatSale")
         Else
           m_TaxStkValueatSale = Value
           DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
           AssignmentParams("@param_TaxStkValueatSale") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property TaxStkValueatPurchase() As Double
     Get
       If Not IsAffected Then
         Return m_TaxStkValueatPurchase
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
           Throw New ExpressionFoundException("TaxStkValueatPurchase")
         Else
           m_TaxStkValueatPurchase = Value
           DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
           AssignmentParams("@param_TaxStkValueatPurchase") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property NetStkValueatCost() As Double
     Get
       If Not IsAffected Then
         Return m_NetStkValueatCost
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
           Throw New ExpressionFoundException("NetStkValueatCost")
         Else
           m_NetStkValueatCost = Value
           DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
           AssignmentParams("@param_NetStkValueatCost") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property NetStkValueatSale() As Double
     Get
       If Not IsAffected Then
         Return m_NetStkValueatSale
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
           Throw New ExpressionFoundException("NetStkValueatSale")
         Else
           m_NetStkValueatSale = Value
           DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
           AssignmentParams("@param_NetStkValueatSale") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property NetStkValueatPurchase() As Double
     Get
       If Not IsAffected Then
         Return m_NetStkValueatPurchase
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Double)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
           Throw New ExpressionFoundException("NetStkValueatPurchase")
         Else
           m_NetStkValueatPurchase = Value
           DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
           AssignmentParams("@param_NetStkValueatPurchase") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' GenBatchCode is a separate Integer from BatchCode, so setting one never changes or blocks the
   ''' other.
   ''' </summary>
   Public Property GenBatchCode() As Integer
     Get
       If Not IsAffected Then
         Return m_GenBatchCode
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Integer)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
           Throw New ExpressionFoundException("GenBatchCode")
         Else
           m_GenBatchCode = Value
           DirtyFields("GenBatchCode") = "GenBatchCode"
           AssignmentParams("@param_GenBatchCode") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' AdjustmentType is free text here, and the setter enforces no list of allowed values.
   ''' </summary>
   Public Property AdjustmentType() As String
     Get
       If Not IsAffected Then
         Return m_AdjustmentType
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_AdjustmentType") Then
           Throw New ExpressionFoundException("AdjustmentType")
         Else
           m_AdjustmentType = Value
           DirtyFields("AdjustmentType") = "AdjustmentType"
           AssignmentParams("@param_AdjustmentType") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ReferenceNumber (text), ReferenceDate (a Date) and ReferenceType (text) are recorded under
   ''' separate keys and may be set in any order.
   ''' </summary>
   Public Property ReferenceNumber() As String
     Get
       If Not IsAffected Then
         Return m_ReferenceNumber
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
           Throw New ExpressionFoundException("ReferenceNumber")
         Else
           m_ReferenceNumber = Value
           DirtyFields("ReferenceNumber") = "ReferenceNumber"
           AssignmentParams("@param_ReferenceNumber") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   Public Property ReferenceDate() As Date
     Get
       If Not IsAffected Then
         Return m_ReferenceDate
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As Date)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
           Throw New ExpressionFoundException("ReferenceDate")
         Else
           m_ReferenceDate = Value
           DirtyFields("ReferenceDate") = "ReferenceDate"
           AssignmentParams("@param_ReferenceDate") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

   ''' <summary>
   ''' ReferenceType is the last column property. A new column needs its own field, property and
   ''' reader block, all using the same name string.
   ''' </summary>
   Public Property ReferenceType() As String
     Get
       If Not IsAffected Then
         Return m_ReferenceType
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Get
     Set(ByVal Value As String)
       If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ReferenceType") Then
           Throw New ExpressionFoundException("ReferenceType")
         Else
           m_ReferenceType = Value
           DirtyFields("ReferenceType") = "ReferenceType"
           AssignmentParams("@param_ReferenceType") = Value
         End If
       Else
         Throw New NoCurrentRejectedBatchException
       End If
     End Set
   End Property

#End Region

#Region " Constructors "

   ''' <summary>
   ''' Builds an object with no selection condition. The connection and the optional transaction go
   ''' to GenericWrapper, and Transaction is Nothing when the caller supplies none.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
     MyBase.New(Connection, Transaction)
     ' Table is assigned only after MyBase.New has returned, so the base constructor runs before
     ' the name "RejectedBatches" is in place.
     Table = "RejectedBatches"
   End Sub

   ''' <summary>
   ''' Passes a condition string and an IsLockRequired flag (False by default) to the base
   ''' constructor along with the connection and transaction. How the condition and lock are used is
   ''' decided in GenericWrapper.
   ''' </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
     MyBase.New(Condition, Connection, Transaction, IsLockRequired)
     ' This follows the same order as the other constructor: the table name is set after the base
     ' constructor has finished.
     Table = "RejectedBatches"
   End Sub

#End Region

#Region " Private Member Functions "

   ''' <summary>
   ''' Copies one reader row into the fields by column name. The reader must already be positioned
   ''' on a row and must expose every column named below. The method writes the m_ fields directly
   ''' rather than through the properties, so loading marks nothing in DirtyFields or
   ''' AssignmentParams and is not blocked by IsAffected or ExpressionParams. It is Overridable so
   ''' subclasses can replace or extend the load.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
     ' The Catch only rethrows, so a failure stops the load part way. Fields handled before the
     ' failing column keep their new values, and fields after it keep their old ones.
     Try
       ' GetOrdinal is called twice per column, once for the NULL test and once for the read. A
       ' column name missing from the reader makes GetOrdinal throw rather than being skipped.
       If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
         ' CType follows VB conversion rules, so a column returned as another numeric type, such
         ' as Short or Decimal, is converted to Integer. A value that cannot be converted throws
         ' InvalidCastException.
         m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
         m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
         ' With a NULL Stock column, an object that has never loaded a value keeps m_Stock = 0,
         ' while one that earlier loaded 40 keeps 40. The NULL check never resets a field.
         m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
         m_FreeStock = CType(Reader.GetValue(Reader.GetOrdinal("FreeStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
         m_DisStock = CType(Reader.GetValue(Reader.GetOrdinal("DisStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
         m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
         m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
         m_GodownStock = CType(Reader.GetValue(Reader.GetOrdinal("GodownStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
         m_VanStock = CType(Reader.GetValue(Reader.GetOrdinal("VanStock")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
         ' Text columns are cast straight to String. A NULL leaves m_BatchDescription as it was,
         ' so it stays Nothing if it was never set.
         m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
         ' A NULL ExpiryDate leaves the field at #1/1/0001# if no date was loaded or assigned
         ' before.
         m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
         m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
         m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
         m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
         m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
         m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
         m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
         m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
         m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
         m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
         m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
         m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
         m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
         m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
         m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
         m_MarginWithoutFreeOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
         m_MarginWithoutFreeOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
         m_PreviousMargin = CType(Reader.GetValue(Reader.GetOrdinal("PreviousMargin")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
         m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
         m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
         m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
         m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
         m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
         m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
         m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
         ' A bit column comes back as Boolean. Under CType a numeric value would also convert,
         ' with 0 giving False and any other number giving True.
         m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), Boolean)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
         m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
         m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
         m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
         ' The column name FirstRecivedDate must match the table's spelling exactly for GetOrdinal
         ' to find it.
         m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
         m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
         m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
         m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
         m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
         m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
         m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
         m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
         ' IsLocked is loaded like any other column, and loading a True value does not change how
         ' the setters behave afterwards.
         m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), Boolean)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
         ' A fractional value in the ConvFactor column is rounded half to even by CType, so 2.5
         ' loads as 2 and 3.5 loads as 4.
         m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
         m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
         m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
         m_GrsStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
         m_GrsStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
         m_GrsStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
         m_TaxStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
         m_TaxStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
         m_TaxStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
         m_NetStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
         m_NetStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
         m_NetStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase")), Double)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
         m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Integer)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType")) Then
         m_AdjustmentType = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentType")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
         m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
         m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
       End If

       If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
         ' ReferenceType is the last column read. A column added to the fields also needs a block
         ' here, or it is never loaded.
         m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), String)
       End If

     Catch ex As Exception
       ' The same exception object is passed on to the caller, and nothing is logged or wrapped
       ' here.
       Throw ex
     End Try
   End Sub

#End Region

 End Class
