''' <summary>
''' Maps one row of the MCustomerAckDetail table onto typed private members, each exposed through a
''' guarded property, on top of the inherited GenericWrapper base. A derived class fills the members
''' from a data reader through SetFieldValuesToFieldMembers, which writes them directly; callers
''' then change values through the property setters. Each setter records its column in the inherited
''' DirtyFields and AssignmentParams collections under matching keys, and refuses a column whose key
''' is already in ExpressionParams. Every getter and setter throws
''' NoCurrentMCustomerAckDetailException while IsAffected is True, and the class is MustInherit, so
''' only a subclass can be created.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMCustomerAckDetail
	Inherits GenericWrapper

#Region " Table Fields Property Members "

	''' <summary>
	''' Each member mirrors the column of the same name and keeps the .NET default until it is
	''' loaded or assigned: 0 for the numeric and Byte members, Nothing for the String members and
	''' DateTime.MinValue for the DateTime members.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_AckNumber As Integer
	''' <summary>
	''' AckDate and AckTime are both full DateTime values loaded with CDate, so each carries a date
	''' part and a time part; nothing here splits or combines them.
	''' </summary>
	Private m_AckDate As DateTime
	Private m_AckTime As DateTime
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_ExpiryDate As DateTime
	''' <summary>
	''' Quantities, prices and amounts are Double, so values read from decimal columns pass through
	''' CDbl and need not keep exact decimal fractions such as 0.1.
	''' </summary>
	Private m_Quantity As Double
	Private m_FreeQty As Double
	Private m_Rate As Double
	Private m_DiscPer As Double
	Private m_DiscAmount As Double
	Private m_OverAllDiscount As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_MRP As Double
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_PurchaseTaxCode As Integer
	Private m_OverallDiscValue As Double
	''' <summary>
	''' BatchType and RateMode are Byte, so the column values that CByte loads must lie between 0
	''' and 255; anything outside that range raises an OverflowException during loading.
	''' </summary>
	Private m_BatchType As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_TerminalNumber As Integer
	Private m_Remarks As String
	Private m_PurchasePrice As Double
	Private m_SalesTaxCode As Integer
	Private m_Rid As Integer
	Private m_SaveTag As Integer
	Private m_UserName As String
	Private m_SupplierCode As String
	Private m_FSF As Double
	Private m_ItemCost As Double
	Private m_PurchaseUnit As Double

#End Region

#Region " Table Fields Property "

	Public Property CustomerCode() As Integer
		Get
			' Reads are refused while IsAffected is True, so callers must handle that state before
			' reading any property, not only this one.
			If Not Me.IsAffected Then
				Return m_CustomerCode
			Else
				' The same exception type comes from every getter and setter in this class, so it
				' does not tell which property was touched.
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			' The IsAffected test runs first, so in that state even a column that also sits in
			' ExpressionParams reports NoCurrentMCustomerAckDetailException rather than
			' ExpressionFoundException.
			If Not Me.IsAffected Then
				' A column whose "@param_" key is already present in ExpressionParams may not also
				' take a plain value; because this check precedes the assignment, a refused set
				' leaves the member, DirtyFields and AssignmentParams unchanged.
				If Not Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
					m_CustomerCode = Value
					' DirtyFields uses the bare column name as both key and value; setting the
					' same property again writes the same key, for example CustomerCode set to 4
					' and then 9 touches only the "CustomerCode" key.
					Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
					' AssignmentParams takes the new value under "@param_" plus the column name,
					' the same key shape tested in ExpressionParams above; after setting
					' CustomerCode to 9, "@param_CustomerCode" maps to 9 and the member also holds
					' 9.
					Me.AssignmentParams("@param_CustomerCode") = Value
				Else
					' The argument is the bare column name, not the "@param_" key that was found.
					Throw New ExpressionFoundException("CustomerCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Like every Integer property here, it reads 0 until loaded or assigned, and setting 0 is
	''' still recorded in DirtyFields and AssignmentParams, so zero is not treated as the absence of
	''' a value.
	''' </summary>
	Public Property SeriesTransId() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					m_SeriesTransId = Value
					Me.DirtyFields.Item("SeriesTransId") = "SeriesTransId"
					Me.AssignmentParams("@param_SeriesTransId") = Value
				Else
					Throw New ExpressionFoundException("SeriesTransId")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' String column; the setter stores Nothing or an empty string as given, with no trimming or
	''' length check, and passes the same reference into AssignmentParams.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not Me.IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
					m_SeriesName = Value
					Me.DirtyFields.Item("SeriesName") = "SeriesName"
					Me.AssignmentParams("@param_SeriesName") = Value
				Else
					Throw New ExpressionFoundException("SeriesName")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Kept as String with no parsing, so the text is held exactly as it was set or loaded.
	''' </summary>
	Public Property TransNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_TransNo") Then
					m_TransNo = Value
					Me.DirtyFields.Item("TransNo") = "TransNo"
					Me.AssignmentParams("@param_TransNo") = Value
				Else
					Throw New ExpressionFoundException("TransNo")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer column independent of TransNo and SeriesName; nothing here keeps them consistent
	''' with one another.
	''' </summary>
	Public Property AckNumber() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_AckNumber
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_AckNumber") Then
					m_AckNumber = Value
					Me.DirtyFields.Item("AckNumber") = "AckNumber"
					Me.AssignmentParams("@param_AckNumber") = Value
				Else
					Throw New ExpressionFoundException("AckNumber")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Reads DateTime.MinValue until loaded or assigned; the setter stores the value with its time
	''' part and Kind unchanged.
	''' </summary>
	Public Property AckDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_AckDate
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_AckDate") Then
					m_AckDate = Value
					Me.DirtyFields.Item("AckDate") = "AckDate"
					Me.AssignmentParams("@param_AckDate") = Value
				Else
					Throw New ExpressionFoundException("AckDate")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as a whole DateTime like AckDate; the setter does not strip the date part, so code
	''' that compares only times must ignore it itself.
	''' </summary>
	Public Property AckTime() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_AckTime
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_AckTime") Then
					m_AckTime = Value
					Me.DirtyFields.Item("AckTime") = "AckTime"
					Me.AssignmentParams("@param_AckTime") = Value
				Else
					Throw New ExpressionFoundException("AckTime")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer column with no lookup or range check; any Integer, including a negative one, is
	''' accepted.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					m_ProductCode = Value
					Me.DirtyFields.Item("ProductCode") = "ProductCode"
					Me.AssignmentParams("@param_ProductCode") = Value
				Else
					Throw New ExpressionFoundException("ProductCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Set independently of BatchDescription, BatchType and ExpiryDate; changing this one does not
	''' mark the others dirty.
	''' </summary>
	Public Property BatchCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
					m_BatchCode = Value
					Me.DirtyFields.Item("BatchCode") = "BatchCode"
					Me.AssignmentParams("@param_BatchCode") = Value
				Else
					Throw New ExpressionFoundException("BatchCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' As with the other String properties, a NULL column on a first load leaves this Nothing, so
	''' callers must allow for Nothing before using it.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If Not Me.IsAffected Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
					m_BatchDescription = Value
					Me.DirtyFields.Item("BatchDescription") = "BatchDescription"
					Me.AssignmentParams("@param_BatchDescription") = Value
				Else
					Throw New ExpressionFoundException("BatchDescription")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' No comparison is made with AckDate or any other date, so an ExpiryDate earlier than AckDate
	''' is accepted.
	''' </summary>
	Public Property ExpiryDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
					m_ExpiryDate = Value
					Me.DirtyFields.Item("ExpiryDate") = "ExpiryDate"
					Me.AssignmentParams("@param_ExpiryDate") = Value
				Else
					Throw New ExpressionFoundException("ExpiryDate")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' No range check: negative, NaN or infinite values pass straight into the member and
	''' AssignmentParams.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Quantity
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_Quantity") Then
					m_Quantity = Value
					Me.DirtyFields.Item("Quantity") = "Quantity"
					Me.AssignmentParams("@param_Quantity") = Value
				Else
					Throw New ExpressionFoundException("Quantity")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored separately from Quantity; nothing in this class adds the two together.
	''' </summary>
	Public Property FreeQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
					m_FreeQty = Value
					Me.DirtyFields.Item("FreeQty") = "FreeQty"
					Me.AssignmentParams("@param_FreeQty") = Value
				Else
					Throw New ExpressionFoundException("FreeQty")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' The setter keeps the value exactly as given and does not recompute GrossAmount or
	''' TotalAmount when it changes.
	''' </summary>
	Public Property Rate() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Rate
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_Rate") Then
					m_Rate = Value
					Me.DirtyFields.Item("Rate") = "Rate"
					Me.AssignmentParams("@param_Rate") = Value
				Else
					Throw New ExpressionFoundException("Rate")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Held independently of DiscAmount; setting one never updates the other, so a caller that
	''' wants both to agree must assign both.
	''' </summary>
	Public Property DiscPer() As Double
		Get
			If Not Me.IsAffected Then
				Return m_DiscPer
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_DiscPer") Then
					m_DiscPer = Value
					Me.DirtyFields.Item("DiscPer") = "DiscPer"
					Me.AssignmentParams("@param_DiscPer") = Value
				Else
					Throw New ExpressionFoundException("DiscPer")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Marked dirty under "DiscAmount" only; a change here leaves the DiscPer entry in DirtyFields
	''' as it was.
	''' </summary>
	Public Property DiscAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_DiscAmount
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_DiscAmount") Then
					m_DiscAmount = Value
					Me.DirtyFields.Item("DiscAmount") = "DiscAmount"
					Me.AssignmentParams("@param_DiscAmount") = Value
				Else
					Throw New ExpressionFoundException("DiscAmount")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property OverAllDiscount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_OverAllDiscount
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
					m_OverAllDiscount = Value
					Me.DirtyFields.Item("OverAllDiscount") = "OverAllDiscount"
					Me.AssignmentParams("@param_OverAllDiscount") = Value
				Else
					Throw New ExpressionFoundException("OverAllDiscount")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored, not derived: nothing here computes it from Quantity, Rate or the discount values.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_GrossAmount") Then
					m_GrossAmount = Value
					Me.DirtyFields.Item("GrossAmount") = "GrossAmount"
					Me.AssignmentParams("@param_GrossAmount") = Value
				Else
					Throw New ExpressionFoundException("GrossAmount")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' No link to PurchaseTaxCode or SalesTaxCode exists in this class; the amount is kept exactly
	''' as assigned.
	''' </summary>
	Public Property VatAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_VatAmount
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_VatAmount") Then
					m_VatAmount = Value
					Me.DirtyFields.Item("VatAmount") = "VatAmount"
					Me.AssignmentParams("@param_VatAmount") = Value
				Else
					Throw New ExpressionFoundException("VatAmount")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Also stored rather than computed; for example GrossAmount 100 and VatAmount 5 leave this
	''' property at whatever was last loaded or assigned, not 105.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_TotalAmount") Then
					m_TotalAmount = Value
					Me.DirtyFields.Item("TotalAmount") = "TotalAmount"
					Me.AssignmentParams("@param_TotalAmount") = Value
				Else
					Throw New ExpressionFoundException("TotalAmount")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Loaded through CDbl like the other prices; the setter does not compare it with SalePrice or
	''' PurchasePrice.
	''' </summary>
	Public Property MRP() As Double
		Get
			If Not Me.IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_MRP") Then
					m_MRP = Value
					Me.DirtyFields.Item("MRP") = "MRP"
					Me.AssignmentParams("@param_MRP") = Value
				Else
					Throw New ExpressionFoundException("MRP")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SalePrice() As Double
		Get
			If Not Me.IsAffected Then
				Return m_SalePrice
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
					m_SalePrice = Value
					Me.DirtyFields.Item("SalePrice") = "SalePrice"
					Me.AssignmentParams("@param_SalePrice") = Value
				Else
					Throw New ExpressionFoundException("SalePrice")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double rather than Integer, so a fractional value is kept as given.
	''' </summary>
	Public Property SaleUnit() As Double
		Get
			If Not Me.IsAffected Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then
					m_SaleUnit = Value
					Me.DirtyFields.Item("SaleUnit") = "SaleUnit"
					Me.AssignmentParams("@param_SaleUnit") = Value
				Else
					Throw New ExpressionFoundException("SaleUnit")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer code stored as given; nothing here resolves it against any other table.
	''' </summary>
	Public Property PurchaseTaxCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					m_PurchaseTaxCode = Value
					Me.DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
					Me.AssignmentParams("@param_PurchaseTaxCode") = Value
				Else
					Throw New ExpressionFoundException("PurchaseTaxCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property OverallDiscValue() As Double
		Get
			If Not Me.IsAffected Then
				Return m_OverallDiscValue
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
					m_OverallDiscValue = Value
					Me.DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
					Me.AssignmentParams("@param_OverallDiscValue") = Value
				Else
					Throw New ExpressionFoundException("OverallDiscValue")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Byte column: values are limited to 0 through 255 by the type, and the loader's CByte
	''' enforces the same range on data from the database.
	''' </summary>
	Public Property BatchType() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_BatchType
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_BatchType") Then
					m_BatchType = Value
					Me.DirtyFields.Item("BatchType") = "BatchType"
					Me.AssignmentParams("@param_BatchType") = Value
				Else
					Throw New ExpressionFoundException("BatchType")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Its numeric values carry no meaning inside this class; any Byte given is stored and
	''' recorded.
	''' </summary>
	Public Property RateMode() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_RateMode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_RateMode") Then
					m_RateMode = Value
					Me.DirtyFields.Item("RateMode") = "RateMode"
					Me.AssignmentParams("@param_RateMode") = Value
				Else
					Throw New ExpressionFoundException("RateMode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' No bound at 0 or 100 is applied; any Double is accepted.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If Not Me.IsAffected Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_LessPercentage") Then
					m_LessPercentage = Value
					Me.DirtyFields.Item("LessPercentage") = "LessPercentage"
					Me.AssignmentParams("@param_LessPercentage") = Value
				Else
					Throw New ExpressionFoundException("LessPercentage")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Not checked against Quantity or RejectedQty; an accepted plus rejected total above Quantity
	''' is stored without error.
	''' </summary>
	Public Property AcceptedQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_AcceptedQty") Then
					m_AcceptedQty = Value
					Me.DirtyFields.Item("AcceptedQty") = "AcceptedQty"
					Me.AssignmentParams("@param_AcceptedQty") = Value
				Else
					Throw New ExpressionFoundException("AcceptedQty")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property RejectedQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_RejectedQty") Then
					m_RejectedQty = Value
					Me.DirtyFields.Item("RejectedQty") = "RejectedQty"
					Me.AssignmentParams("@param_RejectedQty") = Value
				Else
					Throw New ExpressionFoundException("RejectedQty")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Filled only when a caller sets it or a row is loaded; this class never assigns it on its
	''' own.
	''' </summary>
	Public Property TerminalNumber() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
					m_TerminalNumber = Value
					Me.DirtyFields.Item("TerminalNumber") = "TerminalNumber"
					Me.AssignmentParams("@param_TerminalNumber") = Value
				Else
					Throw New ExpressionFoundException("TerminalNumber")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Free text with no length limit applied here; the setter accepts any string, including
	''' Nothing.
	''' </summary>
	Public Property Remarks() As String
		Get
			If Not Me.IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_Remarks") Then
					m_Remarks = Value
					Me.DirtyFields.Item("Remarks") = "Remarks"
					Me.AssignmentParams("@param_Remarks") = Value
				Else
					Throw New ExpressionFoundException("Remarks")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Held apart from ItemCost and PurchaseUnit; none of the three is derived from the others in
	''' this class.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If Not Me.IsAffected Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					m_PurchasePrice = Value
					Me.DirtyFields.Item("PurchasePrice") = "PurchasePrice"
					Me.AssignmentParams("@param_PurchasePrice") = Value
				Else
					Throw New ExpressionFoundException("PurchasePrice")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SalesTaxCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
					m_SalesTaxCode = Value
					Me.DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
					Me.AssignmentParams("@param_SalesTaxCode") = Value
				Else
					Throw New ExpressionFoundException("SalesTaxCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Settable like any other column; nothing here blocks changing it or leaves it out of
	''' DirtyFields and AssignmentParams.
	''' </summary>
	Public Property Rid() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Rid
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_Rid") Then
					m_Rid = Value
					Me.DirtyFields.Item("Rid") = "Rid"
					Me.AssignmentParams("@param_Rid") = Value
				Else
					Throw New ExpressionFoundException("Rid")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer column with the same guard and tracking; its values have no meaning inside this
	''' class.
	''' </summary>
	Public Property SaveTag() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SaveTag
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SaveTag") Then
					m_SaveTag = Value
					Me.DirtyFields.Item("SaveTag") = "SaveTag"
					Me.AssignmentParams("@param_SaveTag") = Value
				Else
					Throw New ExpressionFoundException("SaveTag")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Set only by callers or by loading; this class does not fill it from the current login or
	''' process.
	''' </summary>
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_UserName") Then
					m_UserName = Value
					Me.DirtyFields.Item("UserName") = "UserName"
					Me.AssignmentParams("@param_UserName") = Value
				Else
					Throw New ExpressionFoundException("UserName")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' String, unlike the Integer CustomerCode, so codes are stored and compared as text; "007" and
	''' "7" are different values here.
	''' </summary>
	Public Property SupplierCode() As String
		Get
			If Not Me.IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
					m_SupplierCode = Value
					Me.DirtyFields.Item("SupplierCode") = "SupplierCode"
					Me.AssignmentParams("@param_SupplierCode") = Value
				Else
					Throw New ExpressionFoundException("SupplierCode")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property FSF() As Double
		Get
			If Not Me.IsAffected Then
				Return m_FSF
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_FSF") Then
					m_FSF = Value
					Me.DirtyFields.Item("FSF") = "FSF"
					Me.AssignmentParams("@param_FSF") = Value
				Else
					Throw New ExpressionFoundException("FSF")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property ItemCost() As Double
		Get
			If Not Me.IsAffected Then
				Return m_ItemCost
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_ItemCost") Then
					m_ItemCost = Value
					Me.DirtyFields.Item("ItemCost") = "ItemCost"
					Me.AssignmentParams("@param_ItemCost") = Value
				Else
					Throw New ExpressionFoundException("ItemCost")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property PurchaseUnit() As Double
		Get
			If Not Me.IsAffected Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Not Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					m_PurchaseUnit = Value
					Me.DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
					Me.AssignmentParams("@param_PurchaseUnit") = Value
				Else
					Throw New ExpressionFoundException("PurchaseUnit")
				End If
			Else
				Throw New NoCurrentMCustomerAckDetailException
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Protected because the class is MustInherit; a subclass chains here to build an instance on
	''' the given connection and optional transaction without supplying a condition.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is set only after MyBase.New returns, so code in the base constructor runs before
		' Table holds "MCustomerAckDetail"; both constructors set the same name.
		Me.Table = "MCustomerAckDetail"
	End Sub

	''' <summary>
	''' Hands a condition string and a lock flag, defaulting to False, to the base constructor
	''' together with the connection and optional transaction; nothing in this class reads the
	''' condition itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "MCustomerAckDetail"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the members, looking up each column by name; the reader
	''' must already be positioned on a row, and all 41 column names must exist in its result set,
	''' since GetOrdinal throws IndexOutOfRangeException for a missing name. It assigns the members
	''' directly, so loading skips the IsAffected and ExpressionParams checks and adds nothing to
	''' DirtyFields or AssignmentParams; being Overridable lets a subclass add or replace columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A NULL column is skipped and the member keeps its previous value: the type default
			' on a first load, or the earlier row's value when the same object loads again, so
			' Remarks NULL after a row with Remarks "A" still reads "A".
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				' CInt rounds a fractional source value to the nearest integer with ties to even,
				' so 2.5 becomes 2 and 3.5 becomes 4, and it throws OverflowException outside the
				' Integer range.
				m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				' CStr turns whatever type the provider returns into text; a value that is already
				' a string passes through unchanged.
				m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
				m_AckNumber = CInt(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
				' CDate takes a DateTime from the provider as is; a text column would instead be
				' parsed using the current culture.
				m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
				m_AckTime = CDate(Reader.GetValue(Reader.GetOrdinal("AckTime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = CDate(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' CDbl widens integer or decimal column values to Double; a decimal with many
				' significant digits can lose precision in the conversion.
				m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
				m_DiscAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then
				m_OverAllDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SalePrice")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
				m_PurchaseTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
				m_OverallDiscValue = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
				' CByte rounds like CInt and throws OverflowException below 0 or above 255, which
				' ends the whole load at this column.
				m_BatchType = CByte(Reader.GetValue(Reader.GetOrdinal("BatchType")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
				m_SalesTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rid")) Then
				' Loaded like every other Integer column; nothing here treats it as a key.
				m_Rid = CInt(Reader.GetValue(Reader.GetOrdinal("Rid")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then
				m_SaveTag = CInt(Reader.GetValue(Reader.GetOrdinal("SaveTag")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				' Converted with CStr while CustomerCode uses CInt, so a numeric supplier column
				' arrives as its text form.
				m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
				m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
				m_ItemCost = CDbl(Reader.GetValue(Reader.GetOrdinal("ItemCost")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
				' Last column read; because every lookup is by name, a new column's block can go
				' anywhere in this list without depending on column order.
				m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
			End If
		Catch e As Exception
			' The caught exception goes on to the caller; members assigned before the failing
			' column keep their new values and later members keep their old ones.
			Throw e
		End Try
	End Sub

End Class
