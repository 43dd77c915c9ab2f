Option Strict Off
Option Explicit On 

Imports Fennoren
Imports System.Data

<Serializable()> Public MustInherit Class GenericSupplierPendingProduct
    Inherits GenericWrapper

''' <summary>
''' Members start at their type defaults: Nothing for strings, 0 for numbers and 1/1/0001 for
''' dates. The loader leaves a member untouched when its column is NULL, so on a new object a NULL
''' column reads back as these defaults.
''' </summary>
Private m_SupplierCode As String
Private m_AckNumber As String
Private m_AckDate As Date
Private m_ProductCode As Integer
Private m_BatchCode As Integer
Private m_BatchDescription As String
Private m_ExpiryDate As Date
Private m_Quantity As Double
Private m_FreeQty As Double
Private m_Rate As Double
Private m_DiscPer As Double
Private m_DiscAmount As Double
Private m_OverAllDiscount As Double
Private m_MRP As Double
Private m_SalePrice As Double
Private m_SaleUnit As Double
Private m_PurchaseTaxCode As Integer
Private m_OverallDiscValue As Double
''' <summary>
''' Byte is unsigned in Visual Basic, so these two members can never hold a negative value, and a
''' negative value read from the database makes CByte throw rather than wrap.
''' </summary>
Private m_BatchType As Byte
Private m_RateMode As Byte
Private m_LessPercentage As Double
Private m_UserName As String
Private m_GrossAmount As Double
Private m_VatAmount As Double
Private m_TotalAmount As Double
Private m_ReferenceNumber As String
Private m_ReferenceDate As Date
Private m_AcceptedQty As Double
Private m_RejectedQty As Double
Private m_Remarks As String
Private m_AckMode As Integer
Private m_GenBatchCode As Integer
Private m_ItemCost As Double
Private m_FSF As Double
Private m_PurchaseUnit As Double
Private m_PurchasePrice As Double
Private m_SalesTaxCode As Integer
Private m_RejectedGenBatchCode As Integer

''' <summary>
''' Every property follows this pattern. Both get and set throw
''' NoCurrentSupplierPendingProductException while IsAffected is true, so callers must check
''' IsAffected before reading as well as before writing.
''' </summary>
Public Property SupplierCode() As String
Get
  ' The getter does not look at ExpressionParams. When an expression is queued for this column,
  ' the property still returns the member, that is the loaded value or an earlier plain
  ' assignment, and not anything the expression would produce.
  If Not IsAffected Then Return m_SupplierCode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As String)
  ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller gets
  ' NoCurrentSupplierPendingProductException and never ExpressionFoundException.
  If Not IsAffected Then
    ' A plain value and an expression cannot both be held under the same "@param_" key. Once
    ' ExpressionParams has an entry for this column, a plain assignment throws
    ' ExpressionFoundException and does not replace the expression.
    If ExpressionParams.ContainsKey("@param_SupplierCode") Then
      ' The argument is the bare column name without the "@param_" prefix, the same string used as
      ' the DirtyFields key. A handler can therefore match it directly against DirtyFields
      ' entries.
      Throw New ExpressionFoundException("SupplierCode")
    Else
      ' The member, DirtyFields and AssignmentParams are updated together, so the property
      ' reads back the same value that is queued in AssignmentParams.
      m_SupplierCode = Value
      ' DirtyFields is keyed by column name, so setting the same property twice records it
      ' only once. Assigning a value equal to the current one still marks the column dirty.
      DirtyFields("SupplierCode") = "SupplierCode"
      ' The last assignment wins, because a second set overwrites the value queued under the
      ' same key.
      AssignmentParams("@param_SupplierCode") = Value
    End If
  Else
    ' Nothing is changed when this is thrown: the member, DirtyFields and AssignmentParams keep
    ' exactly what they held before the call.
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' AckNumber and AckDate are separate columns, and each setter touches only its own member and
''' keys. An acknowledgement number can be queued without a date, and on a new object m_AckDate then
''' still holds its default.
''' </summary>
Public Property AckNumber() As String
Get
  If Not IsAffected Then Return m_AckNumber Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As String)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_AckNumber") Then
      Throw New ExpressionFoundException("AckNumber")
    Else
      m_AckNumber = Value
      DirtyFields("AckNumber") = "AckNumber"
      AssignmentParams("@param_AckNumber") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Date properties hold 1/1/0001 until they are set or loaded from a non-NULL column. That
''' default cannot be told apart from a stored date of 1/1/0001.
''' </summary>
Public Property AckDate() As Date
Get
  If Not IsAffected Then Return m_AckDate Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Date)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_AckDate") Then
      Throw New ExpressionFoundException("AckDate")
    Else
      m_AckDate = Value
      DirtyFields("AckDate") = "AckDate"
      AssignmentParams("@param_AckDate") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Integer code properties read back 0 when never set or when their column was NULL.
''' </summary>
Public Property ProductCode() As Integer
Get
  If Not IsAffected Then Return m_ProductCode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Integer)
  If Not IsAffected Then
    ' The key tested here must be spelled exactly like the one written to AssignmentParams in this
    ' setter. If the two drifted apart, an expression and a plain value could both end up queued
    ' for the same column without this check noticing.
    If ExpressionParams.ContainsKey("@param_ProductCode") Then
      Throw New ExpressionFoundException("ProductCode")
    Else
      m_ProductCode = Value
      DirtyFields("ProductCode") = "ProductCode"
      AssignmentParams("@param_ProductCode") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' ProductCode and BatchCode are independent here. Nothing checks that a batch belongs to a
