<Serializable()> _
Public MustInherit Class GenericTempSaveHeaderforSales
	Inherits GenericWrapper

#Region " Properties "

	''' <summary>
	''' Backing field for SeriesTransID. It starts at 0 and keeps that value after a load where the
	''' column is NULL, because the loader only assigns columns that are not NULL.
	''' </summary>
	Private m_SeriesTransID as Integer
	''' <summary>
	''' Every property below repeats this guarded shape: reads and writes depend on IsAffected, and
	''' a write is refused when the column is already bound to an expression.
	''' </summary>
	Public Property SeriesTransID() as Integer
		Get
			' The cached field is returned only while IsAffected is False. Once it is True,
			' reading throws instead of handing back the last cached value.
			IF (NOT (Me.IsAffected)) Then
				Return m_SeriesTransID
			Else
				' The getter and setter throw the same exception type, so a caller can handle both
				' paths with one Catch.
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			' This is checked before anything else, so a write attempted while IsAffected is True
			' throws without touching the field, ExpressionParams lookups, DirtyFields or
			' AssignmentParams.
			IF (NOT(Me.IsAffected)) Then
				' The key is the column name with the "@param_" prefix, the same key that
				' AssignmentParams uses below. An expression already stored for this column blocks
				' any literal value for it.
				IF (Me.ExpressionParams.ContainsKey("@param_SeriesTransID")) Then
					' The exception gets the bare property name, for example "SeriesTransID"
					' rather than "@param_SeriesTransID".
					Throw New ExpressionFoundException("SeriesTransID")
				End If
				' The field changes only after both checks pass, so a refused write leaves the
				' previous value readable through the getter.
				m_SeriesTransID = Value
				' Key and value are both the column name, so setting SeriesTransID twice writes
				' the same entry again rather than a second one.
				DirtyFields.Item("SeriesTransID") = "SeriesTransID"
				' Holds the latest value under the parameter name. For example, setting 5 and then
				' 7 leaves 7 under "@param_SeriesTransID".
				AssignmentParams.Item("@param_SeriesTransID") = Value
			Else
				' Unlike the expression refusal, this one happens before ExpressionParams is even
				' consulted.
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer backing field that starts at 0. After a load it is 0 both for a stored zero and for
	''' a NULL column, so the two cannot be told apart from here.
	''' </summary>
	Private m_Terminalnumber as Integer
	Public Property Terminalnumber() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Terminalnumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Terminalnumber")) Then
					Throw New ExpressionFoundException("Terminalnumber")
				End If
				m_Terminalnumber = Value
				DirtyFields.Item("Terminalnumber") = "Terminalnumber"
				' Written even when Value equals the current field, because no comparison is made.
				' Setting 3 over an existing 3 still records the column in DirtyFields.
				AssignmentParams.Item("@param_Terminalnumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date backing field that starts at Date.MinValue, #1/1/0001 12:00:00 AM#, and keeps it when
	''' the loaded column is NULL.
	''' </summary>
	Private m_Billdate as Date
	Public Property Billdate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Billdate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Billdate")) Then
					Throw New ExpressionFoundException("Billdate")
				End If
				m_Billdate = Value
				DirtyFields.Item("Billdate") = "Billdate"
				' The Date goes into AssignmentParams as given, with its time part; nothing here
				' strips or rounds it.
				AssignmentParams.Item("@param_Billdate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer backing field filled by CType during a load. A Decimal column value of 1001 becomes
	''' 1001, and a fractional 10.5 would become 10 under VB's round-half-to-even rule.
	''' </summary>
	Private m_Billnumber as Integer
	Public Property Billnumber() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Billnumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				' Only this column's own key is checked, so an expression bound to another column,
				' such as "@param_BNumber", does not block this write.
				IF (Me.ExpressionParams.ContainsKey("@param_Billnumber")) Then
					Throw New ExpressionFoundException("Billnumber")
				End If
				m_Billnumber = Value
				DirtyFields.Item("Billnumber") = "Billnumber"
				AssignmentParams.Item("@param_Billnumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String backing field that starts as Nothing. After a load, Nothing means the column was NULL
	''' or no row was loaded, while an empty string came from the row itself.
	''' </summary>
	Private m_BNumber as String
	Public Property BNumber() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_BNumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_BNumber")) Then
					Throw New ExpressionFoundException("BNumber")
				End If
				' No trimming or length check is done; whatever string arrives, Nothing included,
				' is kept and forwarded.
				m_BNumber = Value
				DirtyFields.Item("BNumber") = "BNumber"
				AssignmentParams.Item("@param_BNumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field held alongside the Integer SeriesTransID. The two are filled independently, and
	''' nothing in this class keeps them consistent.
	''' </summary>
	Private m_SeriesName as String
	Public Property SeriesName() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_SeriesName
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_SeriesName")) Then
					Throw New ExpressionFoundException("SeriesName")
				End If
				m_SeriesName = Value
				DirtyFields.Item("SeriesName") = "SeriesName"
				' If Value is Nothing, the entry under "@param_SeriesName" is set to Nothing
				' rather than removed.
				AssignmentParams.Item("@param_SeriesName") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field separate from Billdate. Each holds a full Date, and neither setter touches the
	''' other.
	''' </summary>
	Private m_Billtime as Date
	Public Property Billtime() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Billtime
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				' Throws before the assignment, so a refused Billtime leaves m_Billtime and both
				' collections as they were.
				IF (Me.ExpressionParams.ContainsKey("@param_Billtime")) Then
					Throw New ExpressionFoundException("Billtime")
				End If
				m_Billtime = Value
				DirtyFields.Item("Billtime") = "Billtime"
				AssignmentParams.Item("@param_Billtime") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field starting at 0.0. Negative and very large values pass the setter without any
	''' check.
	''' </summary>
	Private m_Discountamount as Double
	Public Property Discountamount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Discountamount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				' The expression refusal for this column comes before any state change, so the
				' amount stays what the row or an earlier set gave it.
				IF (Me.ExpressionParams.ContainsKey("@param_Discountamount")) Then
					Throw New ExpressionFoundException("Discountamount")
				End If
				m_Discountamount = Value
				DirtyFields.Item("Discountamount") = "Discountamount"
				AssignmentParams.Item("@param_Discountamount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' No link to Discountamount is computed. Setting Discountpercentage to 10 leaves
	''' Discountamount unchanged and marks only "Discountpercentage" dirty.
	''' </summary>
	Private m_Discountpercentage as Double
	Public Property Discountpercentage() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Discountpercentage
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Discountpercentage")) Then
					Throw New ExpressionFoundException("Discountpercentage")
				End If
				m_Discountpercentage = Value
				DirtyFields.Item("Discountpercentage") = "Discountpercentage"
				AssignmentParams.Item("@param_Discountpercentage") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field filled by CType during a load, so a Decimal column value of 125.50 loads as
	''' 125.5.
	''' </summary>
	Private m_Billamount as Double
	Public Property Billamount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Billamount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Billamount")) Then
					Throw New ExpressionFoundException("Billamount")
				End If
				m_Billamount = Value
				DirtyFields.Item("Billamount") = "Billamount"
				' Each set replaces the pending value, so setting 100 and then 90 leaves only 90
				' under "@param_Billamount".
				AssignmentParams.Item("@param_Billamount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field. Like the other Integer codes here, it is 0 after a load whose column is NULL
	''' on a fresh object.
	''' </summary>
	Private m_Salesmancode as Integer
	Public Property Salesmancode() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Salesmancode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Salesmancode")) Then
					' The exception argument is the bare property name, the same string that
					' becomes the DirtyFields key a few lines below.
					Throw New ExpressionFoundException("Salesmancode")
				End If
				m_Salesmancode = Value
				DirtyFields.Item("Salesmancode") = "Salesmancode"
				AssignmentParams.Item("@param_Salesmancode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field holding whatever the row or the caller supplies; its default is Nothing.
	''' </summary>
	Private m_Username as String
	Public Property Username() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Username
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Username")) Then
					Throw New ExpressionFoundException("Username")
				End If
				m_Username = Value
				DirtyFields.Item("Username") = "Username"
				AssignmentParams.Item("@param_Username") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Customercode is kept as a String while Doctorcode and Salesmancode are Integer, so the
	''' loader converts this column with CType to String.
	''' </summary>
	Private m_Customercode as String
	Public Property Customercode() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Customercode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Customercode")) Then
					Throw New ExpressionFoundException("Customercode")
				End If
				m_Customercode = Value
				DirtyFields.Item("Customercode") = "Customercode"
				AssignmentParams.Item("@param_Customercode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field. No link to Customercode is kept, so changing one leaves the other, and its
	''' dirty state, alone.
	''' </summary>
	Private m_Customername as String
	Public Property Customername() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Customername
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Customername")) Then
					Throw New ExpressionFoundException("Customername")
				End If
				m_Customername = Value
				DirtyFields.Item("Customername") = "Customername"
				AssignmentParams.Item("@param_Customername") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field. A numeric string column would also convert through CType, for example "42" to
	''' 42, while a non-numeric string makes the loader throw.
	''' </summary>
	Private m_Doctorcode as Integer
	Public Property Doctorcode() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Doctorcode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Doctorcode")) Then
					Throw New ExpressionFoundException("Doctorcode")
				End If
				m_Doctorcode = Value
				DirtyFields.Item("Doctorcode") = "Doctorcode"
				AssignmentParams.Item("@param_Doctorcode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field set and loaded independently of the Integer Doctorcode.
	''' </summary>
	Private m_Doctorname as String
	Public Property Doctorname() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Doctorname
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Doctorname")) Then
					Throw New ExpressionFoundException("Doctorname")
				End If
				m_Doctorname = Value
				DirtyFields.Item("Doctorname") = "Doctorname"
				AssignmentParams.Item("@param_Doctorname") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field starting as Nothing; a NULL column leaves it Nothing after a load on a fresh
	''' object.
	''' </summary>
	Private m_Additionalinformation as String
	Public Property Additionalinformation() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Additionalinformation
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Additionalinformation")) Then
					Throw New ExpressionFoundException("Additionalinformation")
				End If
				m_Additionalinformation = Value
				DirtyFields.Item("Additionalinformation") = "Additionalinformation"
				AssignmentParams.Item("@param_Additionalinformation") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored and forwarded as a String, so leading zeros in the column survive the load unchanged.
	''' </summary>
	Private m_Creditcardnumber as String
	Public Property Creditcardnumber() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Creditcardnumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Creditcardnumber")) Then
					Throw New ExpressionFoundException("Creditcardnumber")
				End If
				m_Creditcardnumber = Value
				DirtyFields.Item("Creditcardnumber") = "Creditcardnumber"
				AssignmentParams.Item("@param_Creditcardnumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field. Its setter keeps the shared order of checks: IsAffected first, then the
	''' expression key, then the field and both collections.
	''' </summary>
	Private m_Creditcardinformation as String
	Public Property Creditcardinformation() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Creditcardinformation
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Creditcardinformation")) Then
					Throw New ExpressionFoundException("Creditcardinformation")
				End If
				m_Creditcardinformation = Value
				DirtyFields.Item("Creditcardinformation") = "Creditcardinformation"
				AssignmentParams.Item("@param_Creditcardinformation") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field. If the column held a Boolean, CType would turn True into -1 and False into 0.
	''' </summary>
	Private m_Transactionvalidity as Integer
	Public Property Transactionvalidity() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Transactionvalidity
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Transactionvalidity")) Then
					Throw New ExpressionFoundException("Transactionvalidity")
				End If
				m_Transactionvalidity = Value
				DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
				AssignmentParams.Item("@param_Transactionvalidity") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' A Date has no separate empty state. In VB, comparing this field with Nothing is the same as
	''' comparing it with Date.MinValue.
	''' </summary>
	Private m_Cancelleddate as Date
	Public Property Cancelleddate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Cancelleddate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Cancelleddate")) Then
					Throw New ExpressionFoundException("Cancelleddate")
				End If
				m_Cancelleddate = Value
				DirtyFields.Item("Cancelleddate") = "Cancelleddate"
				AssignmentParams.Item("@param_Cancelleddate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field; the setter accepts a string of any length.
	''' </summary>
	Private m_Address as String
	Public Property Address() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Address
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Address")) Then
					Throw New ExpressionFoundException("Address")
				End If
				m_Address = Value
				DirtyFields.Item("Address") = "Address"
				AssignmentParams.Item("@param_Address") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. No relation to Billamount is computed, so the two are set and dirtied one at a
	''' time.
	''' </summary>
	Private m_Amounttendered as Double
	Public Property Amounttendered() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Amounttendered
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Amounttendered")) Then
					Throw New ExpressionFoundException("Amounttendered")
				End If
				m_Amounttendered = Value
				DirtyFields.Item("Amounttendered") = "Amounttendered"
				AssignmentParams.Item("@param_Amounttendered") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field distinct from the String OrderNumber further down. Each has its own dirty key
	''' and parameter.
	''' </summary>
	Private m_OrderID as Integer
	Public Property OrderID() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_OrderID
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_OrderID")) Then
					Throw New ExpressionFoundException("OrderID")
				End If
				m_OrderID = Value
				DirtyFields.Item("OrderID") = "OrderID"
				AssignmentParams.Item("@param_OrderID") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field; any integer passes the setter, with no range check on the value.
	''' </summary>
	Private m_Cardtype as Integer
	Public Property Cardtype() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Cardtype
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Cardtype")) Then
					Throw New ExpressionFoundException("Cardtype")
				End If
				m_Cardtype = Value
				DirtyFields.Item("Cardtype") = "Cardtype"
				AssignmentParams.Item("@param_Cardtype") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field whose setter is independent of Splitcouponamt.
	''' </summary>
	Private m_Couponvalue as Double
	Public Property Couponvalue() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Couponvalue
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Couponvalue")) Then
					Throw New ExpressionFoundException("Couponvalue")
				End If
				m_Couponvalue = Value
				DirtyFields.Item("Couponvalue") = "Couponvalue"
				AssignmentParams.Item("@param_Couponvalue") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field filled from the row by CType, so an Integer column value of 15 loads as 15.0.
	''' </summary>
	Private m_Margin as Double
	Public Property Margin() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Margin
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Margin")) Then
					Throw New ExpressionFoundException("Margin")
				End If
				m_Margin = Value
				DirtyFields.Item("Margin") = "Margin"
				AssignmentParams.Item("@param_Margin") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field that defaults to Nothing, like the other user-name members.
	''' </summary>
	Private m_Usercancelled as String
	Public Property Usercancelled() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Usercancelled
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Usercancelled")) Then
					Throw New ExpressionFoundException("Usercancelled")
				End If
				m_Usercancelled = Value
				DirtyFields.Item("Usercancelled") = "Usercancelled"
				AssignmentParams.Item("@param_Usercancelled") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field separate from Cancelleddate. A NULL in one column does not affect the other.
	''' </summary>
	Private m_Cancelledtime as Date
	Public Property Cancelledtime() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Cancelledtime
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Cancelledtime")) Then
					Throw New ExpressionFoundException("Cancelledtime")
				End If
				m_Cancelledtime = Value
				DirtyFields.Item("Cancelledtime") = "Cancelledtime"
				AssignmentParams.Item("@param_Cancelledtime") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field. Zero is both its default and the value left by a NULL column on a fresh
	''' object.
	''' </summary>
	Private m_Namemodified as Integer
	Public Property Namemodified() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Namemodified
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Namemodified")) Then
					Throw New ExpressionFoundException("Namemodified")
				End If
				m_Namemodified = Value
				DirtyFields.Item("Namemodified") = "Namemodified"
				AssignmentParams.Item("@param_Namemodified") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. A value such as 12.5 is kept at full double precision and passed on unchanged.
	''' </summary>
	Private m_Rstpercentage as Double
	Public Property Rstpercentage() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Rstpercentage
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Rstpercentage")) Then
					Throw New ExpressionFoundException("Rstpercentage")
				End If
				m_Rstpercentage = Value
				DirtyFields.Item("Rstpercentage") = "Rstpercentage"
				AssignmentParams.Item("@param_Rstpercentage") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field updated independently of Rstpercentage; neither setter recalculates the other.
	''' </summary>
	Private m_Rstamount as Double
	Public Property Rstamount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Rstamount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Rstamount")) Then
					Throw New ExpressionFoundException("Rstamount")
				End If
				m_Rstamount = Value
				DirtyFields.Item("Rstamount") = "Rstamount"
				AssignmentParams.Item("@param_Rstamount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field that takes any integer the caller passes.
	''' </summary>
	Private m_Deliverytype as Integer
	Public Property Deliverytype() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Deliverytype
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Deliverytype")) Then
					Throw New ExpressionFoundException("Deliverytype")
				End If
				m_Deliverytype = Value
				DirtyFields.Item("Deliverytype") = "Deliverytype"
				AssignmentParams.Item("@param_Deliverytype") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field distinct from Customername, with its own dirty key and parameter.
	''' </summary>
	Private m_Patientname as String
	Public Property Patientname() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Patientname
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Patientname")) Then
					Throw New ExpressionFoundException("Patientname")
				End If
				m_Patientname = Value
				DirtyFields.Item("Patientname") = "Patientname"
				AssignmentParams.Item("@param_Patientname") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field. The setter puts the same string into the field and into AssignmentParams.
	''' </summary>
	Private m_Deliveryperson as String
	Public Property Deliveryperson() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Deliveryperson
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Deliveryperson")) Then
					Throw New ExpressionFoundException("Deliveryperson")
				End If
				m_Deliveryperson = Value
				DirtyFields.Item("Deliveryperson") = "Deliveryperson"
				AssignmentParams.Item("@param_Deliveryperson") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Kept as a String while Billnumber is Integer. A numeric column value converts through CType,
	''' so 1001 loads as "1001".
	''' </summary>
	Private m_Returnbillnumber as String
	Public Property Returnbillnumber() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Returnbillnumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Returnbillnumber")) Then
					Throw New ExpressionFoundException("Returnbillnumber")
				End If
				m_Returnbillnumber = Value
				DirtyFields.Item("Returnbillnumber") = "Returnbillnumber"
				AssignmentParams.Item("@param_Returnbillnumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field paired by name with Returnbillnumber but set and loaded on its own.
	''' </summary>
	Private m_Returnbilldate as Date
	Public Property Returnbilldate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Returnbilldate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Returnbilldate")) Then
					Throw New ExpressionFoundException("Returnbilldate")
				End If
				m_Returnbilldate = Value
				DirtyFields.Item("Returnbilldate") = "Returnbilldate"
				AssignmentParams.Item("@param_Returnbilldate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	Private m_Chargecode1 as String
	Public Property Chargecode1() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargecode1
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargecode1")) Then
					Throw New ExpressionFoundException("Chargecode1")
				End If
				m_Chargecode1 = Value
				DirtyFields.Item("Chargecode1") = "Chargecode1"
				AssignmentParams.Item("@param_Chargecode1") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field set separately from Chargepercentage1, with no recalculation between them.
	''' </summary>
	Private m_Chargeamount1 as Double
	Public Property Chargeamount1() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargeamount1
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargeamount1")) Then
					Throw New ExpressionFoundException("Chargeamount1")
				End If
				m_Chargeamount1 = Value
				DirtyFields.Item("Chargeamount1") = "Chargeamount1"
				AssignmentParams.Item("@param_Chargeamount1") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	Private m_Chargepercentage1 as Double
	Public Property Chargepercentage1() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargepercentage1
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargepercentage1")) Then
					Throw New ExpressionFoundException("Chargepercentage1")
				End If
				m_Chargepercentage1 = Value
				DirtyFields.Item("Chargepercentage1") = "Chargepercentage1"
				AssignmentParams.Item("@param_Chargepercentage1") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Second charge group, with the same shape as the first but independent dirty and parameter
	''' keys.
	''' </summary>
	Private m_Chargecode2 as String
	Public Property Chargecode2() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargecode2
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargecode2")) Then
					Throw New ExpressionFoundException("Chargecode2")
				End If
				m_Chargecode2 = Value
				DirtyFields.Item("Chargecode2") = "Chargecode2"
				AssignmentParams.Item("@param_Chargecode2") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. When the loader is run again on the same object, a NULL column leaves the
	''' earlier value here instead of resetting it to 0.0.
	''' </summary>
	Private m_Chargeamount2 as Double
	Public Property Chargeamount2() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargeamount2
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargeamount2")) Then
					Throw New ExpressionFoundException("Chargeamount2")
				End If
				m_Chargeamount2 = Value
				DirtyFields.Item("Chargeamount2") = "Chargeamount2"
				AssignmentParams.Item("@param_Chargeamount2") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; writing it marks only "Chargepercentage2" dirty, even if Chargeamount2 depends
	''' on it elsewhere.
	''' </summary>
	Private m_Chargepercentage2 as Double
	Public Property Chargepercentage2() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Chargepercentage2
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Chargepercentage2")) Then
					Throw New ExpressionFoundException("Chargepercentage2")
				End If
				m_Chargepercentage2 = Value
				DirtyFields.Item("Chargepercentage2") = "Chargepercentage2"
				AssignmentParams.Item("@param_Chargepercentage2") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; any value, including one above 100, passes the setter.
	''' </summary>
	Private m_Servicechargepercentage as Double
	Public Property Servicechargepercentage() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Servicechargepercentage
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Servicechargepercentage")) Then
					Throw New ExpressionFoundException("Servicechargepercentage")
				End If
				m_Servicechargepercentage = Value
				DirtyFields.Item("Servicechargepercentage") = "Servicechargepercentage"
				AssignmentParams.Item("@param_Servicechargepercentage") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field loaded through CType. A Single column value widens to Double exactly.
	''' </summary>
	Private m_Servicechargeamount as Double
	Public Property Servicechargeamount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Servicechargeamount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Servicechargeamount")) Then
					Throw New ExpressionFoundException("Servicechargeamount")
				End If
				m_Servicechargeamount = Value
				DirtyFields.Item("Servicechargeamount") = "Servicechargeamount"
				AssignmentParams.Item("@param_Servicechargeamount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field that defaults to Date.MinValue, like every Date member here.
	''' </summary>
	Private m_Lastsaledate as Date
	Public Property Lastsaledate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Lastsaledate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Lastsaledate")) Then
					Throw New ExpressionFoundException("Lastsaledate")
				End If
				m_Lastsaledate = Value
				DirtyFields.Item("Lastsaledate") = "Lastsaledate"
				AssignmentParams.Item("@param_Lastsaledate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer count. During a load, CType throws an OverflowException for a column value beyond
	''' the Integer range, such as a Long of 3000000000.
	''' </summary>
	Private m_Totalitems as Integer
	Public Property Totalitems() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Totalitems
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Totalitems")) Then
					Throw New ExpressionFoundException("Totalitems")
				End If
				m_Totalitems = Value
				DirtyFields.Item("Totalitems") = "Totalitems"
				AssignmentParams.Item("@param_Totalitems") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' As a Double, it keeps fractional quantities such as 2.5, unlike the Integer Totalitems.
	''' </summary>
	Private m_Totalquantity as Double
	Public Property Totalquantity() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Totalquantity
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Totalquantity")) Then
					Throw New ExpressionFoundException("Totalquantity")
				End If
				m_Totalquantity = Value
				DirtyFields.Item("Totalquantity") = "Totalquantity"
				AssignmentParams.Item("@param_Totalquantity") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	Private m_Locationid as Integer
	Public Property Locationid() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Locationid
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Locationid")) Then
					Throw New ExpressionFoundException("Locationid")
				End If
				m_Locationid = Value
				DirtyFields.Item("Locationid") = "Locationid"
				AssignmentParams.Item("@param_Locationid") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' The only Single member. A Double column value of 0.1 loads as the nearest Single, about
	''' 0.100000001 when widened back to Double.
	''' </summary>
	Private m_ROD as Single
	Public Property ROD() as Single
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_ROD
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Single)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_ROD")) Then
					Throw New ExpressionFoundException("ROD")
				End If
				m_ROD = Value
				DirtyFields.Item("ROD") = "ROD"
				AssignmentParams.Item("@param_ROD") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. The four split amounts are set one by one, and none of their setters reads
	''' another member.
	''' </summary>
	Private m_Splitcashamt as Double
	Public Property Splitcashamt() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Splitcashamt
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Splitcashamt")) Then
					Throw New ExpressionFoundException("Splitcashamt")
				End If
				m_Splitcashamt = Value
				DirtyFields.Item("Splitcashamt") = "Splitcashamt"
				AssignmentParams.Item("@param_Splitcashamt") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; setting it leaves Splitcashamt, Splitcouponamt and Splitcreditamt untouched.
	''' </summary>
	Private m_Splitcardamt as Double
	Public Property Splitcardamt() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Splitcardamt
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Splitcardamt")) Then
					Throw New ExpressionFoundException("Splitcardamt")
				End If
				m_Splitcardamt = Value
				DirtyFields.Item("Splitcardamt") = "Splitcardamt"
				AssignmentParams.Item("@param_Splitcardamt") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field, independent of Couponvalue even though both deal with coupons.
	''' </summary>
	Private m_Splitcouponamt as Double
	Public Property Splitcouponamt() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Splitcouponamt
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Splitcouponamt")) Then
					Throw New ExpressionFoundException("Splitcouponamt")
				End If
				m_Splitcouponamt = Value
				DirtyFields.Item("Splitcouponamt") = "Splitcouponamt"
				AssignmentParams.Item("@param_Splitcouponamt") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	Private m_Splitcreditamt as Double
	Public Property Splitcreditamt() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Splitcreditamt
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Splitcreditamt")) Then
					Throw New ExpressionFoundException("Splitcreditamt")
				End If
				m_Splitcreditamt = Value
				DirtyFields.Item("Splitcreditamt") = "Splitcreditamt"
				AssignmentParams.Item("@param_Splitcreditamt") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field loaded directly from its column and not derived from any discount member.
	''' </summary>
	Private m_Totalsavings as Double
	Public Property Totalsavings() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Totalsavings
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Totalsavings")) Then
					Throw New ExpressionFoundException("Totalsavings")
				End If
				m_Totalsavings = Value
				DirtyFields.Item("Totalsavings") = "Totalsavings"
				AssignmentParams.Item("@param_Totalsavings") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field stored as given, with no relation computed to TaxAmount or Billamount.
	''' </summary>
	Private m_GrossAmount as Double
	Public Property GrossAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_GrossAmount")) Then
					Throw New ExpressionFoundException("GrossAmount")
				End If
				m_GrossAmount = Value
				DirtyFields.Item("GrossAmount") = "GrossAmount"
				AssignmentParams.Item("@param_GrossAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; its dirty key and parameter key follow the same name-based scheme as every
	''' other member.
	''' </summary>
	Private m_TaxAmount as Double
	Public Property TaxAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_TaxAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_TaxAmount")) Then
					Throw New ExpressionFoundException("TaxAmount")
				End If
				m_TaxAmount = Value
				DirtyFields.Item("TaxAmount") = "TaxAmount"
				AssignmentParams.Item("@param_TaxAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; negative values pass the setter unchanged.
	''' </summary>
	Private m_AdjustedReturnValue as Double
	Public Property AdjustedReturnValue() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_AdjustedReturnValue
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_AdjustedReturnValue")) Then
					Throw New ExpressionFoundException("AdjustedReturnValue")
				End If
				m_AdjustedReturnValue = Value
				DirtyFields.Item("AdjustedReturnValue") = "AdjustedReturnValue"
				AssignmentParams.Item("@param_AdjustedReturnValue") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field that stays at Date.MinValue when its column is NULL on a fresh object.
	''' </summary>
	Private m_DueDate as Date
	Public Property DueDate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_DueDate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_DueDate")) Then
					Throw New ExpressionFoundException("DueDate")
				End If
				m_DueDate = Value
				DirtyFields.Item("DueDate") = "DueDate"
				AssignmentParams.Item("@param_DueDate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String counterpart to the Integer OrderID. A numeric column value converts through CType to
	''' its text.
	''' </summary>
	Private m_OrderNumber as String
	Public Property OrderNumber() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_OrderNumber
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_OrderNumber")) Then
					Throw New ExpressionFoundException("OrderNumber")
				End If
				m_OrderNumber = Value
				DirtyFields.Item("OrderNumber") = "OrderNumber"
				AssignmentParams.Item("@param_OrderNumber") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field, loaded and set independently of OrderNumber.
	''' </summary>
	Private m_OrderDate as Date
	Public Property OrderDate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_OrderDate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_OrderDate")) Then
					Throw New ExpressionFoundException("OrderDate")
				End If
				m_OrderDate = Value
				DirtyFields.Item("OrderDate") = "OrderDate"
				AssignmentParams.Item("@param_OrderDate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field that defaults to 0, so a NULL column and a stored 0 look the same after a
	''' load.
	''' </summary>
	Private m_BankCode as Integer
	Public Property BankCode() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_BankCode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_BankCode")) Then
					Throw New ExpressionFoundException("BankCode")
				End If
				m_BankCode = Value
				DirtyFields.Item("BankCode") = "BankCode"
				AssignmentParams.Item("@param_BankCode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. OtherCredit and OtherDebit are separate members, each with its own dirty
	''' entry.
	''' </summary>
	Private m_OtherCredit as Double
	Public Property OtherCredit() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_OtherCredit
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_OtherCredit")) Then
					Throw New ExpressionFoundException("OtherCredit")
				End If
				m_OtherCredit = Value
				DirtyFields.Item("OtherCredit") = "OtherCredit"
				AssignmentParams.Item("@param_OtherCredit") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; setting it never changes OtherCredit.
	''' </summary>
	Private m_OtherDebit as Double
	Public Property OtherDebit() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_OtherDebit
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_OtherDebit")) Then
					Throw New ExpressionFoundException("OtherDebit")
				End If
				m_OtherDebit = Value
				DirtyFields.Item("OtherDebit") = "OtherDebit"
				AssignmentParams.Item("@param_OtherDebit") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' As a Double, it keeps free quantities with fractions, like Totalquantity.
	''' </summary>
	Private m_TotalFreeQty as Double
	Public Property TotalFreeQty() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_TotalFreeQty
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_TotalFreeQty")) Then
					Throw New ExpressionFoundException("TotalFreeQty")
				End If
				m_TotalFreeQty = Value
				DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
				AssignmentParams.Item("@param_TotalFreeQty") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field. The first and second sales amount and tax members are four independent values,
	''' and changing one does not touch the others.
	''' </summary>
	Private m_FirstSalesAmount as Double
	Public Property FirstSalesAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_FirstSalesAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_FirstSalesAmount")) Then
					Throw New ExpressionFoundException("FirstSalesAmount")
				End If
				m_FirstSalesAmount = Value
				DirtyFields.Item("FirstSalesAmount") = "FirstSalesAmount"
				AssignmentParams.Item("@param_FirstSalesAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	Private m_FirstSalesTax as Double
	Public Property FirstSalesTax() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_FirstSalesTax
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_FirstSalesTax")) Then
					Throw New ExpressionFoundException("FirstSalesTax")
				End If
				m_FirstSalesTax = Value
				DirtyFields.Item("FirstSalesTax") = "FirstSalesTax"
				AssignmentParams.Item("@param_FirstSalesTax") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field shaped like FirstSalesAmount, with its own key.
	''' </summary>
	Private m_SecondSalesAmount as Double
	Public Property SecondSalesAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_SecondSalesAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_SecondSalesAmount")) Then
					Throw New ExpressionFoundException("SecondSalesAmount")
				End If
				m_SecondSalesAmount = Value
				DirtyFields.Item("SecondSalesAmount") = "SecondSalesAmount"
				AssignmentParams.Item("@param_SecondSalesAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; the last of the four sales amount and tax members.
	''' </summary>
	Private m_SecondSalesTax as Double
	Public Property SecondSalesTax() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_SecondSalesTax
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_SecondSalesTax")) Then
					Throw New ExpressionFoundException("SecondSalesTax")
				End If
				m_SecondSalesTax = Value
				DirtyFields.Item("SecondSalesTax") = "SecondSalesTax"
				AssignmentParams.Item("@param_SecondSalesTax") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field; the code is kept as text, so a numeric column converts through CType to its
	''' string form.
	''' </summary>
	Private m_DivisionCode as String
	Public Property DivisionCode() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_DivisionCode")) Then
					Throw New ExpressionFoundException("DivisionCode")
				End If
				m_DivisionCode = Value
				DirtyFields.Item("DivisionCode") = "DivisionCode"
				AssignmentParams.Item("@param_DivisionCode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field; setting it marks only "SaveTag" dirty, like any other member.
	''' </summary>
	Private m_SaveTag as Integer
	Public Property SaveTag() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_SaveTag
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_SaveTag")) Then
					Throw New ExpressionFoundException("SaveTag")
				End If
				m_SaveTag = Value
				DirtyFields.Item("SaveTag") = "SaveTag"
				AssignmentParams.Item("@param_SaveTag") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field changed only by the loader or by its setter; no code in this class increments
	''' it.
	''' </summary>
	Private m_ModificationCount as Integer
	Public Property ModificationCount() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_ModificationCount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_ModificationCount")) Then
					Throw New ExpressionFoundException("ModificationCount")
				End If
				m_ModificationCount = Value
				DirtyFields.Item("ModificationCount") = "ModificationCount"
				AssignmentParams.Item("@param_ModificationCount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field, independent of Discountamount and Discountpercentage.
	''' </summary>
	Private m_ProductDiscountAmount as Double
	Public Property ProductDiscountAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_ProductDiscountAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_ProductDiscountAmount")) Then
					Throw New ExpressionFoundException("ProductDiscountAmount")
				End If
				m_ProductDiscountAmount = Value
				DirtyFields.Item("ProductDiscountAmount") = "ProductDiscountAmount"
				AssignmentParams.Item("@param_ProductDiscountAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; CreditNoteAmount and DebitNoteAmount are separate members.
	''' </summary>
	Private m_CreditNoteAmount as Double
	Public Property CreditNoteAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_CreditNoteAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_CreditNoteAmount")) Then
					Throw New ExpressionFoundException("CreditNoteAmount")
				End If
				m_CreditNoteAmount = Value
				DirtyFields.Item("CreditNoteAmount") = "CreditNoteAmount"
				AssignmentParams.Item("@param_CreditNoteAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Double field; setting it never adjusts CreditNoteAmount.
	''' </summary>
	Private m_DebitNoteAmount as Double
	Public Property DebitNoteAmount() as Double
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_DebitNoteAmount
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Double)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_DebitNoteAmount")) Then
					Throw New ExpressionFoundException("DebitNoteAmount")
				End If
				m_DebitNoteAmount = Value
				DirtyFields.Item("DebitNoteAmount") = "DebitNoteAmount"
				AssignmentParams.Item("@param_DebitNoteAmount") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field; the setter accepts any integer without a range check.
	''' </summary>
	Private m_CSTType as Integer
	Public Property CSTType() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_CSTType
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_CSTType")) Then
					Throw New ExpressionFoundException("CSTType")
				End If
				m_CSTType = Value
				DirtyFields.Item("CSTType") = "CSTType"
				AssignmentParams.Item("@param_CSTType") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean field defaulting to False, which is also what it keeps when the column is NULL on a
	''' fresh object.
	''' </summary>
	Private m_IsBatchLocked as Boolean
	Public Property IsBatchLocked() as Boolean
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_IsBatchLocked
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_IsBatchLocked")) Then
					Throw New ExpressionFoundException("IsBatchLocked")
				End If
				m_IsBatchLocked = Value
				DirtyFields.Item("IsBatchLocked") = "IsBatchLocked"
				AssignmentParams.Item("@param_IsBatchLocked") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field that defaults to Nothing and takes text of any length.
	''' </summary>
	Private m_Remarks as String
	Public Property Remarks() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_Remarks
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_Remarks")) Then
					Throw New ExpressionFoundException("Remarks")
				End If
				m_Remarks = Value
				DirtyFields.Item("Remarks") = "Remarks"
				AssignmentParams.Item("@param_Remarks") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean field. A numeric column would convert through CType, with 0 becoming False and any
	''' other number True.
	''' </summary>
	Private m_CheckFreeStockInBill as Boolean
	Public Property CheckFreeStockInBill() as Boolean
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_CheckFreeStockInBill
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_CheckFreeStockInBill")) Then
					Throw New ExpressionFoundException("CheckFreeStockInBill")
				End If
				m_CheckFreeStockInBill = Value
				DirtyFields.Item("CheckFreeStockInBill") = "CheckFreeStockInBill"
				AssignmentParams.Item("@param_CheckFreeStockInBill") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean field set independently of CheckFreeStockInBill.
	''' </summary>
	Private m_CheckBatchFreeStock as Boolean
	Public Property CheckBatchFreeStock() as Boolean
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_CheckBatchFreeStock
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_CheckBatchFreeStock")) Then
					Throw New ExpressionFoundException("CheckBatchFreeStock")
				End If
				m_CheckBatchFreeStock = Value
				DirtyFields.Item("CheckBatchFreeStock") = "CheckBatchFreeStock"
				AssignmentParams.Item("@param_CheckBatchFreeStock") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field that defaults to 0.
	''' </summary>
	Private m_AreaCode as Integer
	Public Property AreaCode() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_AreaCode
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_AreaCode")) Then
					Throw New ExpressionFoundException("AreaCode")
				End If
				m_AreaCode = Value
				DirtyFields.Item("AreaCode") = "AreaCode"
				AssignmentParams.Item("@param_AreaCode") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer field despite the percentage name. A column value of 12.5 would load as 12 and 13.5
	''' as 14, under round-half-to-even.
	''' </summary>
	Private m_ExciseDutyPercentage as Integer
	Public Property ExciseDutyPercentage() as Integer
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_ExciseDutyPercentage
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Integer)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_ExciseDutyPercentage")) Then
					Throw New ExpressionFoundException("ExciseDutyPercentage")
				End If
				m_ExciseDutyPercentage = Value
				DirtyFields.Item("ExciseDutyPercentage") = "ExciseDutyPercentage"
				AssignmentParams.Item("@param_ExciseDutyPercentage") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field paired by name with AckConfirmationUser; the two are set and dirtied separately.
	''' </summary>
	Private m_AckConfirmationdate as Date
	Public Property AckConfirmationdate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_AckConfirmationdate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_AckConfirmationdate")) Then
					Throw New ExpressionFoundException("AckConfirmationdate")
				End If
				m_AckConfirmationdate = Value
				DirtyFields.Item("AckConfirmationdate") = "AckConfirmationdate"
				AssignmentParams.Item("@param_AckConfirmationdate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field; writing it does not change AckConfirmationdate.
	''' </summary>
	Private m_AckConfirmationUser as String
	Public Property AckConfirmationUser() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_AckConfirmationUser
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_AckConfirmationUser")) Then
					Throw New ExpressionFoundException("AckConfirmationUser")
				End If
				m_AckConfirmationUser = Value
				DirtyFields.Item("AckConfirmationUser") = "AckConfirmationUser"
				AssignmentParams.Item("@param_AckConfirmationUser") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field that defaults to Date.MinValue and is independent of IsBatchLocked.
	''' </summary>
	Private m_BatchReleasedDate as Date
	Public Property BatchReleasedDate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_BatchReleasedDate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_BatchReleasedDate")) Then
					Throw New ExpressionFoundException("BatchReleasedDate")
				End If
				m_BatchReleasedDate = Value
				DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
				AssignmentParams.Item("@param_BatchReleasedDate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' String field, set and loaded apart from BatchReleasedDate.
	''' </summary>
	Private m_BatchReleasedUser as String
	Public Property BatchReleasedUser() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_BatchReleasedUser
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_BatchReleasedUser")) Then
					Throw New ExpressionFoundException("BatchReleasedUser")
				End If
				m_BatchReleasedUser = Value
				DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
				AssignmentParams.Item("@param_BatchReleasedUser") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean field that defaults to False.
	''' </summary>
	Private m_FAUpdatedStatus as Boolean
	Public Property FAUpdatedStatus() as Boolean
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_FAUpdatedStatus
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_FAUpdatedStatus")) Then
					Throw New ExpressionFoundException("FAUpdatedStatus")
				End If
				m_FAUpdatedStatus = Value
				DirtyFields.Item("FAUpdatedStatus") = "FAUpdatedStatus"
				AssignmentParams.Item("@param_FAUpdatedStatus") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean field independent of FAUpdatedStatus; both can be True at once.
	''' </summary>
	Private m_FACancelledStatus as Boolean
	Public Property FACancelledStatus() as Boolean
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_FACancelledStatus
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_FACancelledStatus")) Then
					Throw New ExpressionFoundException("FACancelledStatus")
				End If
				m_FACancelledStatus = Value
				DirtyFields.Item("FACancelledStatus") = "FACancelledStatus"
				AssignmentParams.Item("@param_FACancelledStatus") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Date field paired by name with IssuedUser.
	''' </summary>
	Private m_IssuedDate as Date
	Public Property IssuedDate() as Date
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_IssuedDate
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As Date)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_IssuedDate")) Then
					Throw New ExpressionFoundException("IssuedDate")
				End If
				m_IssuedDate = Value
				DirtyFields.Item("IssuedDate") = "IssuedDate"
				AssignmentParams.Item("@param_IssuedDate") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property

	''' <summary>
	''' Last mapped member. Its setter follows the same IsAffected, expression, field, DirtyFields
	''' and AssignmentParams order as all the others.
	''' </summary>
	Private m_IssuedUser as String
	Public Property IssuedUser() as String
		Get
			IF (NOT (Me.IsAffected)) Then
				Return m_IssuedUser
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Get
		Set(ByVal Value As String)
			IF (NOT(Me.IsAffected)) Then
				IF (Me.ExpressionParams.ContainsKey("@param_IssuedUser")) Then
					Throw New ExpressionFoundException("IssuedUser")
				End If
				m_IssuedUser = Value
				DirtyFields.Item("IssuedUser") = "IssuedUser"
				AssignmentParams.Item("@param_IssuedUser") = Value
			Else
				Throw New NoCurrentTempSaveHeaderforSalesException
			End If
		End Set
	End Property


#End Region

	''' <summary>
	''' Protected constructor that inherits from the GenericWrapper class. And the Table is set to DB table for this wrapper.
	''' </summary>
	Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Both casts are to the parameter's own declared type, so they pass the objects through
		' unchanged. A Nothing transaction is passed on as Nothing.
		MyBase.New (CType(Connection,IDbConnection), CType(Transaction,IDbTransaction))
		' Assigned only after MyBase.New returns, so the table name is in place before any derived
		' constructor body runs.
		Table = "TempSaveHeaderforSales"
	End Sub

	''' <summary>
	''' Protected constructor that inherits from the GenericWrapper class. The Condition, the connection and transaction objects and the lock flag are passed on to it, and the Table is set to DB table for this wrapper.
	''' </summary>
	Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition and IsLockRequired go to the base constructor as given; IsLockRequired is
		' False when it is left out.
		MyBase.New (Condition, CType(Connection,IDbConnection), CType(Transaction,IDbTransaction), IsLockRequired)
		' Both constructors set the same table name, so either way of building the object targets
		' TempSaveHeaderforSales.
		Table = "TempSaveHeaderforSales"
	End Sub

	''' <summary>
	''' Copies one reader row into the private fields by column name, so the column order in the
	''' query does not matter, but every named column must be present. It bypasses the property
	''' setters: IsAffected is not checked, ExpressionParams is not consulted, and DirtyFields and
	''' AssignmentParams stay as they were. The reader must already be positioned on a row. Being
	''' Overridable, it can be replaced or extended by a derived class.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers (ByVal Reader As IDataReader)
		' A failure partway leaves the fields assigned before it with their new values; nothing is
		' rolled back.
		Try
			
			' Each column name is looked up twice, once for IsDBNull and once for GetValue. A
			' missing name makes GetOrdinal throw and stops the load at that column.
			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("SeriesTransID")))) Then
				' CType converts the boxed column value to the field's type; for example, a Long
				' column value of 7 becomes Integer 7.
				m_SeriesTransID = CType(Reader.GetValue (Reader.GetOrdinal ("SeriesTransID")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Terminalnumber")))) Then
				m_Terminalnumber = CType(Reader.GetValue (Reader.GetOrdinal ("Terminalnumber")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Billdate")))) Then
				' On an object loaded before, a NULL Billdate keeps the previous Billdate rather
				' than resetting it to Date.MinValue.
				m_Billdate = CType(Reader.GetValue (Reader.GetOrdinal ("Billdate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Billnumber")))) Then
				m_Billnumber = CType(Reader.GetValue (Reader.GetOrdinal ("Billnumber")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("BNumber")))) Then
				' A string column is assigned as it is, while a numeric column would become its
				' text form.
				m_BNumber = CType(Reader.GetValue (Reader.GetOrdinal ("BNumber")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("SeriesName")))) Then
				m_SeriesName = CType(Reader.GetValue (Reader.GetOrdinal ("SeriesName")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Billtime")))) Then
				m_Billtime = CType(Reader.GetValue (Reader.GetOrdinal ("Billtime")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Discountamount")))) Then
				' A Decimal column value converts to Double, so 12.75 loads as 12.75.
				m_Discountamount = CType(Reader.GetValue (Reader.GetOrdinal ("Discountamount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Discountpercentage")))) Then
				m_Discountpercentage = CType(Reader.GetValue (Reader.GetOrdinal ("Discountpercentage")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Billamount")))) Then
				m_Billamount = CType(Reader.GetValue (Reader.GetOrdinal ("Billamount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Salesmancode")))) Then
				m_Salesmancode = CType(Reader.GetValue (Reader.GetOrdinal ("Salesmancode")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Username")))) Then
				' A NULL Username leaves m_Username as Nothing on a fresh object, so the getter
				' can return Nothing.
				m_Username = CType(Reader.GetValue (Reader.GetOrdinal ("Username")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Customercode")))) Then
				m_Customercode = CType(Reader.GetValue (Reader.GetOrdinal ("Customercode")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Customername")))) Then
				m_Customername = CType(Reader.GetValue (Reader.GetOrdinal ("Customername")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Doctorcode")))) Then
				' A string column here would need numeric text; "abc" would throw an
				' InvalidCastException from CType.
				m_Doctorcode = CType(Reader.GetValue (Reader.GetOrdinal ("Doctorcode")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Doctorname")))) Then
				m_Doctorname = CType(Reader.GetValue (Reader.GetOrdinal ("Doctorname")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Additionalinformation")))) Then
				m_Additionalinformation = CType(Reader.GetValue (Reader.GetOrdinal ("Additionalinformation")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Creditcardnumber")))) Then
				m_Creditcardnumber = CType(Reader.GetValue (Reader.GetOrdinal ("Creditcardnumber")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Creditcardinformation")))) Then
				m_Creditcardinformation = CType(Reader.GetValue (Reader.GetOrdinal ("Creditcardinformation")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Transactionvalidity")))) Then
				m_Transactionvalidity = CType(Reader.GetValue (Reader.GetOrdinal ("Transactionvalidity")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Cancelleddate")))) Then
				' Same NULL rule as the other dates: the field is written only when the column has
				' a value.
				m_Cancelleddate = CType(Reader.GetValue (Reader.GetOrdinal ("Cancelleddate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Address")))) Then
				m_Address = CType(Reader.GetValue (Reader.GetOrdinal ("Address")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Amounttendered")))) Then
				m_Amounttendered = CType(Reader.GetValue (Reader.GetOrdinal ("Amounttendered")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("OrderID")))) Then
				m_OrderID = CType(Reader.GetValue (Reader.GetOrdinal ("OrderID")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Cardtype")))) Then
				m_Cardtype = CType(Reader.GetValue (Reader.GetOrdinal ("Cardtype")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Couponvalue")))) Then
				m_Couponvalue = CType(Reader.GetValue (Reader.GetOrdinal ("Couponvalue")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Margin")))) Then
				m_Margin = CType(Reader.GetValue (Reader.GetOrdinal ("Margin")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Usercancelled")))) Then
				m_Usercancelled = CType(Reader.GetValue (Reader.GetOrdinal ("Usercancelled")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Cancelledtime")))) Then
				' Loaded separately from Cancelleddate, so one can be filled while the other stays
				' at its earlier value.
				m_Cancelledtime = CType(Reader.GetValue (Reader.GetOrdinal ("Cancelledtime")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Namemodified")))) Then
				m_Namemodified = CType(Reader.GetValue (Reader.GetOrdinal ("Namemodified")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Rstpercentage")))) Then
				m_Rstpercentage = CType(Reader.GetValue (Reader.GetOrdinal ("Rstpercentage")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Rstamount")))) Then
				m_Rstamount = CType(Reader.GetValue (Reader.GetOrdinal ("Rstamount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Deliverytype")))) Then
				m_Deliverytype = CType(Reader.GetValue (Reader.GetOrdinal ("Deliverytype")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Patientname")))) Then
				m_Patientname = CType(Reader.GetValue (Reader.GetOrdinal ("Patientname")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Deliveryperson")))) Then
				m_Deliveryperson = CType(Reader.GetValue (Reader.GetOrdinal ("Deliveryperson")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Returnbillnumber")))) Then
				' CType to String accepts both text and numeric columns, so 1001 loads as "1001".
				m_Returnbillnumber = CType(Reader.GetValue (Reader.GetOrdinal ("Returnbillnumber")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Returnbilldate")))) Then
				m_Returnbilldate = CType(Reader.GetValue (Reader.GetOrdinal ("Returnbilldate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargecode1")))) Then
				m_Chargecode1 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargecode1")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargeamount1")))) Then
				m_Chargeamount1 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargeamount1")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargepercentage1")))) Then
				m_Chargepercentage1 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargepercentage1")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargecode2")))) Then
				m_Chargecode2 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargecode2")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargeamount2")))) Then
				m_Chargeamount2 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargeamount2")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Chargepercentage2")))) Then
				m_Chargepercentage2 = CType(Reader.GetValue (Reader.GetOrdinal ("Chargepercentage2")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Servicechargepercentage")))) Then
				m_Servicechargepercentage = CType(Reader.GetValue (Reader.GetOrdinal ("Servicechargepercentage")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Servicechargeamount")))) Then
				m_Servicechargeamount = CType(Reader.GetValue (Reader.GetOrdinal ("Servicechargeamount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Lastsaledate")))) Then
				m_Lastsaledate = CType(Reader.GetValue (Reader.GetOrdinal ("Lastsaledate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Totalitems")))) Then
				' A value beyond the Integer range throws an OverflowException here and stops the
				' rest of the load.
				m_Totalitems = CType(Reader.GetValue (Reader.GetOrdinal ("Totalitems")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Totalquantity")))) Then
				m_Totalquantity = CType(Reader.GetValue (Reader.GetOrdinal ("Totalquantity")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Locationid")))) Then
				m_Locationid = CType(Reader.GetValue (Reader.GetOrdinal ("Locationid")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("ROD")))) Then
				' Narrowing to Single can lose digits; for example, 1.23456789 loads as about
				' 1.2345679.
				m_ROD = CType(Reader.GetValue (Reader.GetOrdinal ("ROD")), Single)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Splitcashamt")))) Then
				' The four split amounts are read one after another, each with its own NULL check.
				m_Splitcashamt = CType(Reader.GetValue (Reader.GetOrdinal ("Splitcashamt")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Splitcardamt")))) Then
				m_Splitcardamt = CType(Reader.GetValue (Reader.GetOrdinal ("Splitcardamt")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Splitcouponamt")))) Then
				m_Splitcouponamt = CType(Reader.GetValue (Reader.GetOrdinal ("Splitcouponamt")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Splitcreditamt")))) Then
				m_Splitcreditamt = CType(Reader.GetValue (Reader.GetOrdinal ("Splitcreditamt")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Totalsavings")))) Then
				m_Totalsavings = CType(Reader.GetValue (Reader.GetOrdinal ("Totalsavings")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("GrossAmount")))) Then
				m_GrossAmount = CType(Reader.GetValue (Reader.GetOrdinal ("GrossAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("TaxAmount")))) Then
				m_TaxAmount = CType(Reader.GetValue (Reader.GetOrdinal ("TaxAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("AdjustedReturnValue")))) Then
				m_AdjustedReturnValue = CType(Reader.GetValue (Reader.GetOrdinal ("AdjustedReturnValue")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("DueDate")))) Then
				m_DueDate = CType(Reader.GetValue (Reader.GetOrdinal ("DueDate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("OrderNumber")))) Then
				m_OrderNumber = CType(Reader.GetValue (Reader.GetOrdinal ("OrderNumber")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("OrderDate")))) Then
				m_OrderDate = CType(Reader.GetValue (Reader.GetOrdinal ("OrderDate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("BankCode")))) Then
				m_BankCode = CType(Reader.GetValue (Reader.GetOrdinal ("BankCode")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("OtherCredit")))) Then
				m_OtherCredit = CType(Reader.GetValue (Reader.GetOrdinal ("OtherCredit")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("OtherDebit")))) Then
				m_OtherDebit = CType(Reader.GetValue (Reader.GetOrdinal ("OtherDebit")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("TotalFreeQty")))) Then
				m_TotalFreeQty = CType(Reader.GetValue (Reader.GetOrdinal ("TotalFreeQty")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("FirstSalesAmount")))) Then
				m_FirstSalesAmount = CType(Reader.GetValue (Reader.GetOrdinal ("FirstSalesAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("FirstSalesTax")))) Then
				m_FirstSalesTax = CType(Reader.GetValue (Reader.GetOrdinal ("FirstSalesTax")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("SecondSalesAmount")))) Then
				m_SecondSalesAmount = CType(Reader.GetValue (Reader.GetOrdinal ("SecondSalesAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("SecondSalesTax")))) Then
				m_SecondSalesTax = CType(Reader.GetValue (Reader.GetOrdinal ("SecondSalesTax")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("DivisionCode")))) Then
				m_DivisionCode = CType(Reader.GetValue (Reader.GetOrdinal ("DivisionCode")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("SaveTag")))) Then
				' Read like any other column; the loader does nothing special to SaveTag or
				' ModificationCount.
				m_SaveTag = CType(Reader.GetValue (Reader.GetOrdinal ("SaveTag")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("ModificationCount")))) Then
				m_ModificationCount = CType(Reader.GetValue (Reader.GetOrdinal ("ModificationCount")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("ProductDiscountAmount")))) Then
				m_ProductDiscountAmount = CType(Reader.GetValue (Reader.GetOrdinal ("ProductDiscountAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("CreditNoteAmount")))) Then
				m_CreditNoteAmount = CType(Reader.GetValue (Reader.GetOrdinal ("CreditNoteAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("DebitNoteAmount")))) Then
				m_DebitNoteAmount = CType(Reader.GetValue (Reader.GetOrdinal ("DebitNoteAmount")), Double)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("CSTType")))) Then
				m_CSTType = CType(Reader.GetValue (Reader.GetOrdinal ("CSTType")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("IsBatchLocked")))) Then
				' CType to Boolean turns a numeric 0 into False and any other number into True.
				m_IsBatchLocked = CType(Reader.GetValue (Reader.GetOrdinal ("IsBatchLocked")), Boolean)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("Remarks")))) Then
				m_Remarks = CType(Reader.GetValue (Reader.GetOrdinal ("Remarks")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("CheckFreeStockInBill")))) Then
				m_CheckFreeStockInBill = CType(Reader.GetValue (Reader.GetOrdinal ("CheckFreeStockInBill")), Boolean)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("CheckBatchFreeStock")))) Then
				m_CheckBatchFreeStock = CType(Reader.GetValue (Reader.GetOrdinal ("CheckBatchFreeStock")), Boolean)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("AreaCode")))) Then
				m_AreaCode = CType(Reader.GetValue (Reader.GetOrdinal ("AreaCode")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("ExciseDutyPercentage")))) Then
				' Fractional values round half to even on the way to Integer, so 7.5 becomes 8 and
				' 6.5 becomes 6.
				m_ExciseDutyPercentage = CType(Reader.GetValue (Reader.GetOrdinal ("ExciseDutyPercentage")), Integer)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("AckConfirmationdate")))) Then
				m_AckConfirmationdate = CType(Reader.GetValue (Reader.GetOrdinal ("AckConfirmationdate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("AckConfirmationUser")))) Then
				m_AckConfirmationUser = CType(Reader.GetValue (Reader.GetOrdinal ("AckConfirmationUser")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("BatchReleasedDate")))) Then
				m_BatchReleasedDate = CType(Reader.GetValue (Reader.GetOrdinal ("BatchReleasedDate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("BatchReleasedUser")))) Then
				m_BatchReleasedUser = CType(Reader.GetValue (Reader.GetOrdinal ("BatchReleasedUser")), String)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("FAUpdatedStatus")))) Then
				m_FAUpdatedStatus = CType(Reader.GetValue (Reader.GetOrdinal ("FAUpdatedStatus")), Boolean)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("FACancelledStatus")))) Then
				m_FACancelledStatus = CType(Reader.GetValue (Reader.GetOrdinal ("FACancelledStatus")), Boolean)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("IssuedDate")))) Then
				m_IssuedDate = CType(Reader.GetValue (Reader.GetOrdinal ("IssuedDate")), Date)
			End If

			If (NOT (Reader.IsDBNull (Reader.GetOrdinal ("IssuedUser")))) Then
				' Last column read. If all earlier columns succeed and this one is NULL,
				' m_IssuedUser keeps its prior value.
				m_IssuedUser = CType(Reader.GetValue (Reader.GetOrdinal ("IssuedUser")), String)
			End If

		Catch Ex As Exception
			' Throws the caught exception object again, so the caller gets its original type.
			' Examples are an IndexOutOfRangeException from GetOrdinal for a missing column or an
			' InvalidCastException from CType.
			Throw Ex
		End Try
	End Sub
End Class
