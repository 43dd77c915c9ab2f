' Holds one row of the IndentInformation table as typed private fields and exposes each column as
' a guarded property on top of the inherited GenericWrapper state. Every getter and setter first
' checks the inherited IsAffected flag and throws NoCurrentIndentInformationException when it is
' True. A setter also refuses a column that already has an entry in ExpressionParams; otherwise it
' stores the value, records the column name in DirtyFields and queues the value in
' AssignmentParams under "@param_" plus the column name. SetFieldValuesToFieldMembers fills the
' same fields straight from an IDataReader without that tracking, and both constructors fix Table
' to "IndentInformation".
Imports System.Data

''' <summary>
''' Declared MustInherit with only Protected constructors, so an instance exists only through a
''' concrete subclass; the Serializable attribute means every private field below is copied when the
''' object is serialized, including fields that still hold their type defaults.
''' </summary>
<Serializable()> Public MustInherit Class GenericIndentInformation
    Inherits GenericWrapper
#Region "Field Declarations"
    ''' <summary>
    ''' The only field tagged KEY in its trailing note, yet its property has no extra rule: it can
    ''' be set, marked dirty and queued as a parameter exactly like any other column.
    ''' </summary>
    Private m_Ponumber                        As Integer		                '			Ponumber                	KEY	  
    ''' <summary>
    ''' Date fields start at Date.MinValue and keep it when the reader meets NULL, so Date.MinValue
    ''' is what a NULL date looks like through the property.
    ''' </summary>
    Private m_Podate                          As Date  		                '			Podate                  	    	  
    Private m_Grnnumber                       As Integer		                '			Grnnumber               	    	  
    Private m_Grndate                         As Date  		                '			Grndate                 	    	  
    ''' <summary>
    ''' String fields start as Nothing and stay Nothing for a NULL column, so callers must be ready
    ''' for Nothing coming back from these properties.
    ''' </summary>
    Private m_Suppliercode                    As String		                '			Suppliercode            	    	  
    ''' <summary>
    ''' Double fields start at 0 and stay 0 for a NULL column, so after loading a NULL amount and a
    ''' stored zero cannot be told apart.
    ''' </summary>
    Private m_Discountpercentage              As Double		                '			Discountpercentage      	    	  
    Private m_Discountamount                  As Double		                '			Discountamount          	    	  
    Private m_ProductDiscount                 As Double		                '			ProductDiscount         	    	  
    Private m_Invoicenumber                   As String		                '			Invoicenumber           	    	  
    Private m_Invoiceamount                   As Double		                '			Invoiceamount           	    	  
    Private m_Invoicedate                     As Date  		                '			Invoicedate             	    	  
    Private m_Duedate                         As Date  		                '			Duedate                 	    	  
    Private m_Grossamount                     As Double		                '			Grossamount             	    	  
    Private m_Netamount                       As Double		                '			Netamount               	    	  
    Private m_Nettax                          As Double		                '			Nettax                  	    	  
    Private m_Otherdebits                     As Double		                '			Otherdebits             	    	  
    Private m_Othercredits                    As Double		                '			Othercredits            	    	  
    Private m_Invoicestatus                   As String		                '			Invoicestatus           	    	  
    Private m_Cancelleddate                   As Date  		                '			Cancelleddate           	    	  
    Private m_Remarks                         As String		                '			Remarks                 	    	  
    ''' <summary>
    ''' Not stamped automatically anywhere in this class; it keeps Date.MinValue until a caller sets
    ''' it or the reader loads it.
    ''' </summary>
    Private m_Transactiontime                 As Date  		                '			Transactiontime         	    	  
    Private m_UserName                        As String		                '			UserName                	    	  
    Private m_Usercancelled                   As String		                '			Usercancelled           	    	  
    Private m_Cancelledtime                   As Date  		                '			Cancelledtime           	    	  
    ''' <summary>
    ''' Integer count held beside the two Double totals that follow; nothing in this class ties the
    ''' three values together.
    ''' </summary>
    Private m_Totalitems                      As Integer		                '			Totalitems              	    	  
    Private m_Totalquantity                   As Double		                '			Totalquantity           	    	  
    Private m_TotalFreeQty                    As Double		                '			TotalFreeQty            	    	  
    ''' <summary>
    ''' Locationid and StoreCode are both plain Integers with no link between them in this class.
    ''' </summary>
    Private m_Locationid                      As Integer		                '			Locationid              	    	  
    Private m_Rod                             As Double		                '			Rod                     	    	  
    Private m_Mode                            As String		                '			Mode                    	    	  
    Private m_InvoiceSeries                   As String		                '			InvoiceSeries           	    	  
    ''' <summary>
    ''' Byte fields hold 0 to 255; the reader fills them with CByte, which throws OverflowException
    ''' for a stored value outside that range.
    ''' </summary>
    Private m_ReturnType                      As Byte  		                '			ReturnType              	    	  
    Private m_SeriesTransID                   As Byte  		                '			SeriesTransID           	    	  
    ''' <summary>
    ''' Boolean fields default to False and keep False for a NULL column, so False after loading can
    ''' mean either a stored False or NULL.
    ''' </summary>
    Private m_PaymentMode                     As Boolean	                	'			PaymentMode             	    	  
    Private m_TransactionValidity             As Boolean	                	'			TransactionValidity     	    	  
    Private m_TransNo                         As String		                '			TransNo                 	    	  
    Private m_DivisionCode                    As String		                '			DivisionCode            	    	  
    Private m_OverAllMargin                   As Double		                '			OverAllMargin           	    	  
    ''' <summary>
    ''' CreditNoteValue and DebitNoteValue are stored side by side and never netted against each
    ''' other here.
    ''' </summary>
    Private m_CreditNoteValue                 As Double		                '			CreditNoteValue         	    	  
    Private m_DebitNoteValue                  As Double		                '			DebitNoteValue          	    	  
    Private m_StoreCode                       As Integer		                '			StoreCode               	    	  
    Private m_PrintCount                      As Integer		                '			PrintCount              	    	  
    ''' <summary>
    ''' A Byte rather than a Boolean, so it can carry any value from 0 to 255, not just two states.
    ''' </summary>
    Private m_BatchLocked                     As Byte  		                '			BatchLocked             	    	  
    Private m_BatchReleasedDate               As Date  		                '			BatchReleasedDate       	    	  
    Private m_BatchReleasedUser               As String		                '			BatchReleasedUser       	    	  
    Private m_POTransNo                       As String		                '			POTransNo               	    	  
    Private m_FAUpdatedStatus                 As Boolean	                	'			FAUpdatedStatus         	    	  
    Private m_FACancelledStatus               As Boolean	                	'			FACancelledStatus       	    	  
    Private m_CancelRemark                    As String		                '			CancelRemark            	    	  
    Private m_TotMarginPercentage             As Double		                '			TotMarginPercentage     	    	  
    Private m_TotMarginValue                  As Double		                '			TotMarginValue          	    	  
#End Region

#Region "Public Property Definitions"

    ''' <summary>
    ''' Each property repeats its column name in four string literals: the ExpressionParams key, the
    ''' exception argument, the DirtyFields key and the AssignmentParams key. Renaming a column
    ''' means changing all four and the matching GetOrdinal name in SetFieldValuesToFieldMembers, or
    ''' the tracked name and the loaded name drift apart.
    ''' </summary>
    Public Property Ponumber                  As Integer		                '			Ponumber                	KEY	  
		Get
			' Reads are guarded as well as writes: once IsAffected is True even returning the
			' value already in memory throws NoCurrentIndentInformationException.
			If Not IsAffected Then 
				return m_Ponumber
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			' Both checks run before any state changes, so a setter that throws leaves the field,
			' DirtyFields and AssignmentParams exactly as they were.
			if not isAffected Then
				' A column that already has an entry under the same "@param_" key in
				' ExpressionParams cannot also take a plain value; ExpressionFoundException
				' carries the column name so the caller can see which assignment clashed.
				If ExpressionParams.ContainsKey("@param_Ponumber") Then
					Throw New ExpressionFoundException("Ponumber")
				End If
				' Assigning twice overwrites rather than adds: DirtyFields keeps one entry per
				' column, keyed and valued by its name, and AssignmentParams keeps only the latest
				' value. Setting Ponumber to 5 and then 7 leaves one dirty entry and
				' "@param_Ponumber" holding 7.
				m_Ponumber = Value
				DirtyFields("Ponumber") = "Ponumber"
				AssignmentParams("@param_Ponumber") = Value
				' Returning here means the Throw below is reached only when IsAffected is True.
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' The full Date is stored with its time part; nothing here truncates to a day, so two Podate
    ''' values on the same day can still differ.
    ''' </summary>
    Public Property Podate                    As Date  		                '			Podate                  	    	  
		Get
			If Not IsAffected Then 
				return m_Podate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Podate") Then
					Throw New ExpressionFoundException("Podate")
				End If
				m_Podate = Value
				DirtyFields("Podate") = "Podate"
				AssignmentParams("@param_Podate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Grnnumber and Grndate have separate setters; setting the number leaves the date at its
    ''' current value, so both must be set when both change.
    ''' </summary>
    Public Property Grnnumber                 As Integer		                '			Grnnumber               	    	  
		Get
			If Not IsAffected Then 
				return m_Grnnumber
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Grnnumber") Then
					Throw New ExpressionFoundException("Grnnumber")
				End If
				m_Grnnumber = Value
				DirtyFields("Grnnumber") = "Grnnumber"
				AssignmentParams("@param_Grnnumber") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Grndate                   As Date  		                '			Grndate                 	    	  
		Get
			If Not IsAffected Then 
				return m_Grndate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Grndate") Then
					Throw New ExpressionFoundException("Grndate")
				End If
				m_Grndate = Value
				DirtyFields("Grndate") = "Grndate"
				AssignmentParams("@param_Grndate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Nothing is accepted and passed into AssignmentParams unchanged; no trimming, length check or
    ''' null check happens here, so any limit on the column applies only where the parameter is
    ''' finally used.
    ''' </summary>
    Public Property Suppliercode              As String		                '			Suppliercode            	    	  
		Get
			If Not IsAffected Then 
				return m_Suppliercode
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Suppliercode") Then
					Throw New ExpressionFoundException("Suppliercode")
				End If
				m_Suppliercode = Value
				DirtyFields("Suppliercode") = "Suppliercode"
				AssignmentParams("@param_Suppliercode") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' No range check: a percentage of 150 or -5 is stored and queued like any other Double, and
    ''' Discountamount is not recomputed from it.
    ''' </summary>
    Public Property Discountpercentage        As Double		                '			Discountpercentage      	    	  
		Get
			If Not IsAffected Then 
				return m_Discountpercentage
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
					Throw New ExpressionFoundException("Discountpercentage")
				End If
				m_Discountpercentage = Value
				DirtyFields("Discountpercentage") = "Discountpercentage"
				AssignmentParams("@param_Discountpercentage") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Discountamount            As Double		                '			Discountamount          	    	  
		Get
			If Not IsAffected Then 
				return m_Discountamount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Discountamount") Then
					Throw New ExpressionFoundException("Discountamount")
				End If
				m_Discountamount = Value
				DirtyFields("Discountamount") = "Discountamount"
				AssignmentParams("@param_Discountamount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' ProductDiscount, Discountamount and Discountpercentage are set independently; changing one
    ''' never changes another.
    ''' </summary>
    Public Property ProductDiscount           As Double		                '			ProductDiscount         	    	  
		Get
			If Not IsAffected Then 
				return m_ProductDiscount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
					Throw New ExpressionFoundException("ProductDiscount")
				End If
				m_ProductDiscount = Value
				DirtyFields("ProductDiscount") = "ProductDiscount"
				AssignmentParams("@param_ProductDiscount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Invoicenumber             As String		                '			Invoicenumber           	    	  
		Get
			If Not IsAffected Then 
				return m_Invoicenumber
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
					Throw New ExpressionFoundException("Invoicenumber")
				End If
				m_Invoicenumber = Value
				DirtyFields("Invoicenumber") = "Invoicenumber"
				AssignmentParams("@param_Invoicenumber") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Invoiceamount, Grossamount, Netamount and Nettax are each set on their own; this class
    ''' derives none of them from the others, so a caller changing one must set the related amounts
    ''' too.
    ''' </summary>
    Public Property Invoiceamount             As Double		                '			Invoiceamount           	    	  
		Get
			If Not IsAffected Then 
				return m_Invoiceamount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
					Throw New ExpressionFoundException("Invoiceamount")
				End If
				m_Invoiceamount = Value
				DirtyFields("Invoiceamount") = "Invoiceamount"
				AssignmentParams("@param_Invoiceamount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Invoicedate               As Date  		                '			Invoicedate             	    	  
		Get
			If Not IsAffected Then 
				return m_Invoicedate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Invoicedate") Then
					Throw New ExpressionFoundException("Invoicedate")
				End If
				m_Invoicedate = Value
				DirtyFields("Invoicedate") = "Invoicedate"
				AssignmentParams("@param_Invoicedate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' No order between Invoicedate and Duedate is enforced; a due date earlier than the invoice
    ''' date is accepted and queued.
    ''' </summary>
    Public Property Duedate                   As Date  		                '			Duedate                 	    	  
		Get
			If Not IsAffected Then 
				return m_Duedate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Duedate") Then
					Throw New ExpressionFoundException("Duedate")
				End If
				m_Duedate = Value
				DirtyFields("Duedate") = "Duedate"
				AssignmentParams("@param_Duedate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Grossamount               As Double		                '			Grossamount             	    	  
		Get
			If Not IsAffected Then 
				return m_Grossamount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Grossamount") Then
					Throw New ExpressionFoundException("Grossamount")
				End If
				m_Grossamount = Value
				DirtyFields("Grossamount") = "Grossamount"
				AssignmentParams("@param_Grossamount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Netamount                 As Double		                '			Netamount               	    	  
		Get
			If Not IsAffected Then 
				return m_Netamount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Netamount") Then
					Throw New ExpressionFoundException("Netamount")
				End If
				m_Netamount = Value
				DirtyFields("Netamount") = "Netamount"
				AssignmentParams("@param_Netamount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Nettax                    As Double		                '			Nettax                  	    	  
		Get
			If Not IsAffected Then 
				return m_Nettax
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Nettax") Then
					Throw New ExpressionFoundException("Nettax")
				End If
				m_Nettax = Value
				DirtyFields("Nettax") = "Nettax"
				AssignmentParams("@param_Nettax") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Otherdebits and Othercredits accept any Double, including negatives; their sign is not
    ''' checked here.
    ''' </summary>
    Public Property Otherdebits               As Double		                '			Otherdebits             	    	  
		Get
			If Not IsAffected Then 
				return m_Otherdebits
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Otherdebits") Then
					Throw New ExpressionFoundException("Otherdebits")
				End If
				m_Otherdebits = Value
				DirtyFields("Otherdebits") = "Otherdebits"
				AssignmentParams("@param_Otherdebits") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Othercredits              As Double		                '			Othercredits            	    	  
		Get
			If Not IsAffected Then 
				return m_Othercredits
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Othercredits") Then
					Throw New ExpressionFoundException("Othercredits")
				End If
				m_Othercredits = Value
				DirtyFields("Othercredits") = "Othercredits"
				AssignmentParams("@param_Othercredits") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Free text with no list of allowed values here; whatever string is set is stored and queued
    ''' as is.
    ''' </summary>
    Public Property Invoicestatus             As String		                '			Invoicestatus           	    	  
		Get
			If Not IsAffected Then 
				return m_Invoicestatus
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
					Throw New ExpressionFoundException("Invoicestatus")
				End If
				m_Invoicestatus = Value
				DirtyFields("Invoicestatus") = "Invoicestatus"
				AssignmentParams("@param_Invoicestatus") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' The cancellation columns (Cancelleddate, Usercancelled, Cancelledtime, CancelRemark,
    ''' FACancelledStatus) are independent setters; setting one does not touch the others or
    ''' Invoicestatus.
    ''' </summary>
    Public Property Cancelleddate             As Date  		                '			Cancelleddate           	    	  
		Get
			If Not IsAffected Then 
				return m_Cancelleddate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
					Throw New ExpressionFoundException("Cancelleddate")
				End If
				m_Cancelleddate = Value
				DirtyFields("Cancelleddate") = "Cancelleddate"
				AssignmentParams("@param_Cancelleddate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Remarks                   As String		                '			Remarks                 	    	  
		Get
			If Not IsAffected Then 
				return m_Remarks
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				End If
				m_Remarks = Value
				DirtyFields("Remarks") = "Remarks"
				AssignmentParams("@param_Remarks") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Transactiontime           As Date  		                '			Transactiontime         	    	  
		Get
			If Not IsAffected Then 
				return m_Transactiontime
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Transactiontime") Then
					Throw New ExpressionFoundException("Transactiontime")
				End If
				m_Transactiontime = Value
				DirtyFields("Transactiontime") = "Transactiontime"
				AssignmentParams("@param_Transactiontime") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Set like any other column; the class does not fill it from the current user or the
    ''' connection.
    ''' </summary>
    Public Property UserName                  As String		                '			UserName                	    	  
		Get
			If Not IsAffected Then 
				return m_UserName
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				End If
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Usercancelled             As String		                '			Usercancelled           	    	  
		Get
			If Not IsAffected Then 
				return m_Usercancelled
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Usercancelled") Then
					Throw New ExpressionFoundException("Usercancelled")
				End If
				m_Usercancelled = Value
				DirtyFields("Usercancelled") = "Usercancelled"
				AssignmentParams("@param_Usercancelled") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Cancelledtime             As Date  		                '			Cancelledtime           	    	  
		Get
			If Not IsAffected Then 
				return m_Cancelledtime
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
					Throw New ExpressionFoundException("Cancelledtime")
				End If
				m_Cancelledtime = Value
				DirtyFields("Cancelledtime") = "Cancelledtime"
				AssignmentParams("@param_Cancelledtime") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Totalitems                As Integer		                '			Totalitems              	    	  
		Get
			If Not IsAffected Then 
				return m_Totalitems
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Totalitems") Then
					Throw New ExpressionFoundException("Totalitems")
				End If
				m_Totalitems = Value
				DirtyFields("Totalitems") = "Totalitems"
				AssignmentParams("@param_Totalitems") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' A Double, so quantities can carry fractions; the reader's CDbl accepts decimal and integer
    ''' columns alike.
    ''' </summary>
    Public Property Totalquantity             As Double		                '			Totalquantity           	    	  
		Get
			If Not IsAffected Then 
				return m_Totalquantity
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Totalquantity") Then
					Throw New ExpressionFoundException("Totalquantity")
				End If
				m_Totalquantity = Value
				DirtyFields("Totalquantity") = "Totalquantity"
				AssignmentParams("@param_Totalquantity") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property TotalFreeQty              As Double		                '			TotalFreeQty            	    	  
		Get
			If Not IsAffected Then 
				return m_TotalFreeQty
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
					Throw New ExpressionFoundException("TotalFreeQty")
				End If
				m_TotalFreeQty = Value
				DirtyFields("TotalFreeQty") = "TotalFreeQty"
				AssignmentParams("@param_TotalFreeQty") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property Locationid                As Integer		                '			Locationid              	    	  
		Get
			If Not IsAffected Then 
				return m_Locationid
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Locationid") Then
					Throw New ExpressionFoundException("Locationid")
				End If
				m_Locationid = Value
				DirtyFields("Locationid") = "Locationid"
				AssignmentParams("@param_Locationid") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Behaves like the other Double columns: default 0, no range check, stored and queued as
    ''' given.
    ''' </summary>
    Public Property Rod                       As Double		                '			Rod                     	    	  
		Get
			If Not IsAffected Then 
				return m_Rod
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Rod") Then
					Throw New ExpressionFoundException("Rod")
				End If
				m_Rod = Value
				DirtyFields("Rod") = "Rod"
				AssignmentParams("@param_Rod") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Free text with no allowed values checked here.
    ''' </summary>
    Public Property Mode                      As String		                '			Mode                    	    	  
		Get
			If Not IsAffected Then 
				return m_Mode
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_Mode") Then
					Throw New ExpressionFoundException("Mode")
				End If
				m_Mode = Value
				DirtyFields("Mode") = "Mode"
				AssignmentParams("@param_Mode") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property InvoiceSeries             As String		                '			InvoiceSeries           	    	  
		Get
			If Not IsAffected Then 
				return m_InvoiceSeries
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
					Throw New ExpressionFoundException("InvoiceSeries")
				End If
				m_InvoiceSeries = Value
				DirtyFields("InvoiceSeries") = "InvoiceSeries"
				AssignmentParams("@param_InvoiceSeries") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' The setter takes a Byte, so whatever reaches the field and AssignmentParams is already
    ''' within 0 to 255.
    ''' </summary>
    Public Property ReturnType                As Byte  		                '			ReturnType              	    	  
		Get
			If Not IsAffected Then 
				return m_ReturnType
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Byte  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_ReturnType") Then
					Throw New ExpressionFoundException("ReturnType")
				End If
				m_ReturnType = Value
				DirtyFields("ReturnType") = "ReturnType"
				AssignmentParams("@param_ReturnType") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property SeriesTransID             As Byte  		                '			SeriesTransID           	    	  
		Get
			If Not IsAffected Then 
				return m_SeriesTransID
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Byte  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					Throw New ExpressionFoundException("SeriesTransID")
				End If
				m_SeriesTransID = Value
				DirtyFields("SeriesTransID") = "SeriesTransID"
				AssignmentParams("@param_SeriesTransID") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' The Boolean is placed in AssignmentParams as a Boolean; how it is written to the column is
    ''' left to the inherited code that reads those parameters.
    ''' </summary>
    Public Property PaymentMode               As Boolean			            '			PaymentMode             	    	  
		Get
			If Not IsAffected Then 
				return m_PaymentMode
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Boolean)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_PaymentMode") Then
					Throw New ExpressionFoundException("PaymentMode")
				End If
				m_PaymentMode = Value
				DirtyFields("PaymentMode") = "PaymentMode"
				AssignmentParams("@param_PaymentMode") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Defaults to False and changes only when a caller sets it or the reader loads it; nothing in
    ''' this class checks it before other setters run.
    ''' </summary>
    Public Property TransactionValidity       As Boolean			            '			TransactionValidity     	    	  
		Get
			If Not IsAffected Then 
				return m_TransactionValidity
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Boolean)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				End If
				m_TransactionValidity = Value
				DirtyFields("TransactionValidity") = "TransactionValidity"
				AssignmentParams("@param_TransactionValidity") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' TransNo is a String and Ponumber an Integer; nothing in this class links the two or derives
    ''' one from the other.
    ''' </summary>
    Public Property TransNo                   As String		                '			TransNo                 	    	  
		Get
			If Not IsAffected Then 
				return m_TransNo
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				End If
				m_TransNo = Value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property DivisionCode              As String		                '			DivisionCode            	    	  
		Get
			If Not IsAffected Then 
				return m_DivisionCode
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_DivisionCode") Then
					Throw New ExpressionFoundException("DivisionCode")
				End If
				m_DivisionCode = Value
				DirtyFields("DivisionCode") = "DivisionCode"
				AssignmentParams("@param_DivisionCode") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property OverAllMargin             As Double		                '			OverAllMargin           	    	  
		Get
			If Not IsAffected Then 
				return m_OverAllMargin
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
					Throw New ExpressionFoundException("OverAllMargin")
				End If
				m_OverAllMargin = Value
				DirtyFields("OverAllMargin") = "OverAllMargin"
				AssignmentParams("@param_OverAllMargin") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Accepts any Double and does not adjust Netamount or the other totals when it changes.
    ''' </summary>
    Public Property CreditNoteValue           As Double		                '			CreditNoteValue         	    	  
		Get
			If Not IsAffected Then 
				return m_CreditNoteValue
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_CreditNoteValue") Then
					Throw New ExpressionFoundException("CreditNoteValue")
				End If
				m_CreditNoteValue = Value
				DirtyFields("CreditNoteValue") = "CreditNoteValue"
				AssignmentParams("@param_CreditNoteValue") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property DebitNoteValue            As Double		                '			DebitNoteValue          	    	  
		Get
			If Not IsAffected Then 
				return m_DebitNoteValue
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_DebitNoteValue") Then
					Throw New ExpressionFoundException("DebitNoteValue")
				End If
				m_DebitNoteValue = Value
				DirtyFields("DebitNoteValue") = "DebitNoteValue"
				AssignmentParams("@param_DebitNoteValue") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property StoreCode                 As Integer		                '			StoreCode               	    	  
		Get
			If Not IsAffected Then 
				return m_StoreCode
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_StoreCode") Then
					Throw New ExpressionFoundException("StoreCode")
				End If
				m_StoreCode = Value
				DirtyFields("StoreCode") = "StoreCode"
				AssignmentParams("@param_StoreCode") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property PrintCount                As Integer		                '			PrintCount              	    	  
		Get
			If Not IsAffected Then 
				return m_PrintCount
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Integer)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then
					Throw New ExpressionFoundException("PrintCount")
				End If
				m_PrintCount = Value
				DirtyFields("PrintCount") = "PrintCount"
				AssignmentParams("@param_PrintCount") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property BatchLocked               As Byte  		                '			BatchLocked             	    	  
		Get
			If Not IsAffected Then 
				return m_BatchLocked
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Byte  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_BatchLocked") Then
					Throw New ExpressionFoundException("BatchLocked")
				End If
				m_BatchLocked = Value
				DirtyFields("BatchLocked") = "BatchLocked"
				AssignmentParams("@param_BatchLocked") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Release date and user are separate setters; setting them leaves BatchLocked as it was.
    ''' </summary>
    Public Property BatchReleasedDate         As Date  		                '			BatchReleasedDate       	    	  
		Get
			If Not IsAffected Then 
				return m_BatchReleasedDate
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Date  )
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
					Throw New ExpressionFoundException("BatchReleasedDate")
				End If
				m_BatchReleasedDate = Value
				DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
				AssignmentParams("@param_BatchReleasedDate") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property BatchReleasedUser         As String		                '			BatchReleasedUser       	    	  
		Get
			If Not IsAffected Then 
				return m_BatchReleasedUser
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
					Throw New ExpressionFoundException("BatchReleasedUser")
				End If
				m_BatchReleasedUser = Value
				DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
				AssignmentParams("@param_BatchReleasedUser") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property POTransNo                 As String		                '			POTransNo               	    	  
		Get
			If Not IsAffected Then 
				return m_POTransNo
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_POTransNo") Then
					Throw New ExpressionFoundException("POTransNo")
				End If
				m_POTransNo = Value
				DirtyFields("POTransNo") = "POTransNo"
				AssignmentParams("@param_POTransNo") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' FAUpdatedStatus and FACancelledStatus are independent flags; both may be True or both False
    ''' at once.
    ''' </summary>
    Public Property FAUpdatedStatus           As Boolean			            '			FAUpdatedStatus         	    	  
		Get
			If Not IsAffected Then 
				return m_FAUpdatedStatus
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Boolean)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
					Throw New ExpressionFoundException("FAUpdatedStatus")
				End If
				m_FAUpdatedStatus = Value
				DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
				AssignmentParams("@param_FAUpdatedStatus") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    Public Property FACancelledStatus         As Boolean			            '			FACancelledStatus       	    	  
		Get
			If Not IsAffected Then 
				return m_FACancelledStatus
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Boolean)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
					Throw New ExpressionFoundException("FACancelledStatus")
				End If
				m_FACancelledStatus = Value
				DirtyFields("FACancelledStatus") = "FACancelledStatus"
				AssignmentParams("@param_FACancelledStatus") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Kept apart from Remarks; setting one never copies into the other.
    ''' </summary>
    Public Property CancelRemark              As String		                '			CancelRemark            	    	  
		Get
			If Not IsAffected Then 
				return m_CancelRemark
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As String)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_CancelRemark") Then
					Throw New ExpressionFoundException("CancelRemark")
				End If
				m_CancelRemark = Value
				DirtyFields("CancelRemark") = "CancelRemark"
				AssignmentParams("@param_CancelRemark") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Stored as given rather than computed from the amounts above, and TotMarginValue is not
    ''' updated with it.
    ''' </summary>
    Public Property TotMarginPercentage       As Double		                '			TotMarginPercentage     	    	  
		Get
			If Not IsAffected Then 
				return m_TotMarginPercentage
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then
					Throw New ExpressionFoundException("TotMarginPercentage")
				End If
				m_TotMarginPercentage = Value
				DirtyFields("TotMarginPercentage") = "TotMarginPercentage"
				AssignmentParams("@param_TotMarginPercentage") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

    ''' <summary>
    ''' Same guard and tracking as every other property; no property here has a special case.
    ''' </summary>
    Public Property TotMarginValue            As Double		                '			TotMarginValue          	    	  
		Get
			If Not IsAffected Then 
				return m_TotMarginValue
			Else
				Throw New NoCurrentIndentInformationException()
			End If
		End Get
		Set (value As Double)
			if not isAffected Then
				If ExpressionParams.ContainsKey("@param_TotMarginValue") Then
					Throw New ExpressionFoundException("TotMarginValue")
				End If
				m_TotMarginValue = Value
				DirtyFields("TotMarginValue") = "TotMarginValue"
				AssignmentParams("@param_TotMarginValue") = Value
				Return
			End If
			Throw New NoCurrentIndentInformationException()
		End Set
  End Property

#End Region

#Region "Constructors"
    'Creates an uninitialized object
    Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
        ' VB requires MyBase.New as the first statement, so Table is assigned only after the base
        ' constructor returns; every field still holds its type default at that point.
        MyBase.New(Connection, Transaction)
        ' Every instance of any subclass targets this table name; a subclass needing another name
        ' must assign Table after this constructor has run.
        Table = "IndentInformation"
    End Sub

    'Populates the object based on the condition and optionally a supplied transaction
    Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
        ' Condition, Connection, Transaction and IsLockRequired go to the base constructor
        ' unchanged; this class does not inspect the condition text or call
        ' SetFieldValuesToFieldMembers itself.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same table name as the first constructor; both literals must change together.
        Table = "IndentInformation"
    End Sub
#End Region

    ''' <summary>
    ''' Copies the reader's current row into the private fields directly, so the IsAffected guard,
    ''' the ExpressionParams check, DirtyFields and AssignmentParams are all left alone. The reader
    ''' must already sit on a row; columns are found by name with GetOrdinal, so their order in the
    ''' result does not matter, but every name listed must be present.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        ' A NULL column is skipped, not reset: its field keeps what it held before the call, which
        ' is the type default on a fresh object but an older value if the same object is filled
        ' twice.
        Try
            ' CInt rounds a fractional number to the nearest integer with halves going to even, so
            ' a stored 12.5 becomes 12 and 13.5 becomes 14; a value beyond Integer range throws
            ' OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then m_Ponumber = CInt(Reader.GetValue(Reader.GetOrdinal("Ponumber")))
            ' CDate takes a DateTime value directly; if the provider hands back a string it is
            ' parsed with the current culture's date rules.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then m_Podate = CDate(Reader.GetValue(Reader.GetOrdinal("Podate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            ' CStr also turns a non-string column into text, so a numeric 42 becomes "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            ' CDbl widens decimal and integer columns to Double; a decimal such as 0.1 may not be
            ' held exactly after the conversion.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then m_ProductDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then m_Invoicenumber = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then m_Invoiceamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then m_Invoicedate = CDate(Reader.GetValue(Reader.GetOrdinal("Invoicedate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then m_Duedate = CDate(Reader.GetValue(Reader.GetOrdinal("Duedate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then m_Grossamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Grossamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then m_Netamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Netamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then m_Nettax = CDbl(Reader.GetValue(Reader.GetOrdinal("Nettax")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then m_Otherdebits = CDbl(Reader.GetValue(Reader.GetOrdinal("Otherdebits")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then m_Othercredits = CDbl(Reader.GetValue(Reader.GetOrdinal("Othercredits")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then m_Invoicestatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiontime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then m_Rod = CDbl(Reader.GetValue(Reader.GetOrdinal("Rod")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then m_Mode = CStr(Reader.GetValue(Reader.GetOrdinal("Mode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            ' CByte rounds like CInt and then throws OverflowException outside 0 to 255, so 255.4
            ' becomes 255 while 255.6 rounds to 256 and fails.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            ' CBool turns any nonzero number into True and zero into False; a Boolean column value
            ' passes through unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then m_OverAllMargin = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteValue")) Then m_CreditNoteValue = CDbl(Reader.GetValue(Reader.GetOrdinal("CreditNoteValue")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteValue")) Then m_DebitNoteValue = CDbl(Reader.GetValue(Reader.GetOrdinal("DebitNoteValue")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = CInt(Reader.GetValue(Reader.GetOrdinal("StoreCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            ' If this column comes back as a Boolean, CByte turns True into 255 and False into 0,
            ' not 1 and 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then m_BatchLocked = CByte(Reader.GetValue(Reader.GetOrdinal("BatchLocked")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then m_POTransNo = CStr(Reader.GetValue(Reader.GetOrdinal("POTransNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then m_FAUpdatedStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then m_FACancelledStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then m_CancelRemark = CStr(Reader.GetValue(Reader.GetOrdinal("CancelRemark")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then m_TotMarginPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")))
            ' Last column read; only when this line completes has every listed column been found
            ' and converted.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then m_TotMarginValue = CDbl(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")))
        Catch ex As Exception
            ' A failure partway, whether a name GetOrdinal cannot find (IndexOutOfRangeException)
            ' or a failed conversion, reaches the caller with the fields before it already
            ' assigned and those after it untouched.
            Throw ex
        End Try
    End Sub
End Class