''' product, so changing ProductCode leaves BatchCode, BatchDescription and ExpiryDate as they were
''' until each is set separately.
''' </summary>
Public Property BatchCode() As Integer
Get
  If Not IsAffected Then Return m_BatchCode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Integer)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_BatchCode") Then
      Throw New ExpressionFoundException("BatchCode")
    Else
      m_BatchCode = Value
      DirtyFields("BatchCode") = "BatchCode"
      AssignmentParams("@param_BatchCode") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' BatchDescription is not refreshed when BatchCode changes. It holds only what was loaded or last
''' assigned to this property.
''' </summary>
Public Property BatchDescription() As String
Get
  If Not IsAffected Then Return m_BatchDescription Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' A Date keeps its time of day. A value assigned with a time part is stored in the member and
''' queued with that time unchanged, so it reads back with the same time.
''' </summary>
Public Property ExpiryDate() As Date
Get
  If Not IsAffected Then Return m_ExpiryDate Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' No range check is made here, so zero, negative and fractional quantities are stored exactly as
''' given.
''' </summary>
Public Property Quantity() As Double
Get
  If Not IsAffected Then Return m_Quantity Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_Quantity") Then
      Throw New ExpressionFoundException("Quantity")
    Else
      m_Quantity = Value
      DirtyFields("Quantity") = "Quantity"
      AssignmentParams("@param_Quantity") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' FreeQty is a separate member from Quantity. Neither setter adds one to the other or checks
''' either value, so Quantity 10 and FreeQty 2 stay 10 and 2 and are queued as two separate columns.
''' </summary>
Public Property FreeQty() As Double
Get
  If Not IsAffected Then Return m_FreeQty Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_FreeQty") Then
      Throw New ExpressionFoundException("FreeQty")
    Else
      m_FreeQty = Value
      DirtyFields("FreeQty") = "FreeQty"
      AssignmentParams("@param_FreeQty") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Rate is not multiplied by Quantity anywhere in this class. GrossAmount and the other amount
''' properties hold only what a caller sets or the row supplies.
''' </summary>
Public Property Rate() As Double
Get
  If Not IsAffected Then Return m_Rate Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_Rate") Then
      Throw New ExpressionFoundException("Rate")
    Else
      m_Rate = Value
      DirtyFields("Rate") = "Rate"
      AssignmentParams("@param_Rate") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Setting DiscPer does not recompute DiscAmount, and setting DiscAmount does not recompute
''' DiscPer. With Rate 100, Quantity 2 and DiscPer 10, DiscAmount keeps its earlier value, for
''' example 0 on a new object, until it is assigned itself.
''' </summary>
Public Property DiscPer() As Double
Get
  If Not IsAffected Then Return m_DiscPer Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_DiscPer") Then
      Throw New ExpressionFoundException("DiscPer")
    Else
      m_DiscPer = Value
      DirtyFields("DiscPer") = "DiscPer"
      AssignmentParams("@param_DiscPer") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property DiscAmount() As Double
Get
  If Not IsAffected Then Return m_DiscAmount Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_DiscAmount") Then
      Throw New ExpressionFoundException("DiscAmount")
    Else
      m_DiscAmount = Value
      DirtyFields("DiscAmount") = "DiscAmount"
      AssignmentParams("@param_DiscAmount") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property OverAllDiscount() As Double
