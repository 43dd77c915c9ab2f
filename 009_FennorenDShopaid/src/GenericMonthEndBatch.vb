Imports System.Data

<Serializable()> _
Public MustInherit Class GenericMonthEndBatch
    Inherits GenericWrapper

#Region "Member Variables"
    ''' <summary>
    ''' These members hold what the properties return. Each starts at its type's default (0 for
    ''' numbers, False for Boolean, Date.MinValue for Date, Nothing for String) and keeps it until a
    ''' setter or SetFieldValuesToFieldMembers writes it. A value read before loading therefore
    ''' looks like a real zero, False or minimum date.
    ''' </summary>
    Private m_MonthofStatistics As Date
    Private m_BatchCode As Integer
    Private m_ProductCode As Integer
    Private m_Stock As Double
    Private m_FreeStock As Double
    Private m_DisStock As Double
    Private m_TemporaryStock As Double
    Private m_DCTemporaryStock As Double
    Private m_GodownStock As Double
    Private m_VanStock As Double
    Private m_BatchDescription As String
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
    Private m_RackCode As Integer
    Private m_TempFreeStock As Double
    Private m_TempDisStock As Double
#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property below follows the same pattern. Reads and writes are allowed only while
    ''' IsAffected holds its default value. A write is refused when an expression is already
    ''' registered for the same parameter. An accepted write marks the field dirty and stores the
    ''' value as a parameter. "MonthofStatistics" must match the column name read in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property MonthofStatistics() As Date
        Get
            ' In Visual Basic, "= Nothing" compares IsAffected with the default value of its type
            ' rather than testing for a null reference, so this getter works only while IsAffected
            ' holds that default.
            If IsAffected = Nothing Then
                Return m_MonthofStatistics
            Else
                ' Reading is refused rather than defaulted: any other IsAffected value throws
                ' instead of returning the stored member.
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            ' The same IsAffected test guards writes, so while it fails the object can be neither
            ' read nor changed through its properties.
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MonthofStatistics") Then
                    ' A field cannot carry both an expression and a plain value for the same
                    ' parameter. The check runs before the assignment, so a refused write leaves
                    ' the member, DirtyFields and AssignmentParams as they were.
                    Throw New ExpressionFoundException("MonthofStatistics")
                End If
                ' Nothing compares Value with the current member, so assigning an unchanged value
                ' still marks the field dirty and puts it in the next save.
                m_MonthofStatistics = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MonthofStatistics") = "MonthofStatistics"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MonthofStatistics") = Value
            Else
                ' Both branches that refuse access throw the same exception, so a caller cannot
                ' tell a refused write from a refused read by the exception type.
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_BatchCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    ' The ExpressionParams key checked above and the AssignmentParams key set
                    ' below must be the same string, or the duplicate guard would miss this field.
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("BatchCode") = "BatchCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_BatchCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode is an Integer that reads 0 when unset or Null. Setting it changes only this
    ''' member; no other field here is looked up or refreshed from it.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ProductCode") = "ProductCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stock reads 0 both when the column holds 0 and when it was Null. The class never adds up or
    ''' checks the other stock fields against it.
    ''' </summary>
    Public Property Stock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_Stock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                End If
                ' Setting Stock leaves the stock values (GrsStkValueatCost and the rest) as they
                ' are; those are stored figures, not recomputed here.
                m_Stock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("Stock") = "Stock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_Stock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStock is a separate column and is not subtracted from or added to Stock by this class.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_FreeStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New ExpressionFoundException("FreeStock")
                End If
                m_FreeStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("FreeStock") = "FreeStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_FreeStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DisStock is stored as given. Negative values are not rejected, because no setter here checks
    ''' any range.
    ''' </summary>
    Public Property DisStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_DisStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_DisStock") Then
                    Throw New ExpressionFoundException("DisStock")
                End If
                m_DisStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("DisStock") = "DisStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_DisStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TemporaryStock and DCTemporaryStock are independent members; writing one never touches the
    ''' other.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                End If
                m_TemporaryStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TemporaryStock") = "TemporaryStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TemporaryStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCTemporaryStock reads 0 when its column was Null, the same as a stored zero.
    ''' </summary>
    Public Property DCTemporaryStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                    Throw New ExpressionFoundException("DCTemporaryStock")
                End If
                m_DCTemporaryStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("DCTemporaryStock") = "DCTemporaryStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_DCTemporaryStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GodownStock and VanStock are kept apart from Stock; their sum is not compared with Stock
    ''' anywhere in this class.
    ''' </summary>
    Public Property GodownStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_GodownStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GodownStock") Then
                    Throw New ExpressionFoundException("GodownStock")
                End If
                m_GodownStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GodownStock") = "GodownStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GodownStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' VanStock is marked dirty on every assignment, even when the value is unchanged.
    ''' </summary>
    Public Property VanStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_VanStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_VanStock") Then
                    Throw New ExpressionFoundException("VanStock")
                End If
                m_VanStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("VanStock") = "VanStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_VanStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchDescription reads Nothing, not an empty string, when its column was Null or it was
    ''' never set. Nothing can also be assigned and is recorded in AssignmentParams like any other
    ''' value.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If IsAffected = Nothing Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                '  Register the field as a modified field.
                DirtyFields.Item("BatchDescription") = "BatchDescription"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpiryDate reads Date.MinValue when never set or when its column was Null. Code comparing it
    ''' with today should treat that value as "no date", not as an expired batch.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                End If
                m_ExpiryDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ExpiryDate") = "ExpiryDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ExpiryDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseTaxCode is stored only as a number; no tax rate is looked up from it in this class.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice is a Double, so amounts such as 0.1 are held in binary and may not round-trip
    ''' exactly through arithmetic.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If IsAffected = Nothing Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                '  Register the field as a modified field.
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit is a Double, unlike ConvFactor, which is an Integer; the class does not convert
    ''' between them.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If IsAffected = Nothing Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                '  Register the field as a modified field.
                DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesTaxCode is independent of PurchaseTaxCode; changing one leaves the other unchanged.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                End If
                m_SalesTaxCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SalesTaxCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice is stored as given and does not update any margin or stock value below.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If IsAffected = Nothing Then
                Return m_SalePrice
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SalePrice") = "SalePrice"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SalePrice") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit reads 0 when its column was Null, so code dividing by it must check for zero first.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If IsAffected = Nothing Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SaleUnit") = "SaleUnit"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is a plain stored Double; nothing here keeps it above or below SalePrice.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If IsAffected = Nothing Then
                Return m_MRP
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MRP") = "MRP"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxAmount is a stored figure, not computed from the tax codes or prices in this class.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                End If
                m_TaxAmount = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TaxAmount") = "TaxAmount"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are separate members with separate parameters;
    ''' setting one does not adjust TaxAmount.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If IsAffected = Nothing Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                End If
                m_SurchargeBeforeTax = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SurchargeBeforeTax") = "SurchargeBeforeTax"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SurchargeBeforeTax") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SurchargeAfterTax reads 0 when its column was Null.
    ''' </summary>
    Public Property SurchargeAfterTax() As Double
        Get
            If IsAffected = Nothing Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                End If
                m_SurchargeAfterTax = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SurchargeAfterTax") = "SurchargeAfterTax"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SurchargeAfterTax") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost is stored as given; neither the prices nor the taxes above feed into it here.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_ItemCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                End If
                m_ItemCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ItemCost") = "ItemCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ItemCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Margin and the four margin variants below are independent members. Changing one never
    ''' recalculates the others.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If IsAffected = Nothing Then
                Return m_Margin
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                End If
                m_Margin = Value
                '  Register the field as a modified field.
                DirtyFields.Item("Margin") = "Margin"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_Margin") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnCost is stored, not derived: after a price change it keeps its old value until it is
    ''' set explicitly.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                End If
                m_MarginOnCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MarginOnCost") = "MarginOnCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MarginOnCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnSale is stored as given, even if SalePrice changes.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If IsAffected = Nothing Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                End If
                m_MarginOnSale = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MarginOnSale") = "MarginOnSale"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MarginOnSale") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginWithoutFreeOnCost is not derived from FreeStock by this class.
    ''' </summary>
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                End If
                m_MarginWithoutFreeOnCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MarginWithoutFreeOnCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginWithoutFreeOnSale reads 0 when its column was Null.
    ''' </summary>
    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If IsAffected = Nothing Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                End If
                m_MarginWithoutFreeOnSale = Value
                '  Register the field as a modified field.
                DirtyFields.Item("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_MarginWithoutFreeOnSale") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PreviousMargin is not filled from Margin when Margin is set; the caller must set both.
    ''' </summary>
    Public Property PreviousMargin() As Double
        Get
            If IsAffected = Nothing Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
                    Throw New ExpressionFoundException("PreviousMargin")
                End If
                m_PreviousMargin = Value
                '  Register the field as a modified field.
                DirtyFields.Item("PreviousMargin") = "PreviousMargin"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_PreviousMargin") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is a String and reads Nothing when its column was Null. It is not trimmed or
    ''' validated.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If IsAffected = Nothing Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceNumber is a String, so leading zeros or letters from the column are kept as they are.
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            If IsAffected = Nothing Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                    Throw New ExpressionFoundException("InvoiceNumber")
                End If
                m_InvoiceNumber = Value
                '  Register the field as a modified field.
                DirtyFields.Item("InvoiceNumber") = "InvoiceNumber"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_InvoiceNumber") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceDate reads Date.MinValue when its column was Null.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                End If
                m_InvoiceDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("InvoiceDate") = "InvoiceDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_InvoiceDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrnNumber is an Integer and reads 0 when unset. It is not checked against InvoiceNumber.
    ''' </summary>
    Public Property GrnNumber() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                End If
                m_GrnNumber = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GrnNumber") = "GrnNumber"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GrnNumber") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrnDate is independent of InvoiceDate; no ordering between the two dates is enforced.
    ''' </summary>
    Public Property GrnDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_GrnDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                End If
                m_GrnDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GrnDate") = "GrnDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GrnDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate1 and Rate2 are stored as given under their own parameter names.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If IsAffected = Nothing Then
                Return m_Rate1
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                End If
                m_Rate1 = Value
                '  Register the field as a modified field.
                DirtyFields.Item("Rate1") = "Rate1"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_Rate1") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate2 reads 0 when its column was Null.
    ''' </summary>
    Public Property Rate2() As Double
        Get
            If IsAffected = Nothing Then
                Return m_Rate2
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                End If
                m_Rate2 = Value
                '  Register the field as a modified field.
                DirtyFields.Item("Rate2") = "Rate2"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_Rate2") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConsumerOffer reads False when its column was Null, the same as a stored False.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            If IsAffected = Nothing Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                End If
                ' Setting ConsumerOffer to False does not clear OfferDescription; each field is
                ' saved on its own.
                m_ConsumerOffer = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ConsumerOffer") = "ConsumerOffer"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ConsumerOffer") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OfferDescription reads Nothing when its column was Null, whatever ConsumerOffer holds.
    ''' </summary>
    Public Property OfferDescription() As String
        Get
            If IsAffected = Nothing Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_OfferDescription") Then
                    Throw New ExpressionFoundException("OfferDescription")
                End If
                m_OfferDescription = Value
                '  Register the field as a modified field.
                DirtyFields.Item("OfferDescription") = "OfferDescription"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_OfferDescription") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastReceivedDate and FirstRecivedDate are stored separately; no order between them is
    ''' checked.
    ''' </summary>
    Public Property LastReceivedDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw New ExpressionFoundException("LastReceivedDate")
                End If
                m_LastReceivedDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("LastReceivedDate") = "LastReceivedDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_LastReceivedDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastSaleDate reads Date.MinValue when its column was Null, which sorts before any real sale
    ''' date.
    ''' </summary>
    Public Property LastSaleDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                End If
                m_LastSaleDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("LastSaleDate") = "LastSaleDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_LastSaleDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' "FirstRecivedDate" is spelt the same way in the member, the DirtyFields key, the parameter
    ''' and the column read below. Changing the spelling in one place breaks the match with the
    ''' others.
    ''' </summary>
    Public Property FirstRecivedDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
                    Throw New ExpressionFoundException("FirstRecivedDate")
                End If
                m_FirstRecivedDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("FirstRecivedDate") = "FirstRecivedDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_FirstRecivedDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FirstSoldDate reads Date.MinValue when it is unset.
    ''' </summary>
    Public Property FirstSoldDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                    Throw New ExpressionFoundException("FirstSoldDate")
                End If
                m_FirstSoldDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("FirstSoldDate") = "FirstSoldDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_FirstSoldDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExciseDuty is a stored figure and does not change TaxAmount.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If IsAffected = Nothing Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                End If
                m_ExciseDuty = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ExciseDuty") = "ExciseDuty"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ExciseDuty") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailPrice is independent of SalePrice and MRP in this class.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If IsAffected = Nothing Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                End If
                m_RetailPrice = Value
                '  Register the field as a modified field.
                DirtyFields.Item("RetailPrice") = "RetailPrice"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_RetailPrice") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailMargin is not recomputed when RetailPrice changes.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If IsAffected = Nothing Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                End If
                m_RetailMargin = Value
                '  Register the field as a modified field.
                DirtyFields.Item("RetailMargin") = "RetailMargin"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_RetailMargin") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturingDate is not checked against ExpiryDate.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If IsAffected = Nothing Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                End If
                m_ManufacturingDate = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ManufacturingDate") = "ManufacturingDate"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ManufacturingDate") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LocationId reads 0 when unset or Null, the same as a stored 0.
    ''' </summary>
    Public Property LocationId() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_LocationId
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                m_LocationId = Value
                '  Register the field as a modified field.
                DirtyFields.Item("LocationId") = "LocationId"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_LocationId") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubLocation reads Nothing when its column was Null.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If IsAffected = Nothing Then
                Return m_SubLocation
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                End If
                m_SubLocation = Value
                '  Register the field as a modified field.
                DirtyFields.Item("SubLocation") = "SubLocation"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_SubLocation") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsLocked is only a stored value. Nothing in this class refuses reads or writes while it is
    ''' True; only IsAffected does that.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If IsAffected = Nothing Then
                Return m_IsLocked
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_IsLocked") Then
                    Throw New ExpressionFoundException("IsLocked")
                End If
                ' Assigning IsLocked marks it dirty like any other field, so it is saved together
                ' with the other changes.
                m_IsLocked = Value
                '  Register the field as a modified field.
                DirtyFields.Item("IsLocked") = "IsLocked"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_IsLocked") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConvFactor is an Integer. When it is loaded from a column holding a fraction, Visual Basic
    ''' rounds to the nearest even integer, e.g. 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                End If
                m_ConvFactor = Value
                '  Register the field as a modified field.
                DirtyFields.Item("ConvFactor") = "ConvFactor"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_ConvFactor") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    Public Property FSF() As Double
        Get
            If IsAffected = Nothing Then
                Return m_FSF
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                End If
                m_FSF = Value
                '  Register the field as a modified field.
                DirtyFields.Item("FSF") = "FSF"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_FSF") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSTStkValue is a stored figure; the class does not derive it from Stock or the prices.
    ''' </summary>
    Public Property CSTStkValue() As Double
        Get
            If IsAffected = Nothing Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
                    Throw New ExpressionFoundException("CSTStkValue")
                End If
                m_CSTStkValue = Value
                '  Register the field as a modified field.
                DirtyFields.Item("CSTStkValue") = "CSTStkValue"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_CSTStkValue") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrsStkValueatCost, GrsStkValueatSale and GrsStkValueatPurchase are stored, not derived from
    ''' Stock times a price.
    ''' </summary>
    Public Property GrsStkValueatCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
                    Throw New ExpressionFoundException("GrsStkValueatCost")
                End If
                m_GrsStkValueatCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GrsStkValueatCost") = "GrsStkValueatCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GrsStkValueatCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrsStkValueatSale keeps its old value when SalePrice or Stock change.
    ''' </summary>
    Public Property GrsStkValueatSale() As Double
        Get
            If IsAffected = Nothing Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
                    Throw New ExpressionFoundException("GrsStkValueatSale")
                End If
                m_GrsStkValueatSale = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GrsStkValueatSale") = "GrsStkValueatSale"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GrsStkValueatSale") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrsStkValueatPurchase reads 0 when its column was Null.
    ''' </summary>
    Public Property GrsStkValueatPurchase() As Double
        Get
            If IsAffected = Nothing Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
                    Throw New ExpressionFoundException("GrsStkValueatPurchase")
                End If
                m_GrsStkValueatPurchase = Value
                '  Register the field as a modified field.
                DirtyFields.Item("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_GrsStkValueatPurchase") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The TaxStkValue members are stored as given; they are not computed from the Grs and Net
    ''' pairs.
    ''' </summary>
    Public Property TaxStkValueatCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
                    Throw New ExpressionFoundException("TaxStkValueatCost")
                End If
                m_TaxStkValueatCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TaxStkValueatCost") = "TaxStkValueatCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TaxStkValueatCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStkValueatSale reads 0 when its column was Null.
    ''' </summary>
    Public Property TaxStkValueatSale() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
                    Throw New ExpressionFoundException("TaxStkValueatSale")
                End If
                m_TaxStkValueatSale = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TaxStkValueatSale") = "TaxStkValueatSale"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TaxStkValueatSale") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStkValueatPurchase is independent of PurchaseTaxCode in this class.
    ''' </summary>
    Public Property TaxStkValueatPurchase() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
                    Throw New ExpressionFoundException("TaxStkValueatPurchase")
                End If
                m_TaxStkValueatPurchase = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TaxStkValueatPurchase") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetStkValueatCost is not checked to equal the gross value plus or minus the tax value.
    ''' </summary>
    Public Property NetStkValueatCost() As Double
        Get
            If IsAffected = Nothing Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
                    Throw New ExpressionFoundException("NetStkValueatCost")
                End If
                m_NetStkValueatCost = Value
                '  Register the field as a modified field.
                DirtyFields.Item("NetStkValueatCost") = "NetStkValueatCost"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_NetStkValueatCost") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetStkValueatSale keeps whatever was last set or loaded.
    ''' </summary>
    Public Property NetStkValueatSale() As Double
        Get
            If IsAffected = Nothing Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
                    Throw New ExpressionFoundException("NetStkValueatSale")
                End If
                m_NetStkValueatSale = Value
                '  Register the field as a modified field.
                DirtyFields.Item("NetStkValueatSale") = "NetStkValueatSale"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_NetStkValueatSale") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetStkValueatPurchase reads 0 when its column was Null.
    ''' </summary>
    Public Property NetStkValueatPurchase() As Double
        Get
            If IsAffected = Nothing Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
                    Throw New ExpressionFoundException("NetStkValueatPurchase")
                End If
                m_NetStkValueatPurchase = Value
                '  Register the field as a modified field.
                DirtyFields.Item("NetStkValueatPurchase") = "NetStkValueatPurchase"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_NetStkValueatPurchase") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is an Integer and reads 0 when unset. It is not related to LocationId or
    ''' SubLocation here.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If IsAffected = Nothing Then
                Return m_RackCode
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                '  Register the field as a modified field.
                DirtyFields.Item("RackCode") = "RackCode"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_RackCode") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempFreeStock and TempDisStock are separate from FreeStock and DisStock; no value is copied
    ''' between them.
    ''' </summary>
    Public Property TempFreeStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TempFreeStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TempFreeStock") Then
                    Throw New ExpressionFoundException("TempFreeStock")
                End If
                m_TempFreeStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TempFreeStock") = "TempFreeStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TempFreeStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempDisStock reads 0 when its column was Null.
    ''' </summary>
    Public Property TempDisStock() As Double
        Get
            If IsAffected = Nothing Then
                Return m_TempDisStock
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = Nothing Then
                'Store the expression parameters and add the expressions to the collection.
                '  Do this ONLY if the parameter does not exist in the collection.
                If ExpressionParams.ContainsKey("@param_TempDisStock") Then
                    Throw New ExpressionFoundException("TempDisStock")
                End If
                m_TempDisStock = Value
                '  Register the field as a modified field.
                DirtyFields.Item("TempDisStock") = "TempDisStock"
                '  Register the parameter and the actual value of the field.
                AssignmentParams.Item("@param_TempDisStock") = Value
            Else
                Throw New NoCurrentMonthEndBatchException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates a record with no row loaded. Table is assigned only after MyBase.New returns, so
    ''' anything the base constructor does runs before Table holds "MonthEndBatches".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Every instance uses this table name. A derived class that needs another must set Table
        ' after calling this constructor.
        Table = "MonthEndBatches"
    End Sub

    ''' <summary>
    ''' Condition is passed to the base constructor unchanged. When omitted, Transaction defaults to
    ''' Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set after the base constructor has run.
        Table = "MonthEndBatches"
    End Sub


    ''' <summary>
    ''' Copies the reader's current row into the members directly, bypassing the setters. Nothing is
    ''' marked dirty, no parameters are registered, and the IsAffected and ExpressionParams checks
    ''' do not apply. The reader must already be on a row, and every column named here must be in
    ''' its result set, because IDataReader.GetOrdinal throws IndexOutOfRangeException for an
    ''' unknown name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Columns are copied one at a time. If one fails, members copied before it keep their new
        ' values and members after it keep their old ones, so the object can hold a mix of two
        ' states.
        Try
            ' A Null column is skipped, so the member keeps its current value. On a new object
            ' that is the type default; if this runs again on the same instance, it is the
            ' previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthofStatistics")) Then
                ' GetValue returns Object, and this assignment relies on Visual Basic's implicit
                ' conversion to Date. A column value that does not convert throws
                ' InvalidCastException here.
                m_MonthofStatistics = Reader.GetValue(Reader.GetOrdinal("MonthofStatistics"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' Conversion to Integer throws OverflowException when the column holds a value
                ' outside the Int32 range.
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                ' A decimal column converts to Double here, so digits beyond about 15 significant
                ' figures are lost.
                m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
                m_DisStock = Reader.GetValue(Reader.GetOrdinal("DisStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = Reader.GetValue(Reader.GetOrdinal("TemporaryStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
                m_DCTemporaryStock = Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
                m_GodownStock = Reader.GetValue(Reader.GetOrdinal("GodownStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
                m_VanStock = Reader.GetValue(Reader.GetOrdinal("VanStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                ' A non-text column is converted to its string form here; a text column is copied
                ' as it is.
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
                m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
                m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                m_MarginOnCost = Reader.GetValue(Reader.GetOrdinal("MarginOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                m_MarginOnSale = Reader.GetValue(Reader.GetOrdinal("MarginOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
                m_MarginWithoutFreeOnCost = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
                m_MarginWithoutFreeOnSale = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
                m_PreviousMargin = Reader.GetValue(Reader.GetOrdinal("PreviousMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' SupplierCode is copied as stored, including any trailing spaces the column
                ' returns.
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = Reader.GetValue(Reader.GetOrdinal("InvoiceNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = Reader.GetValue(Reader.GetOrdinal("Rate1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = Reader.GetValue(Reader.GetOrdinal("Rate2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                ' A numeric column converts to True for any non-zero value and False for 0.
                m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = Reader.GetValue(Reader.GetOrdinal("OfferDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = Reader.GetValue(Reader.GetOrdinal("LastReceivedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = Reader.GetValue(Reader.GetOrdinal("LastSaleDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
                ' The column name must keep the same spelling as the property and the parameter.
                m_FirstRecivedDate = Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = Reader.GetValue(Reader.GetOrdinal("FirstSoldDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
                m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = Reader.GetValue(Reader.GetOrdinal("RetailPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = Reader.GetValue(Reader.GetOrdinal("RetailMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
                m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                ' IsLocked is loaded like any other field; loading a True value does not block
                ' later writes.
                m_IsLocked = Reader.GetValue(Reader.GetOrdinal("IsLocked"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' Loading a fractional value rounds to the nearest even integer, e.g. 2.5 becomes
                ' 2.
                m_ConvFactor = Reader.GetValue(Reader.GetOrdinal("ConvFactor"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
                m_CSTStkValue = Reader.GetValue(Reader.GetOrdinal("CSTStkValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
                m_GrsStkValueatCost = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
                m_GrsStkValueatSale = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
                m_GrsStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
                m_TaxStkValueatCost = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
                m_TaxStkValueatSale = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
                m_TaxStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
                m_NetStkValueatCost = Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
                m_NetStkValueatSale = Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
                m_NetStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")) Then
                m_TempFreeStock = Reader.GetValue(Reader.GetOrdinal("TempFreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")) Then
                m_TempDisStock = Reader.GetValue(Reader.GetOrdinal("TempDisStock"))
            End If
        Catch ex As Exception
            ' Any failure in the block above reaches the caller. Members already copied are not
            ' rolled back.
            Throw ex
        End Try
    End Sub


End Class
