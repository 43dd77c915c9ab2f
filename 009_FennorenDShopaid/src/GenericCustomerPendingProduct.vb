' Maps one row of the CustomerPendingProducts table onto typed fields for subclasses to build on,
' using state and collections inherited from GenericWrapper. Data comes in two ways.
' SetFieldValuesToFieldMembers copies the columns of an open IDataReader straight into the private
' fields. Each property setter stores a value and also records it in the DirtyFields and
' AssignmentParams collections, which all the properties share. Every getter and setter checks
' IsAffected first and throws NoCurrentCustomerPendingProductException when it is True, so values
' can only be read or written while it is False. Option Strict Off lets the loader assign the
' Object values from the reader to typed fields, with the conversion done at run time.
Option Strict Off

Imports System
Imports System.Data
Imports System.Runtime.Serialization.Formatters.Binary
Imports IDataReader = System.Data.IDataReader

''' <summary>
''' Serializable and MustInherit, so it can only be created through a subclass calling one of the
''' Protected constructors. Each instance holds one pending-product record, and its fields are the
''' only place its values are kept.
''' </summary>
<Serializable> Public MustInherit Class GenericCustomerPendingProduct
	Inherits GenericWrapper


#Region "Member Variables"
	''' <summary>
	''' The backing fields for the properties below, one for each column read by
	''' SetFieldValuesToFieldMembers. Until a row is loaded or a setter runs, they hold the type
	''' defaults: zero for numbers, Nothing for strings, False for StockAffected and the default
	''' Date for the three dates.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_AckNumber As String
	Private m_AckDate As DateTime
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_ExpiryDate As DateTime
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
       ''' Byte, so this field and m_RateMode can hold only 0 to 255. A larger column value fails
       ''' during conversion in the loader instead of being truncated.
       ''' </summary>
       Private m_BatchType As Byte
       Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_UserName As String
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As DateTime
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_Remarks As String
	Private m_SalesTaxCode As Integer
	Private m_PurchasePrice As Double
	Private m_SupplierCode As String
	Private m_FSF As Double
	Private m_ItemCost As Double
	Private m_PurchaseUnit As Double
	''' <summary>
	''' Boolean. The loader converts the column value to it at run time, so a numeric column also
	''' works.
	''' </summary>
	Private m_StockAffected As Boolean
	Private m_ExpiryBatchCode As Integer
#End Region

#Region "Properties"
	Public Property CustomerCode As Integer
		Get
			' The getter runs the same IsAffected check as the setter, so reads fail too while
			' IsAffected is True. Without the check, callers would see stale field values.
			If Not Me.IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			' IsAffected is checked before ExpressionParams, so while IsAffected is True the
			' caller gets NoCurrentCustomerPendingProductException even if an expression is also
			' registered.
			If Not Me.IsAffected Then
				' A field already bound to an expression in ExpressionParams cannot also take a
				' plain value. The exception carries the property name, not the "@param_" key.
				If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					' The field is written before the bookkeeping, so the getter returns the new
					' value at once. The key tested above and the one written below must stay
					' spelled alike, or the guard and the assignment would refer to different
					' parameters.
					m_CustomerCode = Value
					' DirtyFields is keyed by the property name, so setting the same property
					' twice reuses one key instead of adding a second entry.
					Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
					' AssignmentParams holds the value itself under "@param_" plus the property
					' name. Later sets replace the earlier value under that key.
					Me.AssignmentParams.Item("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' String values, including Nothing, are stored and recorded as given. The setter does no
	''' length or content check.
	''' </summary>
	Public Property AckNumber As String
		Get
			If Not Me.IsAffected Then
				Return m_AckNumber
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AckNumber") Then
					Throw New ExpressionFoundException("AckNumber")
				Else
					m_AckNumber = Value
					Me.DirtyFields.Item("AckNumber") = "AckNumber"
					Me.AssignmentParams.Item("@param_AckNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Before a row is loaded or a value is set, the getter returns the default Date rather than
	''' throwing.
	''' </summary>
	Public Property AckDate As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_AckDate
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AckDate") Then
					Throw New ExpressionFoundException("AckDate")
				Else
					m_AckDate = Value
					Me.DirtyFields.Item("AckDate") = "AckDate"
					Me.AssignmentParams.Item("@param_AckDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' No range check is made. Zero or negative codes are stored and recorded exactly as given.
	''' </summary>
	Public Property ProductCode As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					Me.DirtyFields.Item("ProductCode") = "ProductCode"
					Me.AssignmentParams.Item("@param_ProductCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Kept separately from ExpiryBatchCode. Setting one never changes the other.
	''' </summary>
	Public Property BatchCode As Integer
		Get
			If Not Me.IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					Me.DirtyFields.Item("BatchCode") = "BatchCode"
					Me.AssignmentParams.Item("@param_BatchCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given. Nothing here ties it to BatchCode.
	''' </summary>
	Public Property BatchDescription As String
		Get
			If Not Me.IsAffected Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
					Me.DirtyFields.Item("BatchDescription") = "BatchDescription"
					Me.AssignmentParams.Item("@param_BatchDescription") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored unchanged. The setter makes no comparison with AckDate or ReferenceDate.
	''' </summary>
	Public Property ExpiryDate As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
					Throw New ExpressionFoundException("ExpiryDate")
				Else
					m_ExpiryDate = Value
					Me.DirtyFields.Item("ExpiryDate") = "ExpiryDate"
					Me.AssignmentParams.Item("@param_ExpiryDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Double with no sign check. A negative or zero quantity is recorded like any other value.
	''' </summary>
	Public Property Quantity As Double
		Get
			If Not Me.IsAffected Then
				Return m_Quantity
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					Me.DirtyFields.Item("Quantity") = "Quantity"
					Me.AssignmentParams.Item("@param_Quantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of Quantity. Neither setter adjusts the other.
	''' </summary>
	Public Property FreeQty As Double
		Get
			If Not Me.IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					Me.DirtyFields.Item("FreeQty") = "FreeQty"
					Me.AssignmentParams.Item("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Only this field and its parameter change. No amount property is recomputed from it.
	''' </summary>
	Public Property Rate As Double
		Get
			If Not Me.IsAffected Then
				Return m_Rate
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Rate") Then
					Throw New ExpressionFoundException("Rate")
				Else
					m_Rate = Value
					Me.DirtyFields.Item("Rate") = "Rate"
					Me.AssignmentParams.Item("@param_Rate") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored separately from DiscAmount. Neither setter derives the other, so callers must keep
	''' the percentage and the amount consistent.
	''' </summary>
	Public Property DiscPer As Double
		Get
			If Not Me.IsAffected Then
				Return m_DiscPer
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DiscPer") Then
					Throw New ExpressionFoundException("DiscPer")
				Else
					m_DiscPer = Value
					Me.DirtyFields.Item("DiscPer") = "DiscPer"
					Me.AssignmentParams.Item("@param_DiscPer") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	Public Property DiscAmount As Double
		Get
			If Not Me.IsAffected Then
				Return m_DiscAmount
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DiscAmount") Then
					Throw New ExpressionFoundException("DiscAmount")
				Else
					m_DiscAmount = Value
					Me.DirtyFields.Item("DiscAmount") = "DiscAmount"
					Me.AssignmentParams.Item("@param_DiscAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' A separate field from OverallDiscValue. Each setter updates only its own field and key.
	''' </summary>
	Public Property OverAllDiscount As Double
		Get
			If Not Me.IsAffected Then
				Return m_OverAllDiscount
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
					Throw New ExpressionFoundException("OverAllDiscount")
				Else
					m_OverAllDiscount = Value
					Me.DirtyFields.Item("OverAllDiscount") = "OverAllDiscount"
					Me.AssignmentParams.Item("@param_OverAllDiscount") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' No check against SalePrice or Rate is made.
	''' </summary>
	Public Property MRP As Double
		Get
			If Not Me.IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New ExpressionFoundException("MRP")
				Else
					m_MRP = Value
					Me.DirtyFields.Item("MRP") = "MRP"
					Me.AssignmentParams.Item("@param_MRP") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given. SaleUnit is not applied to it here.
	''' </summary>
	Public Property SalePrice As Double
		Get
			If Not Me.IsAffected Then
				Return m_SalePrice
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New ExpressionFoundException("SalePrice")
				Else
					m_SalePrice = Value
					Me.DirtyFields.Item("SalePrice") = "SalePrice"
					Me.AssignmentParams.Item("@param_SalePrice") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Double, so fractional unit counts are kept.
	''' </summary>
	Public Property SaleUnit As Double
		Get
			If Not Me.IsAffected Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then
					Throw New ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = Value
					Me.DirtyFields.Item("SaleUnit") = "SaleUnit"
					Me.AssignmentParams.Item("@param_SaleUnit") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Kept separately from SalesTaxCode. Each setter writes only its own parameter.
	''' </summary>
	Public Property PurchaseTaxCode As Integer
		Get
			If Not Me.IsAffected Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					Throw New ExpressionFoundException("PurchaseTaxCode")
				Else
					m_PurchaseTaxCode = Value
					Me.DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
					Me.AssignmentParams.Item("@param_PurchaseTaxCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Differs from OverAllDiscount in spelling as well as in field. Its dirty-field name and
	''' parameter key use this exact spelling.
	''' </summary>
	Public Property OverallDiscValue As Double
		Get
			If Not Me.IsAffected Then
				Return m_OverallDiscValue
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
					Throw New ExpressionFoundException("OverallDiscValue")
				Else
					m_OverallDiscValue = Value
					Me.DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
					Me.AssignmentParams.Item("@param_OverallDiscValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
       ''' <summary>
       ''' Byte setter. With Option Strict Off in the calling file, an Integer above 255 fails when
       ''' it is narrowed at the call, before either guard runs.
       ''' </summary>
       Public Property BatchType As Byte
           Get
               If Not Me.IsAffected Then
                   Return m_BatchType
               Else
                   Throw New NoCurrentCustomerPendingProductException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_BatchType") Then
                       Throw New ExpressionFoundException("BatchType")
                   Else
                       m_BatchType = Value
                       Me.DirtyFields.Item("BatchType") = "BatchType"
                       Me.AssignmentParams.Item("@param_BatchType") = Value
                   End If
               Else
                   Throw New NoCurrentCustomerPendingProductException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same Byte range as BatchType, 0 to 255.
       ''' </summary>
       Public Property RateMode As Byte
           Get
               If Not Me.IsAffected Then
                   Return m_RateMode
               Else
                   Throw New NoCurrentCustomerPendingProductException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_RateMode") Then
                       Throw New ExpressionFoundException("RateMode")
                   Else
                       m_RateMode = Value
                       Me.DirtyFields.Item("RateMode") = "RateMode"
                       Me.AssignmentParams.Item("@param_RateMode") = Value
                   End If
               Else
                   Throw New NoCurrentCustomerPendingProductException
               End If
           End Set
       End Property
	''' <summary>
	''' Stored as given. No amount is derived from it.
	''' </summary>
	Public Property LessPercentage As Double
		Get
			If Not Me.IsAffected Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LessPercentage") Then
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					Me.DirtyFields.Item("LessPercentage") = "LessPercentage"
					Me.AssignmentParams.Item("@param_LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored and recorded as given, including Nothing.
	''' </summary>
	Public Property UserName As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					Me.DirtyFields.Item("UserName") = "UserName"
					Me.AssignmentParams.Item("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Not derived from Quantity or Rate here. Whatever the caller assigns is recorded.
	''' </summary>
	Public Property GrossAmount As Double
		Get
			If Not Me.IsAffected Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_GrossAmount") Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					Me.DirtyFields.Item("GrossAmount") = "GrossAmount"
					Me.AssignmentParams.Item("@param_GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of GrossAmount. No tax is calculated in this setter.
	''' </summary>
	Public Property VatAmount As Double
		Get
			If Not Me.IsAffected Then
				Return m_VatAmount
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_VatAmount") Then
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					Me.DirtyFields.Item("VatAmount") = "VatAmount"
					Me.AssignmentParams.Item("@param_VatAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given. No setter sums GrossAmount and VatAmount into it, so callers must keep it
	''' in step.
	''' </summary>
	Public Property TotalAmount As Double
		Get
			If Not Me.IsAffected Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalAmount") Then
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					Me.DirtyFields.Item("TotalAmount") = "TotalAmount"
					Me.AssignmentParams.Item("@param_TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored and recorded as given.
	''' </summary>
	Public Property ReferenceNumber As String
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					Me.DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					Me.AssignmentParams.Item("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Before it is loaded or set, the getter returns the default Date.
	''' </summary>
	Public Property ReferenceDate As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					Me.DirtyFields.Item("ReferenceDate") = "ReferenceDate"
					Me.AssignmentParams.Item("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Not checked against Quantity or RejectedQty. The two can be set to any pair of values.
	''' </summary>
	Public Property AcceptedQty As Double
		Get
			If Not Me.IsAffected Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AcceptedQty") Then
					Throw New ExpressionFoundException("AcceptedQty")
				Else
					m_AcceptedQty = Value
					Me.DirtyFields.Item("AcceptedQty") = "AcceptedQty"
					Me.AssignmentParams.Item("@param_AcceptedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	Public Property RejectedQty As Double
		Get
			If Not Me.IsAffected Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_RejectedQty") Then
					Throw New ExpressionFoundException("RejectedQty")
				Else
					m_RejectedQty = Value
					Me.DirtyFields.Item("RejectedQty") = "RejectedQty"
					Me.AssignmentParams.Item("@param_RejectedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' A free-text value, stored as given.
	''' </summary>
	Public Property Remarks As String
		Get
			If Not Me.IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					Me.DirtyFields.Item("Remarks") = "Remarks"
					Me.AssignmentParams.Item("@param_Remarks") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from PurchaseTaxCode.
	''' </summary>
	Public Property SalesTaxCode As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
					Throw New ExpressionFoundException("SalesTaxCode")
				Else
					m_SalesTaxCode = Value
					Me.DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
					Me.AssignmentParams.Item("@param_SalesTaxCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored independently of ItemCost and PurchaseUnit.
	''' </summary>
	Public Property PurchasePrice As Double
		Get
			If Not Me.IsAffected Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = Value
					Me.DirtyFields.Item("PurchasePrice") = "PurchasePrice"
					Me.AssignmentParams.Item("@param_PurchasePrice") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' A String, unlike the Integer customer and product codes, so leading zeros or letters survive
	''' unchanged.
	''' </summary>
	Public Property SupplierCode As String
		Get
			If Not Me.IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = Value
					Me.DirtyFields.Item("SupplierCode") = "SupplierCode"
					Me.AssignmentParams.Item("@param_SupplierCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Plain Double, with no derivation or check.
	''' </summary>
	Public Property FSF As Double
		Get
			If Not Me.IsAffected Then
				Return m_FSF
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_FSF") Then
					Throw New ExpressionFoundException("FSF")
				Else
					m_FSF = Value
					Me.DirtyFields.Item("FSF") = "FSF"
					Me.AssignmentParams.Item("@param_FSF") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Not computed from PurchasePrice here.
	''' </summary>
	Public Property ItemCost As Double
		Get
			If Not Me.IsAffected Then
				Return m_ItemCost
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ItemCost") Then
					Throw New ExpressionFoundException("ItemCost")
				Else
					m_ItemCost = Value
					Me.DirtyFields.Item("ItemCost") = "ItemCost"
					Me.AssignmentParams.Item("@param_ItemCost") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Double, so fractional purchase units are kept.
	''' </summary>
	Public Property PurchaseUnit As Double
		Get
			If Not Me.IsAffected Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					Throw New ExpressionFoundException("PurchaseUnit")
				Else
					m_PurchaseUnit = Value
					Me.DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
					Me.AssignmentParams.Item("@param_PurchaseUnit") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Boolean. The loader converts a numeric column value to it, with zero as False and any other
	''' number as True.
	''' </summary>
	Public Property StockAffected As Boolean
		Get
			If Not Me.IsAffected Then
				Return m_StockAffected
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_StockAffected") Then
					Throw New ExpressionFoundException("StockAffected")
				Else
					m_StockAffected = Value
					Me.DirtyFields.Item("StockAffected") = "StockAffected"
					Me.AssignmentParams.Item("@param_StockAffected") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from BatchCode. The two are set and recorded independently.
	''' </summary>
	Public Property ExpiryBatchCode As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ExpiryBatchCode
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then
					Throw New ExpressionFoundException("ExpiryBatchCode")
				Else
					m_ExpiryBatchCode = Value
					Me.DirtyFields.Item("ExpiryBatchCode") = "ExpiryBatchCode"
					Me.AssignmentParams.Item("@param_ExpiryBatchCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerPendingProductException
			End If
		End Set
	End Property
#End Region

#Region "Constructor"
	''' <summary>
	''' Creates an empty record bound to the given connection and optional transaction. Table is
	''' assigned only after MyBase.New returns, and later operations on this instance use
	''' CustomerPendingProducts.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDBTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CustomerPendingProducts"
	End Sub
	''' <summary>
	''' Passes Condition and IsLockRequired straight to the base class, which decides how they are
	''' used. Transaction defaults to Nothing and IsLockRequired to False.
	''' </summary>
	Protected Sub New( _
	ByVal Condition As String, _
	ByVal Connection As IDbConnection, _
	Optional ByVal Transaction As IDBTransaction = Nothing, _
	Optional ByVal IsLockRequired As Boolean = False _
	)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Set after the base constructor, as in the other constructor, so both kinds of instance
		' name the same table.
		Me.Table = "CustomerPendingProducts"
	End Sub
#End Region

#Region "Overridables"
	''' <summary>
	''' Copies the current row of reader into the fields. The reader must already be on a row, as
	''' IDataReader requires before GetValue. The fields are written directly, not through the
	''' setters, so neither the IsAffected nor the ExpressionParams guard runs. DirtyFields and
	''' AssignmentParams are left untouched, so loaded values are not counted as assignments.
	''' Overridable, so a subclass can extend the column list.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Byval reader As IDataReader)
		Try
			' Each column is found by name. A column missing from the result set makes GetOrdinal
			' throw, so the query must return every column listed here. A DBNull value is skipped,
			' and the field keeps its earlier value instead of being reset. For example, if a
			' second row with a NULL Remarks is loaded into the same instance, m_Remarks keeps the
			' first row's text.
			If Not reader.IsDBNull(reader.GetOrdinal("CustomerCode")) Then
				' GetValue returns Object, and Option Strict Off converts it to Integer at run
				' time. A value that cannot be converted raises InvalidCastException, and one too
				' large for Integer raises an overflow error.
				m_CustomerCode = reader.GetValue(reader.GetOrdinal("CustomerCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("AckNumber")) Then
				' Conversion to String accepts most column types, so a numeric column here would
				' be turned into text rather than rejected.
				m_AckNumber = reader.GetValue(reader.GetOrdinal("AckNumber"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("AckDate")) Then
				' The value must convert to DateTime. A string that cannot be parsed as a date
				' raises InvalidCastException.
				m_AckDate = reader.GetValue(reader.GetOrdinal("AckDate"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = reader.GetValue(reader.GetOrdinal("ProductCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = reader.GetValue(reader.GetOrdinal("BatchCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = reader.GetValue(reader.GetOrdinal("BatchDescription"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = reader.GetValue(reader.GetOrdinal("ExpiryDate"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("Quantity")) Then
				' A decimal column such as 12.5 converts to the Double 12.5. Very precise decimals
				' may lose digits in that conversion.
				m_Quantity = reader.GetValue(reader.GetOrdinal("Quantity"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = reader.GetValue(reader.GetOrdinal("FreeQty"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("Rate")) Then
				m_Rate = reader.GetValue(reader.GetOrdinal("Rate"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = reader.GetValue(reader.GetOrdinal("DiscPer"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("DiscAmount")) Then
				m_DiscAmount = reader.GetValue(reader.GetOrdinal("DiscAmount"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("OverAllDiscount")) Then
				m_OverAllDiscount = reader.GetValue(reader.GetOrdinal("OverAllDiscount"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("MRP")) Then
				m_MRP = reader.GetValue(reader.GetOrdinal("MRP"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = reader.GetValue(reader.GetOrdinal("SalePrice"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = reader.GetValue(reader.GetOrdinal("SaleUnit"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("PurchaseTaxCode")) Then
				m_PurchaseTaxCode = reader.GetValue(reader.GetOrdinal("PurchaseTaxCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("OverallDiscValue")) Then
				m_OverallDiscValue = reader.GetValue(reader.GetOrdinal("OverallDiscValue"))
			End If
               If Not reader.IsDBNull(reader.GetOrdinal("BatchType")) Then
                   ' The value must fit a Byte. A column value of 300, for example, raises an
                   ' overflow error and stops the load at this column.
                   m_BatchType = reader.GetValue(reader.GetOrdinal("BatchType"))
               End If
               If Not reader.IsDBNull(reader.GetOrdinal("RateMode")) Then
                   m_RateMode = reader.GetValue(reader.GetOrdinal("RateMode"))
               End If
			If Not reader.IsDBNull(reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = reader.GetValue(reader.GetOrdinal("LessPercentage"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("UserName")) Then
				m_UserName = reader.GetValue(reader.GetOrdinal("UserName"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = reader.GetValue(reader.GetOrdinal("GrossAmount"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = reader.GetValue(reader.GetOrdinal("VatAmount"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = reader.GetValue(reader.GetOrdinal("TotalAmount"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = reader.GetValue(reader.GetOrdinal("ReferenceNumber"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ReferenceDate")) Then
				m_ReferenceDate = reader.GetValue(reader.GetOrdinal("ReferenceDate"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = reader.GetValue(reader.GetOrdinal("AcceptedQty"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = reader.GetValue(reader.GetOrdinal("RejectedQty"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("Remarks")) Then
				m_Remarks = reader.GetValue(reader.GetOrdinal("Remarks"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("SalesTaxCode")) Then
				m_SalesTaxCode = reader.GetValue(reader.GetOrdinal("SalesTaxCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = reader.GetValue(reader.GetOrdinal("PurchasePrice"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode = reader.GetValue(reader.GetOrdinal("SupplierCode"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("FSF")) Then
				m_FSF = reader.GetValue(reader.GetOrdinal("FSF"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ItemCost")) Then
				m_ItemCost = reader.GetValue(reader.GetOrdinal("ItemCost"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("PurchaseUnit")) Then
				m_PurchaseUnit = reader.GetValue(reader.GetOrdinal("PurchaseUnit"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("StockAffected")) Then
				' A bit column arrives as Boolean. A numeric value converts with zero as False and
				' anything else as True.
				m_StockAffected = reader.GetValue(reader.GetOrdinal("StockAffected"))
			End If
			If Not reader.IsDBNull(reader.GetOrdinal("ExpiryBatchCode")) Then
				' The last column read. A subclass that adds columns reads them in its own
				' override.
				m_ExpiryBatchCode = reader.GetValue(reader.GetOrdinal("ExpiryBatchCode"))
			End If
		Catch ex As Exception
			' Any failure, such as a missing column or a failed conversion, goes back to the
			' caller. Fields assigned before the failing column keep their new values, so the
			' object can be left partly loaded.
			Throw ex
		End Try
	End Sub
#End Region

End Class