Get
  If Not IsAffected Then Return m_OverAllDiscount Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
      Throw New ExpressionFoundException("OverAllDiscount")
    Else
      m_OverAllDiscount = Value
      DirtyFields("OverAllDiscount") = "OverAllDiscount"
      AssignmentParams("@param_OverAllDiscount") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' MRP, SalePrice and PurchasePrice are stored side by side with no ordering check. A SalePrice
''' above MRP, or a PurchasePrice above SalePrice, is accepted and queued as given.
''' </summary>
Public Property MRP() As Double
Get
  If Not IsAffected Then Return m_MRP Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property SalePrice() As Double
Get
  If Not IsAffected Then Return m_SalePrice Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' SaleUnit and PurchaseUnit are Double, so fractional units such as 0.5 are kept as 0.5 rather
''' than truncated.
''' </summary>
Public Property SaleUnit() As Double
Get
  If Not IsAffected Then Return m_SaleUnit Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' PurchaseTaxCode and SalesTaxCode are separate Integer columns. Neither setter looks up or
''' validates a code, so any Integer, including 0 or a negative number, is stored and queued.
''' </summary>
Public Property PurchaseTaxCode() As Integer
Get
  If Not IsAffected Then Return m_PurchaseTaxCode Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property OverallDiscValue() As Double
Get
  If Not IsAffected Then Return m_OverallDiscValue Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
      Throw New ExpressionFoundException("OverallDiscValue")
    Else
      m_OverallDiscValue = Value
      DirtyFields("OverallDiscValue") = "OverallDiscValue"
      AssignmentParams("@param_OverallDiscValue") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' BatchType and RateMode are Byte and hold only 0 to 255. A larger number assigned from Integer
''' code overflows in the conversion before this setter runs, and a larger value in the database
''' makes the loader throw.
''' </summary>
Public Property BatchType() As Byte
Get
  If Not IsAffected Then Return m_BatchType Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Byte)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_BatchType") Then
      Throw New ExpressionFoundException("BatchType")
    Else
      m_BatchType = Value
      DirtyFields("BatchType") = "BatchType"
      AssignmentParams("@param_BatchType") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' When an Integer variable is assigned under Option Strict Off, the narrowing conversion happens
''' at the call site. A value of 256 throws there, before this setter runs, so DirtyFields and
''' AssignmentParams stay as they were.
''' </summary>
Public Property RateMode() As Byte
Get
  If Not IsAffected Then Return m_RateMode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Byte)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_RateMode") Then
      Throw New ExpressionFoundException("RateMode")
    Else
      m_RateMode = Value
      DirtyFields("RateMode") = "RateMode"
      AssignmentParams("@param_RateMode") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' LessPercentage has no range check. A value above 100 or below 0 is stored and queued unchanged.
''' </summary>
Public Property LessPercentage() As Double
Get
  If Not IsAffected Then Return m_LessPercentage Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_LessPercentage") Then
      Throw New ExpressionFoundException("LessPercentage")
    Else
      m_LessPercentage = Value
      DirtyFields("LessPercentage") = "LessPercentage"
      AssignmentParams("@param_LessPercentage") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' String values are stored as given, including Nothing and empty strings, with no length check.
''' </summary>
Public Property UserName() As String
Get
  If Not IsAffected Then Return m_UserName Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As String)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_UserName") Then
      Throw New ExpressionFoundException("UserName")
    Else
      m_UserName = Value
      DirtyFields("UserName") = "UserName"
      AssignmentParams("@param_UserName") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' GrossAmount, VatAmount and TotalAmount are set independently. Nothing here keeps TotalAmount
