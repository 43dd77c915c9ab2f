Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Reflection
Imports Fennoren
''' <summary>
''' Base for one row of the PNetProducts table. Each column has an m_ member and a matching
''' property, and the setters queue changes for saving. The member, the property, the column
''' name and the "p_" parameter key all use the same name, and the loader, the setters and
''' SetProperties rely on that. Only derived types can be created, because the class is
''' MustInherit and its constructors are Protected. It is marked Serializable, so the m_ members
''' are serialized with it; every one is a String or a value type.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetProduct
Inherits GenericWrapper
#Region "Fields"
''' <summary>
''' Each member holds the last value loaded or assigned. Before any load, value-type members are
''' 0, False or DateTime.MinValue, and strings are Nothing. The loader skips NULL columns, so a
''' NULL in the row reads back through the property as one of these defaults.
''' </summary>
Protected m_UserCode As String
''' <summary>
''' Like every m_ member, m_ProductCode changes only through the loader or its own setter.
''' SetProperties never writes it, so after SetProperties queues a "ProductCode" key, this member
''' still holds the number loaded earlier.
''' </summary>
Protected m_ProductCode As Integer
''' <summary>
''' A String member starts as Nothing. Reading ProductName from an object that was never loaded
''' returns Nothing, and calling a String method on that result throws NullReferenceException.
''' </summary>
Protected m_ProductName As String
Protected m_CategoryID As Integer
''' <summary>
''' DateTime is a value type, so this member is never Nothing. Before any load, and after a load
''' whose CreationDate column was NULL, it reads back as DateTime.MinValue.
''' </summary>
Protected m_CreationDate As DateTime
Protected m_ManufacturerCode As String
Protected m_ManufacturerName As String
Protected m_SupplierCode As String
Protected m_AlternateSupplierCodes As String
Protected m_AlternateProductCodes As String
Protected m_UnitDescription As String
Protected m_BulkDescription As String
Protected m_PackageInformation As String
Protected m_Remarks As String
''' <summary>
''' MinimumStockLevel and MaximumStockLevel are independent Doubles, both starting at 0.0. Nothing
''' in this class requires the minimum to stay below the maximum.
''' </summary>
Protected m_MinimumStockLevel As Double
Protected m_MaximumStockLevel As Double
Protected m_MinMaxRatio As Double
Protected m_ProductType As Integer
Protected m_ScheduleCode As Integer
Protected m_TaxID As Integer
Protected m_StandardMargin As Double
Protected m_ROPRatio As Double
Protected m_CostCentre As Integer
Protected m_OrderUnit As Integer
Protected m_CashDiscountEligibility As Integer
Protected m_FreeScheme As Integer
Protected m_TransactionID As Integer
''' <summary>
''' Boolean members start as False. A row with a NULL AllowFractions leaves False in place on a
''' first load, and leaves the earlier row's value on a reload.
''' </summary>
Protected m_AllowFractions As Boolean
Protected m_OldCode As String
Protected m_SubLocation As String
Protected m_StockReceived As Integer
Protected m_PurchaseUnit As Double
Protected m_PurchasePrice As Double
Protected m_SaleUnit As Double
Protected m_SalePrice As Double
Protected m_OfferType As String
Protected m_FreeUnit As Integer
Protected m_TotalAmount As Double
Protected m_TotalTax As Double
Protected m_BatchDescription As String
Protected m_PurchaseTaxCode As Integer
Protected m_SalesTaxCode As Integer
Protected m_ExpiryDate As DateTime
Protected m_ItemCost As Double
Protected m_TaxAmount As Double
Protected m_MRP As Double
Protected m_SurchargeBeforeTax As Double
Protected m_SurchargeAfterTax As Double
Protected m_Margin As Double
Protected m_StockCheckDate As DateTime
Protected m_OrderQuantity As Double
Protected m_MarkForOrder As Boolean
Protected m_PackageID As Integer
Protected m_Weight As Double
Protected m_UnitOfMeasure As Integer
Protected m_BookProductCode As Integer
Protected m_ReSaleTaxApplicable As Integer
Protected m_CategoryCode As String
Protected m_AutoMinMaxRatio As Double
Protected m_AllowDirectInward As Integer
''' <summary>
''' m_StockType is the only 16-bit member. Its narrower range is why the loader can overflow on this
''' column while the Integer columns around it load normally.
''' </summary>
Protected m_StockType As Short
Protected m_SubCategory As String
Protected m_StockAdjustmentDate As DateTime
Protected m_LPName As String
Protected m_UniversalProductCode As Integer
Protected m_MatchedDate As DateTime
Protected m_ProtectedProducts As Boolean
Protected m_ProductFullName As String
Protected m_BarCodeDescription As String
Protected m_TempOrderNo As Integer
Protected m_TempOrderDate As DateTime
Protected m_SelectedSupplier As String
Protected m_OrderAllID As Integer
Protected m_SoldProductID As Integer
Protected m_WantedBookID As Integer
Protected m_CalculatedOrderQty As Double
Protected m_BatchandExpiryCompulsory As Boolean
Protected m_BatchStockforWantedBook As Double
Protected m_AllID As Integer
Protected m_CalculatedOrderValue As Double
Protected m_UnitBasedBilling As Boolean
Protected m_DoNotCheckStock As Boolean
Protected m_AcceptRate As Boolean
Protected m_PriceLevel As Integer
Protected m_ABCSaleQty As Integer
''' <summary>
''' m_ABCSaleValue is an Integer amount, although the other monetary members are Double. Any
''' fractional part from the database is rounded away on load.
''' </summary>
Protected m_ABCSaleValue As Integer
Protected m_SkipSupplier As String
Protected m_FlexCategoryCode As Boolean
''' <summary>
''' The audit-style date and user members are plain fields like the rest. No setter in this class
''' fills them in when another column changes.
''' </summary>
Protected m_ModifiedDate As DateTime
Protected m_CreatedbyUser As String
Protected m_ModifiedbyUser As String
Protected m_ImportedDate As DateTime
Protected m_IsImported As Boolean
Protected m_FileName As String
Protected m_CommodityCode As String
Protected m_IsExport As Boolean
Protected m_ExportDate As DateTime
Protected m_IsInActive As Boolean
Protected m_UserNumber As Integer
Protected m_UserType As Integer
#End Region

#Region "Field Properties"
''' <summary>
''' Every property below has this same shape. Both the getter and the setter throw
''' NoCurrentPNetProductException while IsAffected is True. No setter checks range or content:
''' negative numbers, empty strings and Nothing are stored and queued exactly as given.
''' </summary>
Public Property UserCode() As String
    Get
        ' The check runs on every read, so a value already held in m_UserCode cannot be read
        ' while IsAffected is True.
        If (Not IsAffected) Then
            Return m_UserCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
        ' gets NoCurrentPNetProductException, not ExpressionFoundException.
        If (Not IsAffected) Then
            ' A column whose "p_" key is already in ExpressionParams cannot also take a plain
            ' value. The throw comes before any state changes, so the member, DirtyFields and
            ' AssignmentParams keep their old contents.
            If (ExpressionParams.ContainsKey("p_UserCode")) Then
                Throw New ExpressionFoundException("UserCode")
            Else
                ' The new value is not compared with the old one. Assigning the value already
                ' held still marks the column dirty and queues it again.
                m_UserCode = Value
                ' The entry's key and value are both the property name, which is the same name
                ' the loader uses to read the column.
                DirtyFields("UserCode") = "UserCode"
                ' The key is "p_" plus the property name. It must match the key tested in
                ' ExpressionParams above and the key SetProperties builds; for this property
                ' both are "p_UserCode".
                AssignmentParams.Item("p_UserCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Integer properties accept the full Integer range. Values read from a non-integer column are
''' rounded on load (see the loader).
''' </summary>
Public Property ProductCode() As Integer
    Get
        ' The getter returns the member directly, with no database access. Two reads with no load
        ' or assignment in between return the same number.
        If (Not IsAffected) Then
            Return m_ProductCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ProductCode")) Then
                Throw New ExpressionFoundException("ProductCode")
            Else
                ' Assigning ProductCode = 105 makes the getter return 105 at once, before anything
                ' is saved. AssignmentParams then holds 105, boxed as an Integer, under
                ' "p_ProductCode".
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams.Item("p_ProductCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Assigning Nothing is accepted. Nothing is stored in m_ProductName and queued under
''' "p_ProductName", and the getter returns Nothing until another assignment. A later load with a
''' NULL ProductName also leaves it unchanged.
''' </summary>
Public Property ProductName() As String
    Get
        If (Not IsAffected) Then
            Return m_ProductName
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ProductName")) Then
                Throw New ExpressionFoundException("ProductName")
            Else
                m_ProductName = Value
                DirtyFields("ProductName") = "ProductName"
                AssignmentParams.Item("p_ProductName") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The loader reads CategoryID with Integer conversion. A text column holding "12" loads as 12, and
''' text that is not a number makes the whole load throw InvalidCastException.
''' </summary>
Public Property CategoryID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_CategoryID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CategoryID")) Then
                Throw New ExpressionFoundException("CategoryID")
            Else
                m_CategoryID = Value
                DirtyFields("CategoryID") = "CategoryID"
                AssignmentParams.Item("p_CategoryID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' DateTime.MinValue is stored and queued like any other date. It is also what the getter
''' returns when the column was NULL or never loaded.
''' </summary>
Public Property CreationDate() As DateTime
    Get
        ' The DateTime is returned as stored, with its Kind unchanged. Neither the getter nor the
        ' setter converts between local and universal time.
        If (Not IsAffected) Then
            Return m_CreationDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CreationDate")) Then
                Throw New ExpressionFoundException("CreationDate")
            Else
                ' The date is stored with its time of day. Assigning a value at 3 p.m. queues that
                ' full timestamp, not just the calendar date.
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams.Item("p_CreationDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ManufacturerCode takes any string. Its length is not compared with the column size before it is
''' queued, so a too-long value is only rejected when it reaches the database, if at all.
''' </summary>
Public Property ManufacturerCode() As String
    Get
        If (Not IsAffected) Then
            Return m_ManufacturerCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ManufacturerCode")) Then
                Throw New ExpressionFoundException("ManufacturerCode")
            Else
                m_ManufacturerCode = Value
                DirtyFields("ManufacturerCode") = "ManufacturerCode"
                AssignmentParams.Item("p_ManufacturerCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ManufacturerName is independent of ManufacturerCode. Setting one neither reads nor changes the
''' other, so keeping a code and its name consistent is up to the caller.
''' </summary>
Public Property ManufacturerName() As String
    Get
        If (Not IsAffected) Then
            Return m_ManufacturerName
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ManufacturerName")) Then
                Throw New ExpressionFoundException("ManufacturerName")
            Else
                m_ManufacturerName = Value
                DirtyFields("ManufacturerName") = "ManufacturerName"
                AssignmentParams.Item("p_ManufacturerName") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The setter does not trim or change case, so "S01 " and "S01" are queued as different values and
''' read back as different values.
''' </summary>
Public Property SupplierCode() As String
    Get
        If (Not IsAffected) Then
            Return m_SupplierCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SupplierCode")) Then
                Throw New ExpressionFoundException("SupplierCode")
            Else
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams.Item("p_SupplierCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' AlternateSupplierCodes is held and queued as one String. This class never splits it or checks
''' its separators, so whatever list format the caller uses is stored unchanged.
''' </summary>
Public Property AlternateSupplierCodes() As String
    Get
        If (Not IsAffected) Then
            Return m_AlternateSupplierCodes
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AlternateSupplierCodes")) Then
                Throw New ExpressionFoundException("AlternateSupplierCodes")
            Else
                m_AlternateSupplierCodes = Value
                DirtyFields("AlternateSupplierCodes") = "AlternateSupplierCodes"
                AssignmentParams.Item("p_AlternateSupplierCodes") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Like the supplier list, this is one opaque String. An empty string and Nothing are each queued
''' exactly as given and read back unchanged.
''' </summary>
Public Property AlternateProductCodes() As String
    Get
        If (Not IsAffected) Then
            Return m_AlternateProductCodes
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AlternateProductCodes")) Then
                Throw New ExpressionFoundException("AlternateProductCodes")
            Else
                m_AlternateProductCodes = Value
                DirtyFields("AlternateProductCodes") = "AlternateProductCodes"
                AssignmentParams.Item("p_AlternateProductCodes") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' No other member of this class reads UnitDescription. Changing it affects only m_UnitDescription,
''' DirtyFields and AssignmentParams.
''' </summary>
Public Property UnitDescription() As String
    Get
        If (Not IsAffected) Then
            Return m_UnitDescription
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UnitDescription")) Then
                Throw New ExpressionFoundException("UnitDescription")
            Else
                m_UnitDescription = Value
                DirtyFields("UnitDescription") = "UnitDescription"
                AssignmentParams.Item("p_UnitDescription") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The property, the column read by the loader and the "p_BulkDescription" key must all keep this
''' spelling. Renaming only one of them breaks either the load or the link between the setter and
''' ExpressionParams.
''' </summary>
Public Property BulkDescription() As String
    Get
        If (Not IsAffected) Then
            Return m_BulkDescription
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BulkDescription")) Then
                Throw New ExpressionFoundException("BulkDescription")
            Else
                m_BulkDescription = Value
                DirtyFields("BulkDescription") = "BulkDescription"
                AssignmentParams.Item("p_BulkDescription") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PackageInformation loads through String conversion. A non-text column would come back as its
''' text form, not as its original type.
''' </summary>
Public Property PackageInformation() As String
    Get
        If (Not IsAffected) Then
            Return m_PackageInformation
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PackageInformation")) Then
                Throw New ExpressionFoundException("PackageInformation")
            Else
                m_PackageInformation = Value
                DirtyFields("PackageInformation") = "PackageInformation"
                AssignmentParams.Item("p_PackageInformation") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Remarks text is queued exactly as assigned, line breaks included. While IsAffected is True, the
''' getter throws instead of returning the text.
''' </summary>
Public Property Remarks() As String
    Get
        If (Not IsAffected) Then
            Return m_Remarks
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_Remarks")) Then
                Throw New ExpressionFoundException("Remarks")
            Else
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams.Item("p_Remarks") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Stock levels and ratios are Double, so fractional amounts such as 2.5 are kept exactly as
''' loaded or assigned.
''' </summary>
Public Property MinimumStockLevel() As Double
    Get
        If (Not IsAffected) Then
            Return m_MinimumStockLevel
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MinimumStockLevel")) Then
                Throw New ExpressionFoundException("MinimumStockLevel")
            Else
                m_MinimumStockLevel = Value
                DirtyFields("MinimumStockLevel") = "MinimumStockLevel"
                AssignmentParams.Item("p_MinimumStockLevel") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Setting MinimumStockLevel to 10 and then MaximumStockLevel to 5 is accepted. Neither setter
''' reads the other member, so the pair is queued as given.
''' </summary>
Public Property MaximumStockLevel() As Double
    Get
        If (Not IsAffected) Then
            Return m_MaximumStockLevel
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MaximumStockLevel")) Then
                Throw New ExpressionFoundException("MaximumStockLevel")
            Else
                m_MaximumStockLevel = Value
                DirtyFields("MaximumStockLevel") = "MaximumStockLevel"
                AssignmentParams.Item("p_MaximumStockLevel") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' MinMaxRatio is not computed from the stock levels. With levels 10 and 20 it keeps whatever was
''' loaded or assigned, and no value such as 0.5 or 2 is derived from them.
''' </summary>
Public Property MinMaxRatio() As Double
    Get
        If (Not IsAffected) Then
            Return m_MinMaxRatio
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MinMaxRatio")) Then
                Throw New ExpressionFoundException("MinMaxRatio")
            Else
                m_MinMaxRatio = Value
                DirtyFields("MinMaxRatio") = "MinMaxRatio"
                AssignmentParams.Item("p_MinMaxRatio") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ProductType is an Integer. The loader rounds a fractional column value half to even, so 1.5
''' loads as 2 and 0.5 loads as 0.
''' </summary>
Public Property ProductType() As Integer
    Get
        If (Not IsAffected) Then
            Return m_ProductType
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ProductType")) Then
                Throw New ExpressionFoundException("ProductType")
            Else
                m_ProductType = Value
                DirtyFields("ProductType") = "ProductType"
                AssignmentParams.Item("p_ProductType") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ScheduleCode accepts any Integer, including negative ones. The setter has no list of allowed
''' codes to check against.
''' </summary>
Public Property ScheduleCode() As Integer
    Get
        If (Not IsAffected) Then
            Return m_ScheduleCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ScheduleCode")) Then
                Throw New ExpressionFoundException("ScheduleCode")
            Else
                m_ScheduleCode = Value
                DirtyFields("ScheduleCode") = "ScheduleCode"
                AssignmentParams.Item("p_ScheduleCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TaxID, PurchaseTaxCode and SalesTaxCode are three separate members. None of their setters reads
''' or updates the others.
''' </summary>
Public Property TaxID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_TaxID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TaxID")) Then
                Throw New ExpressionFoundException("TaxID")
            Else
                m_TaxID = Value
                DirtyFields("TaxID") = "TaxID"
                AssignmentParams.Item("p_TaxID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' StandardMargin and Margin are separate Doubles. Assigning one leaves the other at its loaded
''' value.
''' </summary>
Public Property StandardMargin() As Double
    Get
        If (Not IsAffected) Then
            Return m_StandardMargin
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_StandardMargin")) Then
                Throw New ExpressionFoundException("StandardMargin")
            Else
                m_StandardMargin = Value
                DirtyFields("StandardMargin") = "StandardMargin"
                AssignmentParams.Item("p_StandardMargin") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ROPRatio is a plain Double, loaded and assigned like the other ratios. No code here relates it
''' to the stock levels.
''' </summary>
Public Property ROPRatio() As Double
    Get
        If (Not IsAffected) Then
            Return m_ROPRatio
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ROPRatio")) Then
                Throw New ExpressionFoundException("ROPRatio")
            Else
                m_ROPRatio = Value
                DirtyFields("ROPRatio") = "ROPRatio"
                AssignmentParams.Item("p_ROPRatio") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CostCentre is an Integer. A numeric string in the column, such as "3", loads as 3 through the
''' loader's conversion.
''' </summary>
Public Property CostCentre() As Integer
    Get
        If (Not IsAffected) Then
            Return m_CostCentre
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CostCentre")) Then
                Throw New ExpressionFoundException("CostCentre")
            Else
                m_CostCentre = Value
                DirtyFields("CostCentre") = "CostCentre"
                AssignmentParams.Item("p_CostCentre") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' OrderUnit is an Integer, while OrderQuantity and CalculatedOrderQty are Double. A fractional
''' order unit cannot be held here.
''' </summary>
Public Property OrderUnit() As Integer
    Get
        If (Not IsAffected) Then
            Return m_OrderUnit
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_OrderUnit")) Then
                Throw New ExpressionFoundException("OrderUnit")
            Else
                m_OrderUnit = Value
                DirtyFields("OrderUnit") = "OrderUnit"
                AssignmentParams.Item("p_OrderUnit") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The member is an Integer even if the column holds a flag. The loader's Integer conversion turns
''' a Boolean value of True into -1, not 1, and False into 0.
''' </summary>
Public Property CashDiscountEligibility() As Integer
    Get
        If (Not IsAffected) Then
            Return m_CashDiscountEligibility
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CashDiscountEligibility")) Then
                Throw New ExpressionFoundException("CashDiscountEligibility")
            Else
                m_CashDiscountEligibility = Value
                DirtyFields("CashDiscountEligibility") = "CashDiscountEligibility"
                AssignmentParams.Item("p_CashDiscountEligibility") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' FreeScheme is an Integer, loaded with the same rounding and overflow rules as the other Integer
''' columns.
''' </summary>
Public Property FreeScheme() As Integer
    Get
        If (Not IsAffected) Then
            Return m_FreeScheme
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_FreeScheme")) Then
                Throw New ExpressionFoundException("FreeScheme")
            Else
                m_FreeScheme = Value
                DirtyFields("FreeScheme") = "FreeScheme"
                AssignmentParams.Item("p_FreeScheme") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TransactionID is an ordinary read/write column here. Nothing stops it from being assigned and
''' queued like any other value.
''' </summary>
Public Property TransactionID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_TransactionID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TransactionID")) Then
                Throw New ExpressionFoundException("TransactionID")
            Else
                m_TransactionID = Value
                DirtyFields("TransactionID") = "TransactionID"
                AssignmentParams.Item("p_TransactionID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Holds only True or False. The loader maps a numeric flag column to True for any nonzero
''' value.
''' </summary>
Public Property AllowFractions() As Boolean
    Get
        ' The getter reports the stored Boolean. A column value of 0 loads as False, and any other
        ' number loads as True.
        If (Not IsAffected) Then
            Return m_AllowFractions
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AllowFractions")) Then
                Throw New ExpressionFoundException("AllowFractions")
            Else
                ' The Boolean is queued as a Boolean, not as 0 or 1. Any conversion to a database
                ' flag happens wherever AssignmentParams is consumed.
                m_AllowFractions = Value
                DirtyFields("AllowFractions") = "AllowFractions"
                AssignmentParams.Item("p_AllowFractions") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' OldCode is a free String with no link to ProductCode. Assigning it does not change or check the
''' current code.
''' </summary>
Public Property OldCode() As String
    Get
        If (Not IsAffected) Then
            Return m_OldCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_OldCode")) Then
                Throw New ExpressionFoundException("OldCode")
            Else
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams.Item("p_OldCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SubLocation is queued as given. Neither an empty string nor Nothing is replaced by a default.
''' </summary>
Public Property SubLocation() As String
    Get
        If (Not IsAffected) Then
            Return m_SubLocation
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SubLocation")) Then
                Throw New ExpressionFoundException("SubLocation")
            Else
                m_SubLocation = Value
                DirtyFields("SubLocation") = "SubLocation"
                AssignmentParams.Item("p_SubLocation") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' StockReceived is Integer, although PurchaseUnit and SaleUnit are Double. A fractional
''' received quantity cannot be held here.
''' </summary>
Public Property StockReceived() As Integer
    Get
        ' The getter returns the rounded whole number that was loaded or assigned. A stored 7.5
        ' reads back as 8, by the rounding rule in the loader.
        If (Not IsAffected) Then
            Return m_StockReceived
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_StockReceived")) Then
                Throw New ExpressionFoundException("StockReceived")
            Else
                m_StockReceived = Value
                DirtyFields("StockReceived") = "StockReceived"
                AssignmentParams.Item("p_StockReceived") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PurchaseUnit is a Double, so 0.5 can be stored and queued. Compare StockReceived, which holds
''' only whole numbers.
''' </summary>
Public Property PurchaseUnit() As Double
    Get
        If (Not IsAffected) Then
            Return m_PurchaseUnit
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PurchaseUnit")) Then
                Throw New ExpressionFoundException("PurchaseUnit")
            Else
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams.Item("p_PurchaseUnit") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PurchasePrice is a Double. Values such as 0.1 are held in binary floating point and may not be
''' exact to the last decimal digit.
''' </summary>
Public Property PurchasePrice() As Double
    Get
        If (Not IsAffected) Then
            Return m_PurchasePrice
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PurchasePrice")) Then
                Throw New ExpressionFoundException("PurchasePrice")
            Else
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("p_PurchasePrice") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SaleUnit is independent of PurchaseUnit. No conversion between the two units is done anywhere in
''' this class.
''' </summary>
Public Property SaleUnit() As Double
    Get
        If (Not IsAffected) Then
            Return m_SaleUnit
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SaleUnit")) Then
                Throw New ExpressionFoundException("SaleUnit")
            Else
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams.Item("p_SaleUnit") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Passing the key "Sale Price" to SetProperties queues the same "p_SalePrice" key this setter
''' uses. However, m_SalePrice is not updated by that call, so this getter keeps returning the older
''' price.
''' </summary>
Public Property SalePrice() As Double
    Get
        If (Not IsAffected) Then
            Return m_SalePrice
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SalePrice")) Then
                Throw New ExpressionFoundException("SalePrice")
            Else
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams.Item("p_SalePrice") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' OfferType is stored as text. The setter accepts any string and does not match it against known
''' offer kinds.
''' </summary>
Public Property OfferType() As String
    Get
        If (Not IsAffected) Then
            Return m_OfferType
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_OfferType")) Then
                Throw New ExpressionFoundException("OfferType")
            Else
                m_OfferType = Value
                DirtyFields("OfferType") = "OfferType"
                AssignmentParams.Item("p_OfferType") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' FreeUnit is an Integer, so a fractional free quantity from the database is rounded half to even
''' on load, for example 2.5 to 2.
''' </summary>
Public Property FreeUnit() As Integer
    Get
        If (Not IsAffected) Then
            Return m_FreeUnit
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_FreeUnit")) Then
                Throw New ExpressionFoundException("FreeUnit")
            Else
                m_FreeUnit = Value
                DirtyFields("FreeUnit") = "FreeUnit"
                AssignmentParams.Item("p_FreeUnit") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TotalAmount is not derived: nothing here multiplies a quantity by a price. It holds exactly what
''' was loaded or assigned.
''' </summary>
Public Property TotalAmount() As Double
    Get
        If (Not IsAffected) Then
            Return m_TotalAmount
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TotalAmount")) Then
                Throw New ExpressionFoundException("TotalAmount")
            Else
                m_TotalAmount = Value
                DirtyFields("TotalAmount") = "TotalAmount"
                AssignmentParams.Item("p_TotalAmount") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TotalTax is independent of TaxAmount. Assigning one does not add into or update the other.
''' </summary>
Public Property TotalTax() As Double
    Get
        If (Not IsAffected) Then
            Return m_TotalTax
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TotalTax")) Then
                Throw New ExpressionFoundException("TotalTax")
            Else
                m_TotalTax = Value
                DirtyFields("TotalTax") = "TotalTax"
                AssignmentParams.Item("p_TotalTax") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' BatchDescription is free text. It is not checked against ExpiryDate or any other batch-related
''' member.
''' </summary>
Public Property BatchDescription() As String
    Get
        If (Not IsAffected) Then
            Return m_BatchDescription
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BatchDescription")) Then
                Throw New ExpressionFoundException("BatchDescription")
            Else
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams.Item("p_BatchDescription") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PurchaseTaxCode is an Integer. A NULL column leaves 0 on a first load, and 0 cannot be told
''' apart from a stored code of 0.
''' </summary>
Public Property PurchaseTaxCode() As Integer
    Get
        If (Not IsAffected) Then
            Return m_PurchaseTaxCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PurchaseTaxCode")) Then
                Throw New ExpressionFoundException("PurchaseTaxCode")
            Else
                m_PurchaseTaxCode = Value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams.Item("p_PurchaseTaxCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SalesTaxCode follows the same rules as PurchaseTaxCode. The two are loaded and queued
''' separately.
''' </summary>
Public Property SalesTaxCode() As Integer
    Get
        If (Not IsAffected) Then
            Return m_SalesTaxCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SalesTaxCode")) Then
                Throw New ExpressionFoundException("SalesTaxCode")
            Else
                m_SalesTaxCode = Value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams.Item("p_SalesTaxCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ExpiryDate accepts any DateTime, including one in the past. A NULL expiry reads back as
''' DateTime.MinValue.
''' </summary>
Public Property ExpiryDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_ExpiryDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ExpiryDate")) Then
                Throw New ExpressionFoundException("ExpiryDate")
            Else
                m_ExpiryDate = Value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams.Item("p_ExpiryDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ItemCost is a Double that is assigned or loaded, never computed from price, tax or surcharge
''' members.
''' </summary>
Public Property ItemCost() As Double
    Get
        If (Not IsAffected) Then
            Return m_ItemCost
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ItemCost")) Then
                Throw New ExpressionFoundException("ItemCost")
            Else
                m_ItemCost = Value
                DirtyFields("ItemCost") = "ItemCost"
                AssignmentParams.Item("p_ItemCost") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TaxAmount holds whatever was loaded or assigned. No tax rate is applied to any other member to
''' produce it.
''' </summary>
Public Property TaxAmount() As Double
    Get
        If (Not IsAffected) Then
            Return m_TaxAmount
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TaxAmount")) Then
                Throw New ExpressionFoundException("TaxAmount")
            Else
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams.Item("p_TaxAmount") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' MRP is a Double, loaded through Double conversion. A decimal column value with more than about
''' 15 significant digits loses the extra digits.
''' </summary>
Public Property MRP() As Double
    Get
        If (Not IsAffected) Then
            Return m_MRP
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MRP")) Then
                Throw New ExpressionFoundException("MRP")
            Else
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams.Item("p_MRP") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The before-tax and after-tax surcharges are separate members. Neither setter reads the other or
''' any tax member.
''' </summary>
Public Property SurchargeBeforeTax() As Double
    Get
        If (Not IsAffected) Then
            Return m_SurchargeBeforeTax
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SurchargeBeforeTax")) Then
                Throw New ExpressionFoundException("SurchargeBeforeTax")
            Else
                m_SurchargeBeforeTax = Value
                DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                AssignmentParams.Item("p_SurchargeBeforeTax") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SurchargeAfterTax accepts negative values as well as positive ones, since the setter has no sign
''' check.
''' </summary>
Public Property SurchargeAfterTax() As Double
    Get
        If (Not IsAffected) Then
            Return m_SurchargeAfterTax
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SurchargeAfterTax")) Then
                Throw New ExpressionFoundException("SurchargeAfterTax")
            Else
                m_SurchargeAfterTax = Value
                DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                AssignmentParams.Item("p_SurchargeAfterTax") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Margin is separate from StandardMargin. The loader fills each from its own column.
''' </summary>
Public Property Margin() As Double
    Get
        If (Not IsAffected) Then
            Return m_Margin
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_Margin")) Then
                Throw New ExpressionFoundException("Margin")
            Else
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams.Item("p_Margin") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' StockCheckDate keeps its time of day. Two checks on the same date at different times are queued
''' as different values.
''' </summary>
Public Property StockCheckDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_StockCheckDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_StockCheckDate")) Then
                Throw New ExpressionFoundException("StockCheckDate")
            Else
                m_StockCheckDate = Value
                DirtyFields("StockCheckDate") = "StockCheckDate"
                AssignmentParams.Item("p_StockCheckDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' OrderQuantity is a Double, so a value such as 2.5 is kept. CalculatedOrderQty is a separate
''' member and is not updated by this setter.
''' </summary>
Public Property OrderQuantity() As Double
    Get
        If (Not IsAffected) Then
            Return m_OrderQuantity
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_OrderQuantity")) Then
                Throw New ExpressionFoundException("OrderQuantity")
            Else
                m_OrderQuantity = Value
                DirtyFields("OrderQuantity") = "OrderQuantity"
                AssignmentParams.Item("p_OrderQuantity") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' MarkForOrder is a Boolean. Setting it does not change OrderQuantity or any other order member.
''' </summary>
Public Property MarkForOrder() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_MarkForOrder
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MarkForOrder")) Then
                Throw New ExpressionFoundException("MarkForOrder")
            Else
                m_MarkForOrder = Value
                DirtyFields("MarkForOrder") = "MarkForOrder"
                AssignmentParams.Item("p_MarkForOrder") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PackageID is an Integer, independent of PackageInformation. Setting one leaves the other
''' unchanged.
''' </summary>
Public Property PackageID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_PackageID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PackageID")) Then
                Throw New ExpressionFoundException("PackageID")
            Else
                m_PackageID = Value
                DirtyFields("PackageID") = "PackageID"
                AssignmentParams.Item("p_PackageID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Weight is a Double with no unit attached here. UnitOfMeasure is a separate member and is not
''' consulted.
''' </summary>
Public Property Weight() As Double
    Get
        If (Not IsAffected) Then
            Return m_Weight
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_Weight")) Then
                Throw New ExpressionFoundException("Weight")
            Else
                m_Weight = Value
                DirtyFields("Weight") = "Weight"
                AssignmentParams.Item("p_Weight") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' UnitOfMeasure is an Integer. Values read from a decimal column are rounded half to even on load.
''' </summary>
Public Property UnitOfMeasure() As Integer
    Get
        If (Not IsAffected) Then
            Return m_UnitOfMeasure
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UnitOfMeasure")) Then
                Throw New ExpressionFoundException("UnitOfMeasure")
            Else
                m_UnitOfMeasure = Value
                DirtyFields("UnitOfMeasure") = "UnitOfMeasure"
                AssignmentParams.Item("p_UnitOfMeasure") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' BookProductCode is a separate Integer from ProductCode. Neither setter checks the other.
''' </summary>
Public Property BookProductCode() As Integer
    Get
        If (Not IsAffected) Then
            Return m_BookProductCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BookProductCode")) Then
                Throw New ExpressionFoundException("BookProductCode")
            Else
                m_BookProductCode = Value
                DirtyFields("BookProductCode") = "BookProductCode"
                AssignmentParams.Item("p_BookProductCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The member is an Integer even though its column may act as a flag. A Boolean True in the column
''' would load as -1 through Integer conversion.
''' </summary>
Public Property ReSaleTaxApplicable() As Integer
    Get
        If (Not IsAffected) Then
            Return m_ReSaleTaxApplicable
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ReSaleTaxApplicable")) Then
                Throw New ExpressionFoundException("ReSaleTaxApplicable")
            Else
                m_ReSaleTaxApplicable = Value
                DirtyFields("ReSaleTaxApplicable") = "ReSaleTaxApplicable"
                AssignmentParams.Item("p_ReSaleTaxApplicable") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CategoryCode is a String, while CategoryID is an Integer. The two are separate columns, and
''' nothing keeps them consistent.
''' </summary>
Public Property CategoryCode() As String
    Get
        If (Not IsAffected) Then
            Return m_CategoryCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CategoryCode")) Then
                Throw New ExpressionFoundException("CategoryCode")
            Else
                m_CategoryCode = Value
                DirtyFields("CategoryCode") = "CategoryCode"
                AssignmentParams.Item("p_CategoryCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' AutoMinMaxRatio is loaded and queued independently of MinMaxRatio. Assigning one does not alter
''' the other.
''' </summary>
Public Property AutoMinMaxRatio() As Double
    Get
        If (Not IsAffected) Then
            Return m_AutoMinMaxRatio
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AutoMinMaxRatio")) Then
                Throw New ExpressionFoundException("AutoMinMaxRatio")
            Else
                m_AutoMinMaxRatio = Value
                DirtyFields("AutoMinMaxRatio") = "AutoMinMaxRatio"
                AssignmentParams.Item("p_AutoMinMaxRatio") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' AllowDirectInward is an Integer, not a Boolean. Any Integer, not only 0 or 1, is stored and
''' queued.
''' </summary>
Public Property AllowDirectInward() As Integer
    Get
        If (Not IsAffected) Then
            Return m_AllowDirectInward
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AllowDirectInward")) Then
                Throw New ExpressionFoundException("AllowDirectInward")
            Else
                m_AllowDirectInward = Value
                DirtyFields("AllowDirectInward") = "AllowDirectInward"
                AssignmentParams.Item("p_AllowDirectInward") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' StockType is the only Short property. Under Option Strict On, callers holding an Integer
''' must convert explicitly, and loaded values must lie between -32768 and 32767.
''' </summary>
Public Property StockType() As Short
    Get
        ' The getter returns a Short. Under Option Strict On, it widens to Integer without a cast,
        ' but a conversion back needs CShort.
        If (Not IsAffected) Then
            Return m_StockType
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Short)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_StockType")) Then
                Throw New ExpressionFoundException("StockType")
            Else
                ' Value is already a Short, so AssignmentParams receives a boxed Short, not an
                ' Integer, under "p_StockType".
                m_StockType = Value
                DirtyFields("StockType") = "StockType"
                AssignmentParams.Item("p_StockType") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SubCategory is free text and is not checked against CategoryCode or CategoryID.
''' </summary>
Public Property SubCategory() As String
    Get
        If (Not IsAffected) Then
            Return m_SubCategory
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SubCategory")) Then
                Throw New ExpressionFoundException("SubCategory")
            Else
                m_SubCategory = Value
                DirtyFields("SubCategory") = "SubCategory"
                AssignmentParams.Item("p_SubCategory") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' StockAdjustmentDate accepts any DateTime. The setter does not compare it with StockCheckDate or
''' any other date.
''' </summary>
Public Property StockAdjustmentDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_StockAdjustmentDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_StockAdjustmentDate")) Then
                Throw New ExpressionFoundException("StockAdjustmentDate")
            Else
                m_StockAdjustmentDate = Value
                DirtyFields("StockAdjustmentDate") = "StockAdjustmentDate"
                AssignmentParams.Item("p_StockAdjustmentDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' LPName is loaded through String conversion and queued as given, with no trimming.
''' </summary>
Public Property LPName() As String
    Get
        If (Not IsAffected) Then
            Return m_LPName
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_LPName")) Then
                Throw New ExpressionFoundException("LPName")
            Else
                m_LPName = Value
                DirtyFields("LPName") = "LPName"
                AssignmentParams.Item("p_LPName") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' UniversalProductCode is an Integer, so the loader throws OverflowException for a stored value
''' above 2,147,483,647.
''' </summary>
Public Property UniversalProductCode() As Integer
    Get
        If (Not IsAffected) Then
            Return m_UniversalProductCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UniversalProductCode")) Then
                Throw New ExpressionFoundException("UniversalProductCode")
            Else
                m_UniversalProductCode = Value
                DirtyFields("UniversalProductCode") = "UniversalProductCode"
                AssignmentParams.Item("p_UniversalProductCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' MatchedDate is a plain DateTime. Setting it does not change any other member.
''' </summary>
Public Property MatchedDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_MatchedDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_MatchedDate")) Then
                Throw New ExpressionFoundException("MatchedDate")
            Else
                m_MatchedDate = Value
                DirtyFields("MatchedDate") = "MatchedDate"
                AssignmentParams.Item("p_MatchedDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ProtectedProducts is a Boolean. Setting it does not itself block changes to other columns,
''' because no setter in this class reads it.
''' </summary>
Public Property ProtectedProducts() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_ProtectedProducts
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ProtectedProducts")) Then
                Throw New ExpressionFoundException("ProtectedProducts")
            Else
                m_ProtectedProducts = Value
                DirtyFields("ProtectedProducts") = "ProtectedProducts"
                AssignmentParams.Item("p_ProtectedProducts") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ProductFullName is separate from ProductName. Assigning one leaves the other unchanged.
''' </summary>
Public Property ProductFullName() As String
    Get
        If (Not IsAffected) Then
            Return m_ProductFullName
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ProductFullName")) Then
                Throw New ExpressionFoundException("ProductFullName")
            Else
                m_ProductFullName = Value
                DirtyFields("ProductFullName") = "ProductFullName"
                AssignmentParams.Item("p_ProductFullName") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' BarCodeDescription is stored as text exactly as given. The setter does no format or check-digit
''' test.
''' </summary>
Public Property BarCodeDescription() As String
    Get
        If (Not IsAffected) Then
            Return m_BarCodeDescription
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BarCodeDescription")) Then
                Throw New ExpressionFoundException("BarCodeDescription")
            Else
                m_BarCodeDescription = Value
                DirtyFields("BarCodeDescription") = "BarCodeDescription"
                AssignmentParams.Item("p_BarCodeDescription") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TempOrderNo is an Integer and is independent of TempOrderDate. Setting one does not set the
''' other.
''' </summary>
Public Property TempOrderNo() As Integer
    Get
        If (Not IsAffected) Then
            Return m_TempOrderNo
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TempOrderNo")) Then
                Throw New ExpressionFoundException("TempOrderNo")
            Else
                m_TempOrderNo = Value
                DirtyFields("TempOrderNo") = "TempOrderNo"
                AssignmentParams.Item("p_TempOrderNo") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' TempOrderDate reads back as DateTime.MinValue when the column was NULL or never loaded.
''' </summary>
Public Property TempOrderDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_TempOrderDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_TempOrderDate")) Then
                Throw New ExpressionFoundException("TempOrderDate")
            Else
                m_TempOrderDate = Value
                DirtyFields("TempOrderDate") = "TempOrderDate"
                AssignmentParams.Item("p_TempOrderDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SelectedSupplier is a String, not checked against SupplierCode, AlternateSupplierCodes or
''' SkipSupplier.
''' </summary>
Public Property SelectedSupplier() As String
    Get
        If (Not IsAffected) Then
            Return m_SelectedSupplier
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SelectedSupplier")) Then
                Throw New ExpressionFoundException("SelectedSupplier")
            Else
                m_SelectedSupplier = Value
                DirtyFields("SelectedSupplier") = "SelectedSupplier"
                AssignmentParams.Item("p_SelectedSupplier") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' OrderAllID is an Integer column loaded with the usual rounding and overflow rules.
''' </summary>
Public Property OrderAllID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_OrderAllID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_OrderAllID")) Then
                Throw New ExpressionFoundException("OrderAllID")
            Else
                m_OrderAllID = Value
                DirtyFields("OrderAllID") = "OrderAllID"
                AssignmentParams.Item("p_OrderAllID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SoldProductID is an Integer. A NULL column reads back as 0.
''' </summary>
Public Property SoldProductID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_SoldProductID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SoldProductID")) Then
                Throw New ExpressionFoundException("SoldProductID")
            Else
                m_SoldProductID = Value
                DirtyFields("SoldProductID") = "SoldProductID"
                AssignmentParams.Item("p_SoldProductID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' WantedBookID is an Integer. It is not linked to BatchStockforWantedBook in this class.
''' </summary>
Public Property WantedBookID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_WantedBookID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_WantedBookID")) Then
                Throw New ExpressionFoundException("WantedBookID")
            Else
                m_WantedBookID = Value
                DirtyFields("WantedBookID") = "WantedBookID"
                AssignmentParams.Item("p_WantedBookID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CalculatedOrderQty is a Double that is assigned or loaded. Despite the name, no calculation
''' produces it here.
''' </summary>
Public Property CalculatedOrderQty() As Double
    Get
        If (Not IsAffected) Then
            Return m_CalculatedOrderQty
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CalculatedOrderQty")) Then
                Throw New ExpressionFoundException("CalculatedOrderQty")
            Else
                m_CalculatedOrderQty = Value
                DirtyFields("CalculatedOrderQty") = "CalculatedOrderQty"
                AssignmentParams.Item("p_CalculatedOrderQty") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' The lower-case "and" is part of the property, column and key names. GetProperties looks names up
''' case-sensitively, so "BatchAndExpiryCompulsory" is not found.
''' </summary>
Public Property BatchandExpiryCompulsory() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_BatchandExpiryCompulsory
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BatchandExpiryCompulsory")) Then
                Throw New ExpressionFoundException("BatchandExpiryCompulsory")
            Else
                m_BatchandExpiryCompulsory = Value
                DirtyFields("BatchandExpiryCompulsory") = "BatchandExpiryCompulsory"
                AssignmentParams.Item("p_BatchandExpiryCompulsory") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' As with the property above, the lower-case "for" must be matched exactly.
''' "BatchStockForWantedBook" does not find this property through GetProperties.
''' </summary>
Public Property BatchStockforWantedBook() As Double
    Get
        If (Not IsAffected) Then
            Return m_BatchStockforWantedBook
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_BatchStockforWantedBook")) Then
                Throw New ExpressionFoundException("BatchStockforWantedBook")
            Else
                m_BatchStockforWantedBook = Value
                DirtyFields("BatchStockforWantedBook") = "BatchStockforWantedBook"
                AssignmentParams.Item("p_BatchStockforWantedBook") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' AllID is an Integer and is separate from OrderAllID. Neither setter refers to the other.
''' </summary>
Public Property AllID() As Integer
    Get
        If (Not IsAffected) Then
            Return m_AllID
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AllID")) Then
                Throw New ExpressionFoundException("AllID")
            Else
                m_AllID = Value
                DirtyFields("AllID") = "AllID"
                AssignmentParams.Item("p_AllID") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CalculatedOrderValue is a Double holding what was loaded or assigned. It is not computed from
''' CalculatedOrderQty and a price.
''' </summary>
Public Property CalculatedOrderValue() As Double
    Get
        If (Not IsAffected) Then
            Return m_CalculatedOrderValue
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Double)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CalculatedOrderValue")) Then
                Throw New ExpressionFoundException("CalculatedOrderValue")
            Else
                m_CalculatedOrderValue = Value
                DirtyFields("CalculatedOrderValue") = "CalculatedOrderValue"
                AssignmentParams.Item("p_CalculatedOrderValue") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' UnitBasedBilling is a Boolean. Setting it does not change SaleUnit or any other unit member.
''' </summary>
Public Property UnitBasedBilling() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_UnitBasedBilling
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UnitBasedBilling")) Then
                Throw New ExpressionFoundException("UnitBasedBilling")
            Else
                m_UnitBasedBilling = Value
                DirtyFields("UnitBasedBilling") = "UnitBasedBilling"
                AssignmentParams.Item("p_UnitBasedBilling") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' DoNotCheckStock is only stored and queued here. No member of this class reads it before changing
''' a stock value.
''' </summary>
Public Property DoNotCheckStock() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_DoNotCheckStock
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_DoNotCheckStock")) Then
                Throw New ExpressionFoundException("DoNotCheckStock")
            Else
                m_DoNotCheckStock = Value
                DirtyFields("DoNotCheckStock") = "DoNotCheckStock"
                AssignmentParams.Item("p_DoNotCheckStock") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' AcceptRate is a Boolean. On load, any nonzero numeric column value becomes True.
''' </summary>
Public Property AcceptRate() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_AcceptRate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_AcceptRate")) Then
                Throw New ExpressionFoundException("AcceptRate")
            Else
                m_AcceptRate = Value
                DirtyFields("AcceptRate") = "AcceptRate"
                AssignmentParams.Item("p_AcceptRate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' PriceLevel is an Integer. Any value, negative ones included, is accepted and queued.
''' </summary>
Public Property PriceLevel() As Integer
    Get
        If (Not IsAffected) Then
            Return m_PriceLevel
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_PriceLevel")) Then
                Throw New ExpressionFoundException("PriceLevel")
            Else
                m_PriceLevel = Value
                DirtyFields("PriceLevel") = "PriceLevel"
                AssignmentParams.Item("p_PriceLevel") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ABCSaleQty is an Integer, so a fractional quantity is rounded half to even on load, for example
''' 4.5 to 4.
''' </summary>
Public Property ABCSaleQty() As Integer
    Get
        If (Not IsAffected) Then
            Return m_ABCSaleQty
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ABCSaleQty")) Then
                Throw New ExpressionFoundException("ABCSaleQty")
            Else
                m_ABCSaleQty = Value
                DirtyFields("ABCSaleQty") = "ABCSaleQty"
                AssignmentParams.Item("p_ABCSaleQty") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ABCSaleValue is Integer, while the other money amounts in this class are Double.
''' </summary>
Public Property ABCSaleValue() As Integer
    Get
        ' The getter returns the rounded Integer, so a stored sale value of 1235.5 reads back as
        ' 1236.
        If (Not IsAffected) Then
            Return m_ABCSaleValue
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ABCSaleValue")) Then
                Throw New ExpressionFoundException("ABCSaleValue")
            Else
                m_ABCSaleValue = Value
                DirtyFields("ABCSaleValue") = "ABCSaleValue"
                ' The amount is queued as an Integer, so only whole values can be sent for this
                ' column through the setter.
                AssignmentParams.Item("p_ABCSaleValue") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' SkipSupplier is stored as a single String. It is not compared with SupplierCode or
''' SelectedSupplier.
''' </summary>
Public Property SkipSupplier() As String
    Get
        If (Not IsAffected) Then
            Return m_SkipSupplier
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_SkipSupplier")) Then
                Throw New ExpressionFoundException("SkipSupplier")
            Else
                m_SkipSupplier = Value
                DirtyFields("SkipSupplier") = "SkipSupplier"
                AssignmentParams.Item("p_SkipSupplier") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' Despite its name, FlexCategoryCode is a Boolean, not a code. A string such as "A1" cannot be
''' assigned to it under Option Strict On.
''' </summary>
Public Property FlexCategoryCode() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_FlexCategoryCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_FlexCategoryCode")) Then
                Throw New ExpressionFoundException("FlexCategoryCode")
            Else
                m_FlexCategoryCode = Value
                DirtyFields("FlexCategoryCode") = "FlexCategoryCode"
                AssignmentParams.Item("p_FlexCategoryCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ModifiedDate is not set automatically. No setter here updates it when another column changes, so
''' a caller who wants it changed must assign it.
''' </summary>
Public Property ModifiedDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_ModifiedDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ModifiedDate")) Then
                Throw New ExpressionFoundException("ModifiedDate")
            Else
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("p_ModifiedDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CreatedbyUser is text queued as given. The lower-case "by" must match exactly for GetProperties
''' to find it.
''' </summary>
Public Property CreatedbyUser() As String
    Get
        If (Not IsAffected) Then
            Return m_CreatedbyUser
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CreatedbyUser")) Then
                Throw New ExpressionFoundException("CreatedbyUser")
            Else
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("p_CreatedbyUser") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ModifiedbyUser, like ModifiedDate, changes only when assigned or loaded, never as a side effect
''' of another setter.
''' </summary>
Public Property ModifiedbyUser() As String
    Get
        If (Not IsAffected) Then
            Return m_ModifiedbyUser
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ModifiedbyUser")) Then
                Throw New ExpressionFoundException("ModifiedbyUser")
            Else
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("p_ModifiedbyUser") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ImportedDate and IsImported are separate members. Setting IsImported to True does not fill in
''' ImportedDate.
''' </summary>
Public Property ImportedDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_ImportedDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ImportedDate")) Then
                Throw New ExpressionFoundException("ImportedDate")
            Else
                m_ImportedDate = Value
                DirtyFields("ImportedDate") = "ImportedDate"
                AssignmentParams.Item("p_ImportedDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' IsImported is a Boolean. On load, a numeric flag column of 1 becomes True and 0 becomes False.
''' </summary>
Public Property IsImported() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_IsImported
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_IsImported")) Then
                Throw New ExpressionFoundException("IsImported")
            Else
                m_IsImported = Value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams.Item("p_IsImported") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' FileName is just a String column. Nothing here opens, checks or creates a file by this name.
''' </summary>
Public Property FileName() As String
    Get
        If (Not IsAffected) Then
            Return m_FileName
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_FileName")) Then
                Throw New ExpressionFoundException("FileName")
            Else
                m_FileName = Value
                DirtyFields("FileName") = "FileName"
                AssignmentParams.Item("p_FileName") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' CommodityCode is text and is queued without any check of its format.
''' </summary>
Public Property CommodityCode() As String
    Get
        If (Not IsAffected) Then
            Return m_CommodityCode
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As String)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_CommodityCode")) Then
                Throw New ExpressionFoundException("CommodityCode")
            Else
                m_CommodityCode = Value
                DirtyFields("CommodityCode") = "CommodityCode"
                AssignmentParams.Item("p_CommodityCode") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' IsExport and ExportDate are set independently. Assigning True here leaves ExportDate unchanged.
''' </summary>
Public Property IsExport() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_IsExport
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_IsExport")) Then
                Throw New ExpressionFoundException("IsExport")
            Else
                m_IsExport = Value
                DirtyFields("IsExport") = "IsExport"
                AssignmentParams.Item("p_IsExport") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' ExportDate reads back as DateTime.MinValue when its column was NULL or never loaded.
''' </summary>
Public Property ExportDate() As DateTime
    Get
        If (Not IsAffected) Then
            Return m_ExportDate
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As DateTime)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_ExportDate")) Then
                Throw New ExpressionFoundException("ExportDate")
            Else
                m_ExportDate = Value
                DirtyFields("ExportDate") = "ExportDate"
                AssignmentParams.Item("p_ExportDate") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' IsInActive is only stored and queued. No getter or setter in this class refuses work because it
''' is True.
''' </summary>
Public Property IsInActive() As Boolean
    Get
        If (Not IsAffected) Then
            Return m_IsInActive
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_IsInActive")) Then
                Throw New ExpressionFoundException("IsInActive")
            Else
                m_IsInActive = Value
                DirtyFields("IsInActive") = "IsInActive"
                AssignmentParams.Item("p_IsInActive") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' UserNumber is an Integer, unrelated in this class to the UserCode string. Setting one does not
''' change the other.
''' </summary>
Public Property UserNumber() As Integer
    Get
        If (Not IsAffected) Then
            Return m_UserNumber
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UserNumber")) Then
                Throw New ExpressionFoundException("UserNumber")
            Else
                m_UserNumber = Value
                DirtyFields("UserNumber") = "UserNumber"
                AssignmentParams.Item("p_UserNumber") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
''' <summary>
''' UserType is the last column, both here and in the loader. A failed load never reaches it if any
''' earlier column throws.
''' </summary>
Public Property UserType() As Integer
    Get
        If (Not IsAffected) Then
            Return m_UserType
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If (Not IsAffected) Then
            If (ExpressionParams.ContainsKey("p_UserType")) Then
                Throw New ExpressionFoundException("UserType")
            Else
                m_UserType = Value
                DirtyFields("UserType") = "UserType"
                AssignmentParams.Item("p_UserType") = Value
            End If
        Else
            Throw New NoCurrentPNetProductException()
        End If
    End Set
End Property
#End Region

#Region "Constructors"
''' <summary>
''' Builds an object bound to a connection, with an optional transaction and no row condition.
''' Transaction may be Nothing.
''' </summary>
Protected Sub New(ByVal Connection As DbConnection, _
                   Optional ByVal Transaction As DbTransaction = Nothing)
    ' This path passes no Condition, IsLockRequired or LockType. It uses the GenericWrapper
    ' constructor that takes only a connection and a transaction.
    MyBase.New(Connection, Transaction)
    ' Table is assigned only after MyBase.New has returned, so the base constructor runs
    ' before this name is set.
    MyBase.Table = "PNetProducts"
End Sub

''' <summary>
''' Passes the condition and the locking options unchanged to GenericWrapper. Unlike the first
''' constructor, the transaction is not optional here, though Nothing can still be passed.
''' </summary>
Protected Sub New(ByVal Condition As String, _
                   ByVal Connection As DbConnection, _
                   ByVal Transaction As DbTransaction, _
                   ByVal IsLockRequired As Boolean, _
                   ByVal LockType As DBRowLockType)
    ' Condition is forwarded as given. This class neither builds nor checks it, so its contents
    ' are whatever GenericWrapper accepts.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
    ' Both constructors set the same table name, so every derived type maps to PNetProducts.
    MyBase.Table = "PNetProducts"
End Sub
#End Region

''' <summary>
''' Copies the current row of Reader into the m_ members. The reader must already be positioned
''' on a row, and every column named here must be in its result set. GetOrdinal throws
''' IndexOutOfRangeException for a missing name, so a query that omits even one column fails the
''' load. Columns are found by name, so their order in the query does not matter. This method is
''' Overridable, so a derived class that loads more columns should still call it to fill these
''' members.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    ' Members are filled in the order listed. If a lookup or conversion throws partway, the
    ' earlier members already hold the new row's values and the later ones keep their previous
    ' values.
    Try
        ' A NULL column is skipped, not cleared. When the same object is reloaded, a member
        ' whose column is now NULL keeps the value from the earlier row.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UserCode"))) Then
            ' CType from Object uses Visual Basic conversion, not a plain cast, so a non-text
            ' column becomes its string form; a numeric 42 loads as "42".
            m_UserCode = CType(Reader.GetValue(Reader.GetOrdinal("UserCode")), String)
        End If
        ' Each column name is resolved twice, once for the NULL test and once for the read. Both
        ' calls must use the same spelling, or the test and the read refer to different columns.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
            ' Conversion to Integer accepts any numeric column type and rounds halves to even:
            ' 2.5 loads as 2 and 3.5 as 4. A value beyond about ±2,147,483,647 throws
            ' OverflowException, and the load stops here.
            m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
        End If
        ' ProductName is loaded only when non-NULL. A reloaded object keeps the previous product's
        ' name if this row's name is NULL.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductName"))) Then
            m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
        End If
        ' A non-numeric text value in CategoryID throws InvalidCastException here. Every member
        ' from UserCode to ProductName has already been overwritten by then.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CategoryID"))) Then
            m_CategoryID = CType(Reader.GetValue(Reader.GetOrdinal("CategoryID")), Integer)
        End If
        ' A numeric column cannot be converted to DateTime. If CreationDate arrived as a number,
        ' this conversion would throw InvalidCastException.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
            ' A date column arrives as a DateTime. A text column would instead be parsed as a
            ' date string using the current culture's settings.
            m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
        End If
        ' String conversion never fails on a number or a date, so the text columns cannot stop the
        ' load through conversion, only through a missing column name.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))) Then
            m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerName"))) Then
            m_ManufacturerName = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerName")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
            m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AlternateSupplierCodes"))) Then
            m_AlternateSupplierCodes = CType(Reader.GetValue(Reader.GetOrdinal("AlternateSupplierCodes")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AlternateProductCodes"))) Then
            m_AlternateProductCodes = CType(Reader.GetValue(Reader.GetOrdinal("AlternateProductCodes")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription"))) Then
            m_UnitDescription = CType(Reader.GetValue(Reader.GetOrdinal("UnitDescription")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription"))) Then
            m_BulkDescription = CType(Reader.GetValue(Reader.GetOrdinal("BulkDescription")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PackageInformation"))) Then
            m_PackageInformation = CType(Reader.GetValue(Reader.GetOrdinal("PackageInformation")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("Remarks"))) Then
            m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
        End If
        ' A text column holding a number is parsed using the current culture, so "2,5" and "2.5"
        ' can load differently depending on the machine's settings.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MinimumStockLevel"))) Then
            ' Conversion to Double also accepts integer and decimal columns. A decimal with
            ' more significant digits than a Double holds (about 15 to 17) loses the extra
            ' digits.
            m_MinimumStockLevel = CType(Reader.GetValue(Reader.GetOrdinal("MinimumStockLevel")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MaximumStockLevel"))) Then
            m_MaximumStockLevel = CType(Reader.GetValue(Reader.GetOrdinal("MaximumStockLevel")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MinMaxRatio"))) Then
            m_MinMaxRatio = CType(Reader.GetValue(Reader.GetOrdinal("MinMaxRatio")), Double)
        End If
        ' Integer conversion of a Decimal value uses round-half-to-even. A stored 3.5 loads as 4
        ' and 4.5 loads as 4.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductType"))) Then
            m_ProductType = CType(Reader.GetValue(Reader.GetOrdinal("ProductType")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode"))) Then
            m_ScheduleCode = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleCode")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxID"))) Then
            m_TaxID = CType(Reader.GetValue(Reader.GetOrdinal("TaxID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("StandardMargin"))) Then
            m_StandardMargin = CType(Reader.GetValue(Reader.GetOrdinal("StandardMargin")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ROPRatio"))) Then
            m_ROPRatio = CType(Reader.GetValue(Reader.GetOrdinal("ROPRatio")), Double)
        End If
        ' CostCentre follows the same rule. A value outside the Integer range throws
        ' OverflowException and stops the load at this column.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CostCentre"))) Then
            m_CostCentre = CType(Reader.GetValue(Reader.GetOrdinal("CostCentre")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderUnit"))) Then
            m_OrderUnit = CType(Reader.GetValue(Reader.GetOrdinal("OrderUnit")), Integer)
        End If
        ' If the column is a bit or Boolean type, Integer conversion gives -1 for True and 0 for
        ' False.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CashDiscountEligibility"))) Then
            m_CashDiscountEligibility = CType(Reader.GetValue(Reader.GetOrdinal("CashDiscountEligibility")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeScheme"))) Then
            m_FreeScheme = CType(Reader.GetValue(Reader.GetOrdinal("FreeScheme")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID"))) Then
            m_TransactionID = CType(Reader.GetValue(Reader.GetOrdinal("TransactionID")), Integer)
        End If
        ' A text column holding "True" or "False" also converts. Text that is neither a Boolean
        ' word nor a number throws InvalidCastException.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AllowFractions"))) Then
            ' Conversion to Boolean treats any nonzero number as True, so a numeric flag
            ' column holding 2 loads as True.
            m_AllowFractions = CType(Reader.GetValue(Reader.GetOrdinal("AllowFractions")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then
            m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation"))) Then
            m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("StockReceived"))) Then
            ' A fractional received quantity is rounded half to even: 7.5 loads as 8 and 6.5
            ' as 6.
            m_StockReceived = CType(Reader.GetValue(Reader.GetOrdinal("StockReceived")), Integer)
        End If
        ' Double conversion accepts integer columns unchanged. A stored 12 loads as 12.0.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) Then
            m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice"))) Then
            m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit"))) Then
            m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice"))) Then
            m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("OfferType"))) Then
            m_OfferType = CType(Reader.GetValue(Reader.GetOrdinal("OfferType")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("FreeUnit"))) Then
            m_FreeUnit = CType(Reader.GetValue(Reader.GetOrdinal("FreeUnit")), Integer)
        End If
        ' TotalAmount is loaded directly from its column and is not recomputed from the price and
        ' quantity columns loaded above.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount"))) Then
            m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax"))) Then
            m_TotalTax = CType(Reader.GetValue(Reader.GetOrdinal("TotalTax")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription"))) Then
            m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode"))) Then
            m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode"))) Then
            m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
        End If
        ' Each DateTime column is converted separately. A bad value here leaves ExpiryDate and
        ' every later member with their earlier contents.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate"))) Then
            m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost"))) Then
            m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount"))) Then
            m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then
            m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax"))) Then
            m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax"))) Then
            m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("Margin"))) Then
            m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("StockCheckDate"))) Then
            m_StockCheckDate = CType(Reader.GetValue(Reader.GetOrdinal("StockCheckDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity"))) Then
            m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
        End If
        ' A numeric MarkForOrder of -1 loads as True, since any nonzero number converts to True.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MarkForOrder"))) Then
            m_MarkForOrder = CType(Reader.GetValue(Reader.GetOrdinal("MarkForOrder")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PackageID"))) Then
            m_PackageID = CType(Reader.GetValue(Reader.GetOrdinal("PackageID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("Weight"))) Then
            m_Weight = CType(Reader.GetValue(Reader.GetOrdinal("Weight")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UnitOfMeasure"))) Then
            m_UnitOfMeasure = CType(Reader.GetValue(Reader.GetOrdinal("UnitOfMeasure")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BookProductCode"))) Then
            m_BookProductCode = CType(Reader.GetValue(Reader.GetOrdinal("BookProductCode")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ReSaleTaxApplicable"))) Then
            m_ReSaleTaxApplicable = CType(Reader.GetValue(Reader.GetOrdinal("ReSaleTaxApplicable")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode"))) Then
            m_CategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("CategoryCode")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AutoMinMaxRatio"))) Then
            m_AutoMinMaxRatio = CType(Reader.GetValue(Reader.GetOrdinal("AutoMinMaxRatio")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AllowDirectInward"))) Then
            m_AllowDirectInward = CType(Reader.GetValue(Reader.GetOrdinal("AllowDirectInward")), Integer)
        End If
        ' The StockType column is checked for NULL like the others. A NULL leaves m_StockType at 0
        ' on a first load.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("StockType"))) Then
            ' A value outside -32768 to 32767 throws OverflowException here. By then, every
            ' member from UserCode to AllowDirectInward has already been overwritten.
            m_StockType = CType(Reader.GetValue(Reader.GetOrdinal("StockType")), Short)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SubCategory"))) Then
            m_SubCategory = CType(Reader.GetValue(Reader.GetOrdinal("SubCategory")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjustmentDate"))) Then
            m_StockAdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("StockAdjustmentDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("LPName"))) Then
            m_LPName = CType(Reader.GetValue(Reader.GetOrdinal("LPName")), String)
        End If
        ' A stored UniversalProductCode longer than ten digits cannot fit an Integer. This
        ' conversion then throws OverflowException.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode"))) Then
            m_UniversalProductCode = CType(Reader.GetValue(Reader.GetOrdinal("UniversalProductCode")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("MatchedDate"))) Then
            m_MatchedDate = CType(Reader.GetValue(Reader.GetOrdinal("MatchedDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ProtectedProducts"))) Then
            m_ProtectedProducts = CType(Reader.GetValue(Reader.GetOrdinal("ProtectedProducts")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductFullName"))) Then
            m_ProductFullName = CType(Reader.GetValue(Reader.GetOrdinal("ProductFullName")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeDescription"))) Then
            m_BarCodeDescription = CType(Reader.GetValue(Reader.GetOrdinal("BarCodeDescription")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderNo"))) Then
            m_TempOrderNo = CType(Reader.GetValue(Reader.GetOrdinal("TempOrderNo")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderDate"))) Then
            m_TempOrderDate = CType(Reader.GetValue(Reader.GetOrdinal("TempOrderDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SelectedSupplier"))) Then
            m_SelectedSupplier = CType(Reader.GetValue(Reader.GetOrdinal("SelectedSupplier")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderAllID"))) Then
            m_OrderAllID = CType(Reader.GetValue(Reader.GetOrdinal("OrderAllID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SoldProductID"))) Then
            m_SoldProductID = CType(Reader.GetValue(Reader.GetOrdinal("SoldProductID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("WantedBookID"))) Then
            m_WantedBookID = CType(Reader.GetValue(Reader.GetOrdinal("WantedBookID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CalculatedOrderQty"))) Then
            m_CalculatedOrderQty = CType(Reader.GetValue(Reader.GetOrdinal("CalculatedOrderQty")), Double)
        End If
        ' The column name here must use the same lower-case "and" as the property, or GetOrdinal
        ' throws IndexOutOfRangeException.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchandExpiryCompulsory"))) Then
            m_BatchandExpiryCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("BatchandExpiryCompulsory")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("BatchStockforWantedBook"))) Then
            m_BatchStockforWantedBook = CType(Reader.GetValue(Reader.GetOrdinal("BatchStockforWantedBook")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AllID"))) Then
            m_AllID = CType(Reader.GetValue(Reader.GetOrdinal("AllID")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CalculatedOrderValue"))) Then
            m_CalculatedOrderValue = CType(Reader.GetValue(Reader.GetOrdinal("CalculatedOrderValue")), Double)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UnitBasedBilling"))) Then
            m_UnitBasedBilling = CType(Reader.GetValue(Reader.GetOrdinal("UnitBasedBilling")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckStock"))) Then
            m_DoNotCheckStock = CType(Reader.GetValue(Reader.GetOrdinal("DoNotCheckStock")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRate"))) Then
            m_AcceptRate = CType(Reader.GetValue(Reader.GetOrdinal("AcceptRate")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel"))) Then
            m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleQty"))) Then
            m_ABCSaleQty = CType(Reader.GetValue(Reader.GetOrdinal("ABCSaleQty")), Integer)
        End If
        ' This value is rounded on load, so a later save of ABCSaleValue through the setter sends
        ' the rounded whole number, not the original fraction.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleValue"))) Then
            ' Fractions of a sale value are rounded half to even: 1234.5 loads as 1234 and
            ' 1235.5 as 1236.
            m_ABCSaleValue = CType(Reader.GetValue(Reader.GetOrdinal("ABCSaleValue")), Integer)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("SkipSupplier"))) Then
            m_SkipSupplier = CType(Reader.GetValue(Reader.GetOrdinal("SkipSupplier")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("FlexCategoryCode"))) Then
            m_FlexCategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("FlexCategoryCode")), Boolean)
        End If
        ' ModifiedDate is read like any other date. Loading does not change it or set it to the
        ' current time.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
            m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
            m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
            m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate"))) Then
            m_ImportedDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportedDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("IsImported"))) Then
            m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("FileName"))) Then
            m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode"))) Then
            m_CommodityCode = CType(Reader.GetValue(Reader.GetOrdinal("CommodityCode")), String)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("IsExport"))) Then
            m_IsExport = CType(Reader.GetValue(Reader.GetOrdinal("IsExport")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("ExportDate"))) Then
            m_ExportDate = CType(Reader.GetValue(Reader.GetOrdinal("ExportDate")), DateTime)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive"))) Then
            m_IsInActive = CType(Reader.GetValue(Reader.GetOrdinal("IsInActive")), Boolean)
        End If
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UserNumber"))) Then
            m_UserNumber = CType(Reader.GetValue(Reader.GetOrdinal("UserNumber")), Integer)
        End If
        ' The last lookup. Reaching the end without an exception means every listed column was
        ' present in the reader.
        If (Not Reader.IsDBNull(Reader.GetOrdinal("UserType"))) Then
            m_UserType = CType(Reader.GetValue(Reader.GetOrdinal("UserType")), Integer)
        End If
    Catch ex As Exception
        ' Every failure from the reader or a conversion reaches the caller. Members assigned
        ' before the failure are not restored.
        Throw ex
    End Try
End Sub

''' <summary>
''' Queues several columns for saving from a table that maps property names to values. Unlike
''' the property setters, it does not update the m_ members, does not check IsAffected and does
''' not consult ExpressionParams. Getters keep returning the old values until the row is loaded
''' again. Names are not checked against the real properties.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As Hashtable)
    ' If a key fails partway, entries queued for earlier keys stay in DirtyFields and
    ' AssignmentParams. Hashtable key order is not defined, so which entries were queued first
    ' cannot be predicted.
    Try
        ' Every key must be a String; a key of any other type throws InvalidCastException when
        ' assigned to the String loop variable. An empty table leaves DirtyFields and
        ' AssignmentParams unchanged.
        For Each PropertyName As String In PropertyTable.Keys
            ' Concatenating empty strings leaves the name exactly as given, spaces included. A
            ' key of "Sale Price" is recorded in DirtyFields as "Sale Price".
            Me.DirtyFields(PropertyName) = "" & PropertyName & ""
            ' Spaces are removed only for the parameter key, so "Sale Price" becomes
            ' "p_SalePrice", the same key the SalePrice setter uses. A Nothing value is stored
            ' as Nothing.
            Me.AssignmentParams.Item("p_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable.Item(PropertyName)
        Next
    Catch ex As Exception
        ' The same exception object is thrown again, so the caller sees the original exception
        ' type and message.
        Throw ex
    End Try
End Sub

''' <summary>
''' Overwrites each entry of the caller's table with the current value of the property it names.
''' The caller chooses the names through the keys; the incoming values are ignored. Properties
''' are looked up on the runtime type, so properties declared by a derived class are found as
''' well.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)
    ' PropCollection is a copy of the caller's table. The loop writes into PropertyTable, and assigning
    ' into a Hashtable while enumerating its own Keys throws InvalidOperationException, so the
    ' loop enumerates PropCollection instead.
    Dim PropCollection As Hashtable = New Hashtable

    ' A Nothing PropertyTable throws NullReferenceException when its Keys are read, and the table
    ' is left untouched.
    Try
        ' The runtime type is read once, outside both loops, and reused for every name lookup.
        Dim t As Type = Me.GetType()

        ' The same String variable serves both loops: first over the caller's keys, then over the
        ' copy's keys.
        Dim PropertyName As String

        ' An empty table makes both loops do nothing, so the caller gets back an empty table and
        ' no exception.
        For Each PropertyName In PropertyTable.Keys
            ' Hashtable keys are unique, so Add cannot meet a duplicate key while copying from
            ' another Hashtable's Keys.
            PropCollection.Add(PropertyName, PropertyTable.Item(PropertyName))
        Next

        ' pr_info is reassigned on each pass and is Nothing whenever the name has no public
        ' property.
        Dim pr_info As PropertyInfo
        ' Enumerating the copy lets the loop below overwrite entries in the caller's table without
        ' changing the collection being enumerated.
        For Each PropertyName In PropCollection.Keys
            ' Spaces are removed before the lookup, so "Sale Price" finds SalePrice.
            ' GetProperty with only a name matches case-sensitively and finds public
            ' properties only, so "saleprice" is not found.
            pr_info = t.GetProperty(Replace(PropertyName, " ", ""))
            ' A found property is read even if its value is a default such as 0 or Nothing. Only a
            ' missing property name raises an exception.
            If Not pr_info Is Nothing Then
                ' The getter runs through reflection, so a NoCurrentPNetProductException from
                ' it reaches the caller wrapped in a TargetInvocationException. Entries
                ' written before a failure keep their new values.
                PropertyTable.Item(PropertyName) = pr_info.GetValue(Me, Nothing)
            Else
                ' A name with no matching property stops the loop, and keys already processed
                ' stay overwritten. The message and the type argument always say
                ' "PNetProduct", whatever the runtime type.
                Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type " & "PNetProduct", Replace(PropertyName, " ", ""), "PNetProduct")
            End If
        Next
    Catch ex As Exception
        ' Exceptions from the lookup, the getter or PropertyNotFoundException are rethrown as the
        ' same object. Entries already overwritten in the caller's table stay as they are.
        Throw ex
    End Try
End Sub
End Class
