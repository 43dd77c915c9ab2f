' Holds one row of the Batches table as typed members for an abstract wrapper built on
' GenericWrapper. Data comes in through SetFieldValuesToFieldMembers, which copies each non-null
' reader column straight into its m_ field. Data goes out through the property setters, which
' change the field and record the change under the column name in DirtyFields and under an
' "@param_" key in AssignmentParams. Every getter and setter first checks the inherited IsAffected
' flag and throws NoCurrentBatchException when it is set. Every setter also refuses a column whose
' "@param_" key is already in ExpressionParams. Derived classes pick one of two protected
' constructors, and both point Table at "Batches".
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Abstract typed holder for one Batches row. The Serializable mark lets an instance's m_ field
''' values be serialized with it. Because the class is MustInherit, only derived classes can create
''' it, and they do so through the protected constructors. All 81 public properties repeat one
''' getter and setter shape, so a change to the guard or the bookkeeping has to be made in each of
''' them to keep them uniform.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBatch
    Inherits GenericWrapper

#Region "Fields Supported"
    ''' <summary>
    ''' There is one backing field for each of the 81 columns the reader method loads. Each field
    ''' starts at its type default: 0, False, Nothing or DateTime.MinValue. A field keeps that
    ''' default, or its previous value, whenever its column comes back null, because the load skips
    ''' null columns instead of resetting them.
    ''' </summary>
    Private m_BatchCode As Int32
    Private m_ProductCode As Int32
    ''' <summary>
    ''' The quantity fields are Double, so a fractional amount such as 0.25 survives both a load and
    ''' a set without rounding. The Int32 code fields would truncate or round such a value instead.
    ''' </summary>
    Private m_Stock As Double
    Private m_FreeStock As Double
    Private m_DisStock As Double
    Private m_TemporaryStock As Double
    Private m_DCTemporaryStock As Double
    Private m_GodownStock As Double
    Private m_VanStock As Double
    ''' <summary>
    ''' String fields are the only reference-typed members. A null column leaves them at whatever
    ''' they held, which is Nothing on a fresh instance.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' DateTime fields are value types and cannot hold Nothing. After a load, a null date column
    ''' and a stored DateTime.MinValue look the same.
    ''' </summary>
    Private m_ExpiryDate As DateTime
    Private m_PurchaseTaxCode As Int32
    Private m_PurchasePrice As Double
    Private m_PurchaseUnit As Double
    Private m_SalesTaxCode As Int32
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
    Private m_InvoiceDate As DateTime
    Private m_GrnNumber As Int32
    Private m_GrnDate As DateTime
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    ''' <summary>
    ''' As with the dates, a null ConsumerOffer column and a stored False both read as False.
    ''' </summary>
    Private m_ConsumerOffer As Boolean
    Private m_OfferDescription As String
    Private m_LastReceivedDate As DateTime
    Private m_LastSaleDate As DateTime
    Private m_FirstRecivedDate As DateTime
    Private m_FirstSoldDate As DateTime
    Private m_ExciseDuty As Double
    Private m_RetailPrice As Double
    Private m_RetailMargin As Double
    Private m_ManufacturingDate As DateTime
    Private m_LocationId As Int32
    Private m_SubLocation As String
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' ConvFactor is the only factor-like field typed Int32. Any fractional value for it is rounded
    ''' during load, not kept.
    ''' </summary>
    Private m_ConvFactor As Int32
    Private m_FSF As Double
    ''' <summary>
    ''' The Grs, Tax and Net stock-value fields form nine independent Doubles, one for each
    ''' combination of prefix with Cost, Sale and Purchase. Nothing in this class derives Net from
    ''' Grs and Tax, so each is loaded and set on its own.
    ''' </summary>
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
    Private m_RackCode As Int32
    Private m_TempFreeStock As Double
    Private m_TempDisStock As Double
    ''' <summary>
    ''' BatchId is a second Int32 identifier next to BatchCode. This class keeps no link between the
    ''' two, and setting one never changes the other.
    ''' </summary>
    Private m_BatchId As Int32
    Private m_StockistPrice As Double
    Private m_BatchLockType As Int32
    Private m_Attribute1 As String
    Private m_Attribute2 As String
    Private m_Attribute3 As String
    Private m_Attribute4 As String
    Private m_Attribute5 As String
    Private m_AlphaBatchID As String
    ''' <summary>
    ''' Six free-stock value and tax fields. Their names mix casing ("Purchaseprice", "Saleprice",
    ''' "SalePrice"), and that exact casing is repeated in every string key that refers to them.
    ''' </summary>
    Private m_FreeStockValueatCost As Double
    Private m_FreeStockTaxatCost As Double
    Private m_FreeStockValueatPurchaseprice As Double
    Private m_FreeStockValueatSaleprice As Double
    Private m_FreeStockTaxatPurchaseprice As Double
    Private m_FreeStockTaxatSalePrice As Double
    ''' <summary>
    ''' The three reserved quantities are plain Doubles. No setter here compares them with Stock,
    ''' FreeStock or DisStock.
    ''' </summary>
    Private m_ReservedStock As Double
    Private m_ReservedFreeStock As Double
    Private m_ReservedDisStock As Double

#End Region

#Region "Fields Not Supported"
#End Region

#Region "Properties"
    Public Property BatchCode() As Int32
        Get
            ' Reading is blocked as well as writing. Code that only inspects a batch still needs
            ' IsAffected to be false, or the getter throws.
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_BatchCode
        End Get
        Set(ByVal Value As Int32)
            ' The IsAffected check runs before the expression check. When both conditions hold,
            ' the caller gets NoCurrentBatchException, not ExpressionFoundException.
            If Me.IsAffected Then Throw New NoCurrentBatchException
            ' An existing "@param_BatchCode" key in ExpressionParams means an expression is
            ' already registered for this column. Throwing here keeps a column from carrying both
            ' an expression and a plain value, and nothing has been changed at the point of the
            ' throw.
            If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
                Throw New ExpressionFoundException("BatchCode")
            Else
                ' The new value is not compared with the current one. Writing the same value again
                ' still marks the column dirty and rewrites its parameter.
                m_BatchCode = Value
                ' The key and the value are both the column name. A second set of the same
                ' property writes the same key again instead of adding a new one.
                DirtyFields("BatchCode") = "BatchCode"
                ' The parameter keeps only the latest assigned value. It uses the same "@param_"
                ' prefix as the ExpressionParams check, so both maps identify a column by one
                ' naming scheme.
                AssignmentParams("@param_BatchCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The load copies this Int32 column with CType. A boxed Decimal 4.5 becomes 4 and 5.5 becomes
    ''' 6, because Visual Basic rounds halves to even when narrowing to Integer.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ProductCode
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                Throw New ExpressionFoundException("ProductCode")
            Else
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter takes any Double, including negatives such as -3 and fractions such as 0.5. No
    ''' check against zero or against the reserved quantities happens here, so callers must enforce
    ''' such limits.
    ''' </summary>
    Public Property Stock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Stock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Stock") Then
                Throw New ExpressionFoundException("Stock")
            Else
                m_Stock = Value
                DirtyFields("Stock") = "Stock"
                AssignmentParams("@param_Stock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStock is independent of Stock here. Setting it neither reads nor adjusts Stock, and it
    ''' gets its own DirtyFields and AssignmentParams entries.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStock") Then
                Throw New ExpressionFoundException("FreeStock")
            Else
                m_FreeStock = Value
                DirtyFields("FreeStock") = "FreeStock"
                AssignmentParams("@param_FreeStock") = Value
            End If
        End Set
    End Property
    Public Property DisStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_DisStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_DisStock") Then
                Throw New ExpressionFoundException("DisStock")
            Else
                m_DisStock = Value
                DirtyFields("DisStock") = "DisStock"
                AssignmentParams("@param_DisStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the in-memory field. After setting 7, the getter gives 7 before anything
    ''' is persisted, and the stored value is seen again only after a fresh load.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TemporaryStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                Throw New ExpressionFoundException("TemporaryStock")
            Else
                m_TemporaryStock = Value
                DirtyFields("TemporaryStock") = "TemporaryStock"
                AssignmentParams("@param_TemporaryStock") = Value
            End If
        End Set
    End Property
    Public Property DCTemporaryStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_DCTemporaryStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                Throw New ExpressionFoundException("DCTemporaryStock")
            Else
                m_DCTemporaryStock = Value
                DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                AssignmentParams("@param_DCTemporaryStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because the IsAffected guard throws first, a set while IsAffected is true leaves
    ''' m_GodownStock, DirtyFields and AssignmentParams untouched.
    ''' </summary>
    Public Property GodownStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GodownStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GodownStock") Then
                Throw New ExpressionFoundException("GodownStock")
            Else
                m_GodownStock = Value
                DirtyFields("GodownStock") = "GodownStock"
                AssignmentParams("@param_GodownStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Related stock columns are not grouped. Setting GodownStock and VanStock together yields two
    ''' separate DirtyFields entries and two separate parameters.
    ''' </summary>
    Public Property VanStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_VanStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_VanStock") Then
                Throw New ExpressionFoundException("VanStock")
            Else
                m_VanStock = Value
                DirtyFields("VanStock") = "VanStock"
                AssignmentParams("@param_VanStock") = Value
            End If
        End Set
    End Property
    Public Property BatchDescription() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_BatchDescription
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
                Throw New ExpressionFoundException("BatchDescription")
            Else
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime is a value type, so the getter returns a copy. An expiry that was never loaded, or
    ''' was loaded from a null column on a fresh instance, reads as DateTime.MinValue.
    ''' </summary>
    Public Property ExpiryDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ExpiryDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                Throw New ExpressionFoundException("ExpiryDate")
            Else
                m_ExpiryDate = Value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams("@param_ExpiryDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A reader value outside the Int32 range, such as a boxed Int64 of 3000000000, makes CType
    ''' throw OverflowException during load, and the load passes that exception on.
    ''' </summary>
    Public Property PurchaseTaxCode() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_PurchaseTaxCode
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                Throw New ExpressionFoundException("PurchaseTaxCode")
            Else
                m_PurchaseTaxCode = Value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams("@param_PurchaseTaxCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A boxed Decimal 12.75 from the reader converts to the Double 12.75. A value such as 0.1
    ''' becomes the nearest binary Double, so equality tests on prices can miss by a tiny fraction.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_PurchasePrice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                Throw New ExpressionFoundException("PurchasePrice")
            Else
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchaseUnit is stored as a Double while ConvFactor is Int32. This class does no arithmetic
    ''' between units and the factor; it only carries the values.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_PurchaseUnit
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                Throw New ExpressionFoundException("PurchaseUnit")
            Else
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesTaxCode has its own keys, separate from PurchaseTaxCode. Setting one never touches the
    ''' other's field or entries.
    ''' </summary>
    Public Property SalesTaxCode() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SalesTaxCode
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                Throw New ExpressionFoundException("SalesTaxCode")
            Else
                m_SalesTaxCode = Value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams("@param_SalesTaxCode") = Value
            End If
        End Set
    End Property
    Public Property SalePrice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SalePrice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
                Throw New ExpressionFoundException("SalePrice")
            Else
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit is independent of PurchaseUnit and ConvFactor. Changing any one of them leaves the
    ''' others as they were.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SaleUnit
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then
                Throw New ExpressionFoundException("SaleUnit")
            Else
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name is used as it stands. The property, the DirtyFields key, the parameter key and the
    ''' reader column all spell it "MRP".
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_MRP
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_MRP") Then
                Throw New ExpressionFoundException("MRP")
            Else
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxAmount is never recomputed from a price and a tax code in this class. It is loaded and
    ''' set as a standalone value.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TaxAmount
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
                Throw New ExpressionFoundException("TaxAmount")
            Else
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are unrelated Doubles here. Neither setter reads
    ''' TaxAmount or the other surcharge.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SurchargeBeforeTax
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                Throw New ExpressionFoundException("SurchargeBeforeTax")
            Else
                m_SurchargeBeforeTax = Value
                DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                AssignmentParams("@param_SurchargeBeforeTax") = Value
            End If
        End Set
    End Property
    Public Property SurchargeAfterTax() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SurchargeAfterTax
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                Throw New ExpressionFoundException("SurchargeAfterTax")
            Else
                m_SurchargeAfterTax = Value
                DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                AssignmentParams("@param_SurchargeAfterTax") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is stored, not derived. Changing PurchasePrice, TaxAmount or the surcharges leaves
    ''' it unchanged unless a caller sets it too.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ItemCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ItemCost") Then
                Throw New ExpressionFoundException("ItemCost")
            Else
                m_ItemCost = Value
                DirtyFields("ItemCost") = "ItemCost"
                AssignmentParams("@param_ItemCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margin, MarginOnCost and MarginOnSale are stored values. Setting ItemCost or SalePrice does
    ''' not refresh any of them, so a caller that changes prices must also set each margin it wants
    ''' persisted.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Margin
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Margin") Then
                Throw New ExpressionFoundException("Margin")
            Else
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginOnCost is loaded and assigned like any other Double column. No formula relating it to
    ''' ItemCost is applied here.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_MarginOnCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                Throw New ExpressionFoundException("MarginOnCost")
            Else
                m_MarginOnCost = Value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                AssignmentParams("@param_MarginOnCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginOnSale has no check tying it to SalePrice. A value of 0 or a negative is accepted as
    ''' is.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_MarginOnSale
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                Throw New ExpressionFoundException("MarginOnSale")
            Else
                m_MarginOnSale = Value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                AssignmentParams("@param_MarginOnSale") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The "WithoutFree" margins are separate columns. Setting FreeStock does not alter them.
    ''' </summary>
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_MarginWithoutFreeOnCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
                Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
            Else
                m_MarginWithoutFreeOnCost = Value
                DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                AssignmentParams("@param_MarginWithoutFreeOnCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginWithoutFreeOnSale pairs by name with MarginWithoutFreeOnCost, but each setter writes
    ''' only its own field and keys.
    ''' </summary>
    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_MarginWithoutFreeOnSale
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
                Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
            Else
                m_MarginWithoutFreeOnSale = Value
                DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                AssignmentParams("@param_MarginWithoutFreeOnSale") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Margin does not copy the old margin into PreviousMargin. This value changes only
    ''' when its own setter runs or when a load supplies a non-null column.
    ''' </summary>
    Public Property PreviousMargin() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_PreviousMargin
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_PreviousMargin") Then
                Throw New ExpressionFoundException("PreviousMargin")
            Else
                m_PreviousMargin = Value
                DirtyFields("PreviousMargin") = "PreviousMargin"
                AssignmentParams("@param_PreviousMargin") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierCode is text, unlike the Int32 code properties. If the reader returns a number,
    ''' CType gives its text form, so a boxed 42 becomes "42".
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SupplierCode
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                Throw New ExpressionFoundException("SupplierCode")
            Else
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The string path keeps the exact text. An invoice number such as "007" keeps its leading
    ''' zeros, because it is never converted to a number here.
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_InvoiceNumber
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                Throw New ExpressionFoundException("InvoiceNumber")
            Else
                m_InvoiceNumber = Value
                DirtyFields("InvoiceNumber") = "InvoiceNumber"
                AssignmentParams("@param_InvoiceNumber") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceDate gets the same DateTime.MinValue default as the other dates. If the reader
    ''' returns a string, CType parses it using the current culture.
    ''' </summary>
    Public Property InvoiceDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_InvoiceDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                Throw New ExpressionFoundException("InvoiceDate")
            Else
                m_InvoiceDate = Value
                DirtyFields("InvoiceDate") = "InvoiceDate"
                AssignmentParams("@param_InvoiceDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnNumber is an Int32 with no link to InvoiceNumber in this class. The two are set and
    ''' loaded separately.
    ''' </summary>
    Public Property GrnNumber() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GrnNumber
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GrnNumber") Then
                Throw New ExpressionFoundException("GrnNumber")
            Else
                m_GrnNumber = Value
                DirtyFields("GrnNumber") = "GrnNumber"
                AssignmentParams("@param_GrnNumber") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnDate has no ordering check against InvoiceDate. Any DateTime is accepted.
    ''' </summary>
    Public Property GrnDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GrnDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then
                Throw New ExpressionFoundException("GrnDate")
            Else
                m_GrnDate = Value
                DirtyFields("GrnDate") = "GrnDate"
                AssignmentParams("@param_GrnDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate1 and Rate2 are plain Doubles with identical handling. Neither setter consults the other
    ''' or any price field.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Rate1
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Rate1") Then
                Throw New ExpressionFoundException("Rate1")
            Else
                m_Rate1 = Value
                DirtyFields("Rate1") = "Rate1"
                AssignmentParams("@param_Rate1") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate2 has its own DirtyFields key and parameter, so clearing an expression on Rate1 does not
    ''' unblock Rate2.
    ''' </summary>
    Public Property Rate2() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Rate2
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Rate2") Then
                Throw New ExpressionFoundException("Rate2")
            Else
                m_Rate2 = Value
                DirtyFields("Rate2") = "Rate2"
                AssignmentParams("@param_Rate2") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' On load, CType turns a boxed numeric column into a Boolean: 0 gives False and any other
    ''' number gives True. A string column must read "True" or "False", or the conversion throws.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ConsumerOffer
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                Throw New ExpressionFoundException("ConsumerOffer")
            Else
                m_ConsumerOffer = Value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                AssignmentParams("@param_ConsumerOffer") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' OfferDescription is independent of ConsumerOffer. Setting the text does not set the flag,
    ''' and the flag does not clear the text.
    ''' </summary>
    Public Property OfferDescription() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_OfferDescription
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_OfferDescription") Then
                Throw New ExpressionFoundException("OfferDescription")
            Else
                m_OfferDescription = Value
                DirtyFields("OfferDescription") = "OfferDescription"
                AssignmentParams("@param_OfferDescription") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastReceivedDate is not checked against FirstRecivedDate. A last date earlier than the first
    ''' date is stored as given.
    ''' </summary>
    Public Property LastReceivedDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_LastReceivedDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                Throw New ExpressionFoundException("LastReceivedDate")
            Else
                m_LastReceivedDate = Value
                DirtyFields("LastReceivedDate") = "LastReceivedDate"
                AssignmentParams("@param_LastReceivedDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastSaleDate is kept apart from FirstSoldDate with no ordering rule. Each date is assigned
    ''' and loaded on its own.
    ''' </summary>
    Public Property LastSaleDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_LastSaleDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                Throw New ExpressionFoundException("LastSaleDate")
            Else
                m_LastSaleDate = Value
                DirtyFields("LastSaleDate") = "LastSaleDate"
                AssignmentParams("@param_LastSaleDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The spelling "FirstRecivedDate" is used identically in the property, both keys and the
    ''' reader column. Correcting it in one place alone would break the match with the others.
    ''' </summary>
    Public Property FirstRecivedDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FirstRecivedDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
                Throw New ExpressionFoundException("FirstRecivedDate")
            Else
                m_FirstRecivedDate = Value
                DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                AssignmentParams("@param_FirstRecivedDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A null FirstSoldDate column on a fresh instance leaves DateTime.MinValue, which the getter
    ''' returns without any sign that no date was stored.
    ''' </summary>
    Public Property FirstSoldDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FirstSoldDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                Throw New ExpressionFoundException("FirstSoldDate")
            Else
                m_FirstSoldDate = Value
                DirtyFields("FirstSoldDate") = "FirstSoldDate"
                AssignmentParams("@param_FirstSoldDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExciseDuty is an independent Double. No setter here adds it into TaxAmount or ItemCost.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ExciseDuty
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                Throw New ExpressionFoundException("ExciseDuty")
            Else
                m_ExciseDuty = Value
                DirtyFields("ExciseDuty") = "ExciseDuty"
                AssignmentParams("@param_ExciseDuty") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailPrice is separate from SalePrice and MRP. Setting one leaves the other two unchanged.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_RetailPrice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_RetailPrice") Then
                Throw New ExpressionFoundException("RetailPrice")
            Else
                m_RetailPrice = Value
                DirtyFields("RetailPrice") = "RetailPrice"
                AssignmentParams("@param_RetailPrice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailMargin is stored rather than computed from RetailPrice and ItemCost.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_RetailMargin
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_RetailMargin") Then
                Throw New ExpressionFoundException("RetailMargin")
            Else
                m_RetailMargin = Value
                DirtyFields("RetailMargin") = "RetailMargin"
                AssignmentParams("@param_RetailMargin") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManufacturingDate has no check against ExpiryDate. A manufacture date later than the expiry
    ''' is accepted.
    ''' </summary>
    Public Property ManufacturingDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ManufacturingDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                Throw New ExpressionFoundException("ManufacturingDate")
            Else
                m_ManufacturingDate = Value
                DirtyFields("ManufacturingDate") = "ManufacturingDate"
                AssignmentParams("@param_ManufacturingDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' LocationId is an Int32 key with its own dirty entry. SubLocation is a separate string that
    ''' this class never derives from it.
    ''' </summary>
    Public Property LocationId() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_LocationId
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_LocationId") Then
                Throw New ExpressionFoundException("LocationId")
            Else
                m_LocationId = Value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SubLocation accepts Nothing or any text. A null column on load keeps the previous value
    ''' instead of clearing it.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_SubLocation
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_SubLocation") Then
                Throw New ExpressionFoundException("SubLocation")
            Else
                m_SubLocation = Value
                DirtyFields("SubLocation") = "SubLocation"
                AssignmentParams("@param_SubLocation") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting IsLocked only records the value. The setters here check IsAffected, not IsLocked, so
    ''' a batch marked locked can still be changed through these properties.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_IsLocked
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_IsLocked") Then
                Throw New ExpressionFoundException("IsLocked")
            Else
                m_IsLocked = Value
                DirtyFields("IsLocked") = "IsLocked"
                AssignmentParams("@param_IsLocked") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because ConvFactor is Int32, a reader value of Decimal 2.5 loads as 2 and 3.5 loads as 4,
    ''' after rounding half to even.
    ''' </summary>
    Public Property ConvFactor() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ConvFactor
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ConvFactor") Then
                Throw New ExpressionFoundException("ConvFactor")
            Else
                m_ConvFactor = Value
                DirtyFields("ConvFactor") = "ConvFactor"
                AssignmentParams("@param_ConvFactor") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FSF is handled exactly like the other Double columns, with "FSF" as both the DirtyFields key
    ''' and the value.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FSF
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FSF") Then
                Throw New ExpressionFoundException("FSF")
            Else
                m_FSF = Value
                DirtyFields("FSF") = "FSF"
                AssignmentParams("@param_FSF") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' CSTStkValue is a standalone Double. No stock-value setter reads or updates it.
    ''' </summary>
    Public Property CSTStkValue() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_CSTStkValue
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_CSTStkValue") Then
                Throw New ExpressionFoundException("CSTStkValue")
            Else
                m_CSTStkValue = Value
                DirtyFields("CSTStkValue") = "CSTStkValue"
                AssignmentParams("@param_CSTStkValue") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatCost is not recomputed when Stock or ItemCost changes. It is set and loaded
    ''' independently.
    ''' </summary>
    Public Property GrsStkValueatCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GrsStkValueatCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
                Throw New ExpressionFoundException("GrsStkValueatCost")
            Else
                m_GrsStkValueatCost = Value
                DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                AssignmentParams("@param_GrsStkValueatCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatSale has no link to SalePrice in this class.
    ''' </summary>
    Public Property GrsStkValueatSale() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GrsStkValueatSale
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
                Throw New ExpressionFoundException("GrsStkValueatSale")
            Else
                m_GrsStkValueatSale = Value
                DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                AssignmentParams("@param_GrsStkValueatSale") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatPurchase follows the same independent pattern. A caller must set it explicitly
    ''' for it to become dirty.
    ''' </summary>
    Public Property GrsStkValueatPurchase() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_GrsStkValueatPurchase
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
                Throw New ExpressionFoundException("GrsStkValueatPurchase")
            Else
                m_GrsStkValueatPurchase = Value
                DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                AssignmentParams("@param_GrsStkValueatPurchase") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The three Tax stock values are separate Doubles with no arithmetic tying them to the Grs
    ''' values.
    ''' </summary>
    Public Property TaxStkValueatCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TaxStkValueatCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
                Throw New ExpressionFoundException("TaxStkValueatCost")
            Else
                m_TaxStkValueatCost = Value
                DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                AssignmentParams("@param_TaxStkValueatCost") = Value
            End If
        End Set
    End Property
    Public Property TaxStkValueatSale() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TaxStkValueatSale
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
                Throw New ExpressionFoundException("TaxStkValueatSale")
            Else
                m_TaxStkValueatSale = Value
                DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                AssignmentParams("@param_TaxStkValueatSale") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxStkValueatPurchase completes the Tax group. Each setter call is recorded individually.
    ''' </summary>
    Public Property TaxStkValueatPurchase() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TaxStkValueatPurchase
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
                Throw New ExpressionFoundException("TaxStkValueatPurchase")
            Else
                m_TaxStkValueatPurchase = Value
                DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                AssignmentParams("@param_TaxStkValueatPurchase") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatCost is not derived from Grs minus or plus Tax here. A caller that updates one
    ''' of those must update this one too if they should agree.
    ''' </summary>
    Public Property NetStkValueatCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_NetStkValueatCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
                Throw New ExpressionFoundException("NetStkValueatCost")
            Else
                m_NetStkValueatCost = Value
                DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                AssignmentParams("@param_NetStkValueatCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatSale is loaded from its own column and written only through this setter.
    ''' </summary>
    Public Property NetStkValueatSale() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_NetStkValueatSale
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
                Throw New ExpressionFoundException("NetStkValueatSale")
            Else
                m_NetStkValueatSale = Value
                DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                AssignmentParams("@param_NetStkValueatSale") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatPurchase closes the nine-field stock-value grid. None of the nine setters
    ''' touches another's field.
    ''' </summary>
    Public Property NetStkValueatPurchase() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_NetStkValueatPurchase
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
                Throw New ExpressionFoundException("NetStkValueatPurchase")
            Else
                m_NetStkValueatPurchase = Value
                DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                AssignmentParams("@param_NetStkValueatPurchase") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' RackCode is an Int32 identifier with no link to LocationId or SubLocation here.
    ''' </summary>
    Public Property RackCode() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_RackCode
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
                Throw New ExpressionFoundException("RackCode")
            Else
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempFreeStock sits next to FreeStock and TemporaryStock, but its setter writes only
    ''' m_TempFreeStock and its own keys.
    ''' </summary>
    Public Property TempFreeStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TempFreeStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TempFreeStock") Then
                Throw New ExpressionFoundException("TempFreeStock")
            Else
                m_TempFreeStock = Value
                DirtyFields("TempFreeStock") = "TempFreeStock"
                AssignmentParams("@param_TempFreeStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempDisStock, like TempFreeStock, is not kept in step with DisStock.
    ''' </summary>
    Public Property TempDisStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_TempDisStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_TempDisStock") Then
                Throw New ExpressionFoundException("TempDisStock")
            Else
                m_TempDisStock = Value
                DirtyFields("TempDisStock") = "TempDisStock"
                AssignmentParams("@param_TempDisStock") = Value
            End If
        End Set
    End Property
    Public Property BatchId() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_BatchId
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_BatchId") Then
                Throw New ExpressionFoundException("BatchId")
            Else
                m_BatchId = Value
                DirtyFields("BatchId") = "BatchId"
                AssignmentParams("@param_BatchId") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' StockistPrice is another independent price Double, unrelated in this class to SalePrice or
    ''' RetailPrice.
    ''' </summary>
    Public Property StockistPrice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_StockistPrice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_StockistPrice") Then
                Throw New ExpressionFoundException("StockistPrice")
            Else
                m_StockistPrice = Value
                DirtyFields("StockistPrice") = "StockistPrice"
                AssignmentParams("@param_StockistPrice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' BatchLockType is an Int32 kept separately from the Boolean IsLocked. Setting either leaves
    ''' the other as it was.
    ''' </summary>
    Public Property BatchLockType() As Int32
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_BatchLockType
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_BatchLockType") Then
                Throw New ExpressionFoundException("BatchLockType")
            Else
                m_BatchLockType = Value
                DirtyFields("BatchLockType") = "BatchLockType"
                AssignmentParams("@param_BatchLockType") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Attribute1 to Attribute5 are free-form strings. Each accepts Nothing and each records its
    ''' own dirty entry.
    ''' </summary>
    Public Property Attribute1() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Attribute1
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Attribute1") Then
                Throw New ExpressionFoundException("Attribute1")
            Else
                m_Attribute1 = Value
                DirtyFields("Attribute1") = "Attribute1"
                AssignmentParams("@param_Attribute1") = Value
            End If
        End Set
    End Property
    Public Property Attribute2() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Attribute2
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Attribute2") Then
                Throw New ExpressionFoundException("Attribute2")
            Else
                m_Attribute2 = Value
                DirtyFields("Attribute2") = "Attribute2"
                AssignmentParams("@param_Attribute2") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Attribute3 stores whatever text is set. There is no length or format check in this class.
    ''' </summary>
    Public Property Attribute3() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Attribute3
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Attribute3") Then
                Throw New ExpressionFoundException("Attribute3")
            Else
                m_Attribute3 = Value
                DirtyFields("Attribute3") = "Attribute3"
                AssignmentParams("@param_Attribute3") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Attribute4 is loaded with CType to String, so a numeric column value arrives as its text
    ''' form.
    ''' </summary>
    Public Property Attribute4() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Attribute4
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Attribute4") Then
                Throw New ExpressionFoundException("Attribute4")
            Else
                m_Attribute4 = Value
                DirtyFields("Attribute4") = "Attribute4"
                AssignmentParams("@param_Attribute4") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Attribute5 completes the five attributes, which share no storage or validation.
    ''' </summary>
    Public Property Attribute5() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_Attribute5
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_Attribute5") Then
                Throw New ExpressionFoundException("Attribute5")
            Else
                m_Attribute5 = Value
                DirtyFields("Attribute5") = "Attribute5"
                AssignmentParams("@param_Attribute5") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' AlphaBatchID is a string identifier alongside the Int32 BatchId and BatchCode. Its keys use
    ''' the "ID" casing exactly as written.
    ''' </summary>
    Public Property AlphaBatchID() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_AlphaBatchID
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_AlphaBatchID") Then
                Throw New ExpressionFoundException("AlphaBatchID")
            Else
                m_AlphaBatchID = Value
                DirtyFields("AlphaBatchID") = "AlphaBatchID"
                AssignmentParams("@param_AlphaBatchID") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStockValueatCost is a stored Double. Setting FreeStock or ItemCost does not refresh it.
    ''' </summary>
    Public Property FreeStockValueatCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockValueatCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockValueatCost") Then
                Throw New ExpressionFoundException("FreeStockValueatCost")
            Else
                m_FreeStockValueatCost = Value
                DirtyFields("FreeStockValueatCost") = "FreeStockValueatCost"
                AssignmentParams("@param_FreeStockValueatCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStockTaxatCost has no arithmetic relation to FreeStockValueatCost in this class.
    ''' </summary>
    Public Property FreeStockTaxatCost() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockTaxatCost
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockTaxatCost") Then
                Throw New ExpressionFoundException("FreeStockTaxatCost")
            Else
                m_FreeStockTaxatCost = Value
                DirtyFields("FreeStockTaxatCost") = "FreeStockTaxatCost"
                AssignmentParams("@param_FreeStockTaxatCost") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The lower-case "p" in "Purchaseprice" appears in the property, both keys and the reader
    ''' column, and all four must change together.
    ''' </summary>
    Public Property FreeStockValueatPurchaseprice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockValueatPurchaseprice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockValueatPurchaseprice") Then
                Throw New ExpressionFoundException("FreeStockValueatPurchaseprice")
            Else
                m_FreeStockValueatPurchaseprice = Value
                DirtyFields("FreeStockValueatPurchaseprice") = "FreeStockValueatPurchaseprice"
                AssignmentParams("@param_FreeStockValueatPurchaseprice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStockValueatSaleprice uses the lower-case "p" spelling, while its tax counterpart uses
    ''' "SalePrice".
    ''' </summary>
    Public Property FreeStockValueatSaleprice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockValueatSaleprice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockValueatSaleprice") Then
                Throw New ExpressionFoundException("FreeStockValueatSaleprice")
            Else
                m_FreeStockValueatSaleprice = Value
                DirtyFields("FreeStockValueatSaleprice") = "FreeStockValueatSaleprice"
                AssignmentParams("@param_FreeStockValueatSaleprice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStockTaxatPurchaseprice is set and loaded on its own, with no link to the value fields.
    ''' </summary>
    Public Property FreeStockTaxatPurchaseprice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockTaxatPurchaseprice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockTaxatPurchaseprice") Then
                Throw New ExpressionFoundException("FreeStockTaxatPurchaseprice")
            Else
                m_FreeStockTaxatPurchaseprice = Value
                DirtyFields("FreeStockTaxatPurchaseprice") = "FreeStockTaxatPurchaseprice"
                AssignmentParams("@param_FreeStockTaxatPurchaseprice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' This property uses an upper-case "P" in "SalePrice", unlike FreeStockValueatSaleprice. The
    ''' string keys must keep that exact spelling.
    ''' </summary>
    Public Property FreeStockTaxatSalePrice() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_FreeStockTaxatSalePrice
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_FreeStockTaxatSalePrice") Then
                Throw New ExpressionFoundException("FreeStockTaxatSalePrice")
            Else
                m_FreeStockTaxatSalePrice = Value
                DirtyFields("FreeStockTaxatSalePrice") = "FreeStockTaxatSalePrice"
                AssignmentParams("@param_FreeStockTaxatSalePrice") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReservedStock accepts any Double. A reserved amount larger than Stock is not rejected here.
    ''' </summary>
    Public Property ReservedStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ReservedStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ReservedStock") Then
                Throw New ExpressionFoundException("ReservedStock")
            Else
                m_ReservedStock = Value
                DirtyFields("ReservedStock") = "ReservedStock"
                AssignmentParams("@param_ReservedStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReservedFreeStock is independent of FreeStock and ReservedStock, and each has its own
    ''' entries.
    ''' </summary>
    Public Property ReservedFreeStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ReservedFreeStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ReservedFreeStock") Then
                Throw New ExpressionFoundException("ReservedFreeStock")
            Else
                m_ReservedFreeStock = Value
                DirtyFields("ReservedFreeStock") = "ReservedFreeStock"
                AssignmentParams("@param_ReservedFreeStock") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReservedDisStock is the last property. Like every other one, it is guarded by IsAffected and
    ''' by the ExpressionParams key check.
    ''' </summary>
    Public Property ReservedDisStock() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentBatchException
            Return m_ReservedDisStock
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected Then Throw New NoCurrentBatchException
            If Me.ExpressionParams.ContainsKey("@param_ReservedDisStock") Then
                Throw New ExpressionFoundException("ReservedDisStock")
            Else
                m_ReservedDisStock = Value
                DirtyFields("ReservedDisStock") = "ReservedDisStock"
                AssignmentParams("@param_ReservedDisStock") = Value
            End If
        End Set
    End Property

#End Region

#Region "Construction & Initialization"

    ''' <summary>
    ''' This constructor passes Connection, and Transaction (Nothing when omitted), to the base
    ''' constructor. Visual Basic runs MyBase.New first, so Table is set to "Batches" only after the
    ''' base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Batches"
    End Sub
    ''' <summary>
    ''' This constructor passes Condition and IsLockRequired (False when omitted) through unchanged.
    ''' This class does not inspect Condition or call SetFieldValuesToFieldMembers itself; it only
    ''' names the table once the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Batches"
    End Sub

    ''' <summary>
    ''' Copies all 81 columns from the reader's current row into the m_ fields, bypassing the
    ''' property setters. Loading therefore marks nothing dirty, adds no parameters, and skips the
    ''' IsAffected and ExpressionParams checks. The reader must already be on a row. Derived classes
    ''' can override it to read extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name, twice per column. If a name is missing from the
            ' result set, GetOrdinal fails and the load stops there, leaving fields already copied
            ' with their new values and later ones unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' Under Option Strict, the boxed reader value needs an explicit CType. Int32
                ' columns convert from other numeric types, and anything out of range throws
                ' OverflowException.
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Int32)
            End If

            ' A null column skips the assignment. On a reused instance, the previous row's
            ' ProductCode stays in place instead of dropping to 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                ' For Double columns, CType turns a boxed Decimal 12.345 or an Int32 12 into the
                ' matching Double, so the column's numeric type need not be exactly Double.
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
                ' For String columns, CType gives the text form of non-string values, so a boxed
                ' Int32 7 becomes "7".
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' A boxed DateTime passes straight through. A string value is parsed and throws if
                ' it is not a recognizable date.
                m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Int32)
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
                ' SupplierCode follows the same null rule: a null column on a reused instance
                ' keeps the earlier supplier text.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                ' A boxed 0 loads as False and any other number as True. The strings "True" and
                ' "False" also convert.
                m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
                m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")), DateTime)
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
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                ' IsLocked is loaded like any Boolean. Loading it does not change IsAffected or
                ' block later sets.
                m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' ConvFactor goes through the Int32 conversion, so a fractional column value is
                ' rounded half to even: 2.5 becomes 2.
                m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Int32)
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

            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")) Then
                m_TempFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("TempFreeStock")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")) Then
                m_TempDisStock = CType(Reader.GetValue(Reader.GetOrdinal("TempDisStock")), Double)
            End If

            ' BatchId is read as Int32, independently of BatchCode. A null here leaves the earlier
            ' BatchId.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchId")) Then
                m_BatchId = CType(Reader.GetValue(Reader.GetOrdinal("BatchId")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StockistPrice")) Then
                m_StockistPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockistPrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockType")) Then
                m_BatchLockType = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockType")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then
                m_Attribute1 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then
                m_Attribute2 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then
                m_Attribute3 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute3")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then
                m_Attribute4 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute4")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then
                m_Attribute5 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute5")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchID")) Then
                m_AlphaBatchID = CType(Reader.GetValue(Reader.GetOrdinal("AlphaBatchID")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatCost")) Then
                m_FreeStockValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatCost")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatCost")) Then
                m_FreeStockTaxatCost = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatCost")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatPurchaseprice")) Then
                m_FreeStockValueatPurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatPurchaseprice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatSaleprice")) Then
                m_FreeStockValueatSaleprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatSaleprice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")) Then
                m_FreeStockTaxatPurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatSalePrice")) Then
                m_FreeStockTaxatSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatSalePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedStock")) Then
                m_ReservedStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedStock")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedFreeStock")) Then
                m_ReservedFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedFreeStock")), Double)
            End If

            ' This is the last of the 81 column copies. Adding a column means adding a field, a
            ' property and a block here, all with the same spelling.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedDisStock")) Then
                m_ReservedDisStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedDisStock")), Double)
            End If

        Catch ex As Exception
            ' Any failure from GetOrdinal, IsDBNull, GetValue or CType is rethrown as the same
            ' exception object, so callers see the original exception type. Fields copied before
            ' the failure keep their new values.
            Throw ex
        End Try
    End Sub

#End Region

End Class