''' equal to GrossAmount plus VatAmount: after changing GrossAmount from 100 to 120, TotalAmount
''' still holds its earlier value until it is set as well.
''' </summary>
Public Property GrossAmount() As Double
Get
  If Not IsAffected Then Return m_GrossAmount Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_GrossAmount") Then
      Throw New ExpressionFoundException("GrossAmount")
    Else
      m_GrossAmount = Value
      DirtyFields("GrossAmount") = "GrossAmount"
      AssignmentParams("@param_GrossAmount") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property VatAmount() As Double
Get
  If Not IsAffected Then Return m_VatAmount Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_VatAmount") Then
      Throw New ExpressionFoundException("VatAmount")
    Else
      m_VatAmount = Value
      DirtyFields("VatAmount") = "VatAmount"
      AssignmentParams("@param_VatAmount") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property TotalAmount() As Double
Get
  If Not IsAffected Then Return m_TotalAmount Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_TotalAmount") Then
      Throw New ExpressionFoundException("TotalAmount")
    Else
      m_TotalAmount = Value
      DirtyFields("TotalAmount") = "TotalAmount"
      AssignmentParams("@param_TotalAmount") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' ReferenceNumber and ReferenceDate pair the same way as AckNumber and AckDate. Each is marked
''' dirty only by its own setter.
''' </summary>
Public Property ReferenceNumber() As String
Get
  If Not IsAffected Then Return m_ReferenceNumber Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property ReferenceDate() As Date
Get
  If Not IsAffected Then Return m_ReferenceDate Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' AcceptedQty and RejectedQty are not checked against Quantity or against each other. Values of 8
''' and 5 against a Quantity of 10 are stored and queued exactly as given.
''' </summary>
Public Property AcceptedQty() As Double
Get
  If Not IsAffected Then Return m_AcceptedQty Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
      Throw New ExpressionFoundException("AcceptedQty")
    Else
      m_AcceptedQty = Value
      DirtyFields("AcceptedQty") = "AcceptedQty"
      AssignmentParams("@param_AcceptedQty") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property RejectedQty() As Double
Get
  If Not IsAffected Then Return m_RejectedQty Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Double)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_RejectedQty") Then
      Throw New ExpressionFoundException("RejectedQty")
    Else
      m_RejectedQty = Value
      DirtyFields("RejectedQty") = "RejectedQty"
      AssignmentParams("@param_RejectedQty") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Remarks has no length limit here. Text longer than the database column allows is kept whole in
''' the member and in AssignmentParams.
''' </summary>
Public Property Remarks() As String
Get
  If Not IsAffected Then Return m_Remarks Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As String)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_Remarks") Then
      Throw New ExpressionFoundException("Remarks")
    Else
      m_Remarks = Value
      DirtyFields("Remarks") = "Remarks"
      AssignmentParams("@param_Remarks") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' AckMode is a plain Integer with no allowed set of values checked in this setter. Any Integer is
''' stored and queued.
''' </summary>
Public Property AckMode() As Integer
Get
  If Not IsAffected Then Return m_AckMode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Integer)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_AckMode") Then
      Throw New ExpressionFoundException("AckMode")
    Else
      m_AckMode = Value
      DirtyFields("AckMode") = "AckMode"
      AssignmentParams("@param_AckMode") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' GenBatchCode and RejectedGenBatchCode are independent columns. Setting one never copies its
''' value into the other, and each has its own DirtyFields entry.
''' </summary>
Public Property GenBatchCode() As Integer
Get
  If Not IsAffected Then Return m_GenBatchCode Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' ItemCost is not derived from PurchasePrice, Rate or any discount in this class. It holds only
''' what is set or loaded.
''' </summary>
Public Property ItemCost() As Double
Get
  If Not IsAffected Then Return m_ItemCost Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property FSF() As Double
Get
  If Not IsAffected Then Return m_FSF Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property PurchaseUnit() As Double
Get
  If Not IsAffected Then Return m_PurchaseUnit Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property PurchasePrice() As Double
Get
  If Not IsAffected Then Return m_PurchasePrice Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

Public Property SalesTaxCode() As Integer
Get
  If Not IsAffected Then Return m_SalesTaxCode Else Throw New NoCurrentSupplierPendingProductException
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
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' RejectedGenBatchCode is the last column read by the loader. Its line there, its member and this
''' property must stay in step when columns are added after it.
''' </summary>
Public Property RejectedGenBatchCode() As Integer
Get
  If Not IsAffected Then Return m_RejectedGenBatchCode Else Throw New NoCurrentSupplierPendingProductException
End Get
Set(ByVal Value As Integer)
  If Not IsAffected Then
    If ExpressionParams.ContainsKey("@param_RejectedGenBatchCode") Then
      Throw New ExpressionFoundException("RejectedGenBatchCode")
    Else
      m_RejectedGenBatchCode = Value
      DirtyFields("RejectedGenBatchCode") = "RejectedGenBatchCode"
      AssignmentParams("@param_RejectedGenBatchCode") = Value
    End If
  Else
    Throw New NoCurrentSupplierPendingProductException
  End If
End Set
End Property

''' <summary>
''' Used for an object that has not been loaded. Table is assigned only after the base constructor
''' returns, so anything the base constructor does happens before Table holds this name.
''' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
' Visual Basic requires MyBase.New to be the first statement of a constructor, which is why Table
' can only be assigned after it.
MyBase.New(Connection, Transaction)
' Both constructors assign the same literal. A change of table name has to be made in both places,
' and the loader's missing-column message then picks up the new name without further change.
Table = "SupplierPendingProducts"
End Sub

''' <summary>
''' Condition and IsLockRequired are passed straight to the base constructor. IsLockRequired
''' defaults to False, so no lock is requested unless the caller passes True.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
' Transaction and IsLockRequired are forwarded as received. Leaving Transaction at its default
' passes Nothing on to the base constructor.
MyBase.New(Condition, Connection, Transaction, IsLockRequired)
Table = "SupplierPendingProducts"
End Sub

''' <summary>
''' Copies the current row of Reader into the members, so the caller must already have moved
''' Reader onto a row. The members are written directly and the setters are not used. Loaded
''' values are therefore not marked dirty and add nothing to AssignmentParams; only assignments
''' made after loading are recorded. On success Reader is left open, and it is closed here only
''' when an exception occurs.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
' Every listed column must exist in Reader's result, even when its value is NULL, because
' GetOrdinal runs before IsDBNull. A query that selects fewer columns fails at the first missing
' one. Columns are read top to bottom, so when a later line throws, members already filled in this
' call keep their new values. Each line calls GetOrdinal twice, once for IsDBNull and once for
' GetValue, so each column is looked up by name twice.
Try
  ' NULL columns are skipped, so a member keeps whatever value it already had. If one object
  ' is reused for a second row, a column that is NULL in that row still carries the value from
  ' the first row.
  If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then m_AckNumber = CStr(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
  ' CDate takes a Date value as it is. A string value is parsed with the current culture, and text
  ' that is not a date throws InvalidCastException, which the general handler below receives.
  If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
  ' CInt rounds a fractional value to the nearest even integer on a tie: 2.5 loads as 2 and
  ' 3.5 as 4. A value outside the Int32 range throws OverflowException.
  If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = CDate(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")))
  ' CDbl converts decimal and integer column values. A decimal such as 0.1 is held as the nearest
  ' Double, so sums of several members can differ in their last digits from the same sum computed
  ' on the exact decimal values.
  If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then m_DiscAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmount")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then m_OverAllDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SalePrice")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then m_OverallDiscValue = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")))
  ' CByte throws OverflowException for any value below 0 or above 255, such as 256. That
  ' exception reaches the general handler below, which closes Reader.
  If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then m_BatchType = CByte(Reader.GetValue(Reader.GetOrdinal("BatchType")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
  ' CStr turns a non-string value into its text form rather than failing, so a numeric value in a
  ' string column still loads, as its text.
  If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("AckMode")) Then m_AckMode = CInt(Reader.GetValue(Reader.GetOrdinal("AckMode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then m_GenBatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then m_ItemCost = CDbl(Reader.GetValue(Reader.GetOrdinal("ItemCost")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
  If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then m_SalesTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")))
  ' A column added to the table needs its own line here as well as a member and property. Without
  ' it the member keeps its default or its earlier value after every load.
  If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedGenBatchCode")) Then m_RejectedGenBatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("RejectedGenBatchCode")))
Catch Exp As IndexOutOfRangeException
  ' Reader is closed before rethrowing, so the caller is not left holding an open reader after
  ' a failed load.
  Reader.Close()
  ' The message names the table through Table, which both constructors set to
  ' "SupplierPendingProducts".
  Throw New ApplicationException("The Field " & Exp.Message & " does not exist in table " & Table)
Catch Exp As Exception
  ' This handler must come after the IndexOutOfRangeException one, because Catch clauses are
  ' tested in order and Exception would otherwise take every failure. It receives the
  ' OverflowException thrown by CInt and CByte and the InvalidCastException thrown by the
  ' conversions.
  Reader.Close()
  ' Exp keeps its original type. The caller sees OverflowException or InvalidCastException as
  ' raised, unlike a missing column, which reaches the caller as ApplicationException.
  Throw Exp
End Try
End Sub

End Class
