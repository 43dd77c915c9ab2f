' Holds one row of the ProcessedPODetail table in typed private fields and exposes them as
' read/write properties that also record changes for the GenericWrapper base. Concrete subclasses
' build it through the Protected constructors: one takes a connection and an optional transaction,
' the other also takes a condition string and a lock flag. Row data comes in through
' SetFieldValuesToFieldMembers, which copies each non-null reader column into the matching field
' and skips change tracking. Property setters go through three base-class collections instead:
' they reject a field already keyed in ExpressionParams, add the field name to DirtyFields, and
' store the value in AssignmentParams under "@param_" plus the field name. Every getter and setter
' throws NoCurrentProcessedPODetailException while IsAffected is True.
Imports System.Data
Imports System.Data.OleDb
''' <summary>
''' The attribute lets the runtime serializer write out instances together with their private field
''' values. Serialization only succeeds if GenericWrapper is serializable as well.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProcessedPODetail
	Inherits GenericWrapper

#Region " Member Variables "
	''' <summary>
	''' Each backing field holds the last value read from a reader or given to a setter. On a new
	''' object the fields hold the type defaults: 0, Nothing or DateTime.MinValue. A NULL column
	''' never overwrites a field.
	''' </summary>
	Private m_SeriesTransId as Integer
	Private m_Series as String
	Private m_SupplierCode as String
	Private m_PONumber as Integer
	Private m_PODate as DateTime
	Private m_TransNo as String
	Private m_ProductCode as Integer
	Private m_AutoPoQty as Double
	Private m_OrderedQty as Double
	Private m_FreeQty as Double
	Private m_DiscAmt as Double
	Private m_DiscPer as Double
	''' <summary>
	''' BulkQty is Integer, while LooseQty and bulkwithFraction are Double. A fractional database
	''' value loaded into it is rounded by VB conversion, to the even neighbour at .5, so 2.5
	''' becomes 2 and 3.5 becomes 4.
	''' </summary>
	Private m_BulkQty as Integer
	Private m_LooseQty as Double
	Private m_bulkwithFraction as Double
	Private m_Rate as Double
	Private m_PurchaseUnit as Double
	''' <summary>
	''' Purchasetax is Integer, while Tax is Double, so the two fields round differently when
	''' loaded. For example, a stored 12.5 becomes 12 here but stays 12.5 in Tax.
	''' </summary>
	Private m_Purchasetax as Integer
	Private m_Gross as Double
	Private m_Tax as Double
	Private m_Net as Double
	Private m_Id as Integer
	Private m_POTime as DateTime
	Private m_MRP as Double
	Private m_POId as Integer
	Private m_AutoPoMode as Integer
	Private m_ActualQty as Double
	Private m_ActualFreeQty as Double
	Private m_PendingPoQty as Double

#End Region 'Member Variables

#Region " Public Properties "
	Public Property SeriesTransId() As Integer
		Get
			' The IsAffected check blocks reads as well as writes. Once it is True, callers cannot
			' get the cached value back through any property.
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				' The expression check runs before anything changes. A rejected assignment leaves
				' the field, DirtyFields and AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@" & "param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
				m_SeriesTransId = Value
				' DirtyFields is keyed by the field name, so setting the property twice still
				' leaves one entry. AssignmentParams keeps only the latest value: setting 5 then 7
				' leaves @param_SeriesTransId holding 7.
				DirtyFields.Item("SeriesTransId") = "SeriesTransId"
				' The key built here, @param_SeriesTransId, is the same key the ExpressionParams
				' check above looks for. The two must stay spelled alike for the guard to work.
				AssignmentParams("@" & "param_SeriesTransId") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' The string setters do no trimming, length check or null check. Nothing and empty strings are
	''' recorded as assignments like any other value.
	''' </summary>
	Public Property Series() As String
		Get
			If Not IsAffected Then
				Return m_Series
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Series") Then Throw New ExpressionFoundException("Series")
				m_Series = Value
				DirtyFields.Item("Series") = "Series"
				AssignmentParams("@" & "param_Series") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
				m_SupplierCode = Value
				DirtyFields.Item("SupplierCode") = "SupplierCode"
				AssignmentParams("@" & "param_SupplierCode") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' PONumber and POId are separate Integer fields with their own tracking. Nothing in this class
	''' keeps one in step with the other.
	''' </summary>
	Public Property PONumber() As Integer
		Get
			If Not IsAffected Then
				Return m_PONumber
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_PONumber") Then Throw New ExpressionFoundException("PONumber")
				m_PONumber = Value
				DirtyFields.Item("PONumber") = "PONumber"
				AssignmentParams("@" & "param_PONumber") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' The whole DateTime is stored, including any time part. POTime is a separate field that is
	''' set and tracked on its own.
	''' </summary>
	Public Property PODate() As DateTime
		Get
			If Not IsAffected Then
				Return m_PODate
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As DateTime)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_PODate") Then Throw New ExpressionFoundException("PODate")
				m_PODate = Value
				DirtyFields.Item("PODate") = "PODate"
				AssignmentParams("@" & "param_PODate") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				DirtyFields.Item("TransNo") = "TransNo"
				AssignmentParams("@" & "param_TransNo") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property ProductCode() As Integer
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
				m_ProductCode = Value
				DirtyFields.Item("ProductCode") = "ProductCode"
				AssignmentParams("@" & "param_ProductCode") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' Each quantity property is stored and tracked independently. Nothing here derives one
	''' quantity from another, so a caller that changes one must set any related quantity itself.
	''' </summary>
	Public Property AutoPoQty() As Double
		Get
			If Not IsAffected Then
				Return m_AutoPoQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_AutoPoQty") Then Throw New ExpressionFoundException("AutoPoQty")
				m_AutoPoQty = Value
				DirtyFields.Item("AutoPoQty") = "AutoPoQty"
				AssignmentParams("@" & "param_AutoPoQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property OrderedQty() As Double
		Get
			If Not IsAffected Then
				Return m_OrderedQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_OrderedQty") Then Throw New ExpressionFoundException("OrderedQty")
				m_OrderedQty = Value
				DirtyFields.Item("OrderedQty") = "OrderedQty"
				AssignmentParams("@" & "param_OrderedQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property FreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
				m_FreeQty = Value
				DirtyFields.Item("FreeQty") = "FreeQty"
				AssignmentParams("@" & "param_FreeQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' DiscAmt and DiscPer are independent values. Setting one does not recompute the other, and
	''' both are recorded as separate assignments.
	''' </summary>
	Public Property DiscAmt() As Double
		Get
			If Not IsAffected Then
				Return m_DiscAmt
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
				m_DiscAmt = Value
				DirtyFields.Item("DiscAmt") = "DiscAmt"
				AssignmentParams("@" & "param_DiscAmt") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property DiscPer() As Double
		Get
			If Not IsAffected Then
				Return m_DiscPer
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
				m_DiscPer = Value
				DirtyFields.Item("DiscPer") = "DiscPer"
				AssignmentParams("@" & "param_DiscPer") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property BulkQty() As Integer
		Get
			If Not IsAffected Then
				Return m_BulkQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_BulkQty") Then Throw New ExpressionFoundException("BulkQty")
				m_BulkQty = Value
				DirtyFields.Item("BulkQty") = "BulkQty"
				AssignmentParams("@" & "param_BulkQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property LooseQty() As Double
		Get
			If Not IsAffected Then
				Return m_LooseQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_LooseQty") Then Throw New ExpressionFoundException("LooseQty")
				m_LooseQty = Value
				DirtyFields.Item("LooseQty") = "LooseQty"
				AssignmentParams("@" & "param_LooseQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property bulkwithFraction() As Double
		Get
			If Not IsAffected Then
				Return m_bulkwithFraction
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_bulkwithFraction") Then Throw New ExpressionFoundException("bulkwithFraction")
				m_bulkwithFraction = Value
				DirtyFields.Item("bulkwithFraction") = "bulkwithFraction"
				AssignmentParams("@" & "param_bulkwithFraction") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property Rate() As Double
		Get
			If Not IsAffected Then
				Return m_Rate
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Rate") Then Throw New ExpressionFoundException("Rate")
				m_Rate = Value
				DirtyFields.Item("Rate") = "Rate"
				AssignmentParams("@" & "param_Rate") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property PurchaseUnit() As Double
		Get
			If Not IsAffected Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
				m_PurchaseUnit = Value
				DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
				AssignmentParams("@" & "param_PurchaseUnit") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property Purchasetax() As Integer
		Get
			If Not IsAffected Then
				Return m_Purchasetax
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Purchasetax") Then Throw New ExpressionFoundException("Purchasetax")
				m_Purchasetax = Value
				DirtyFields.Item("Purchasetax") = "Purchasetax"
				AssignmentParams("@" & "param_Purchasetax") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' Gross, Tax and Net are stored values, not calculated ones. Changing Gross leaves Net
	''' untouched, so the caller has to assign all three to keep them consistent.
	''' </summary>
	Public Property Gross() As Double
		Get
			If Not IsAffected Then
				Return m_Gross
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Gross") Then Throw New ExpressionFoundException("Gross")
				m_Gross = Value
				DirtyFields.Item("Gross") = "Gross"
				AssignmentParams("@" & "param_Gross") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property Tax() As Double
		Get
			If Not IsAffected Then
				Return m_Tax
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Tax") Then Throw New ExpressionFoundException("Tax")
				m_Tax = Value
				DirtyFields.Item("Tax") = "Tax"
				AssignmentParams("@" & "param_Tax") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property Net() As Double
		Get
			If Not IsAffected Then
				Return m_Net
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Net") Then Throw New ExpressionFoundException("Net")
				m_Net = Value
				DirtyFields.Item("Net") = "Net"
				AssignmentParams("@" & "param_Net") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' Id goes through the same guard and dirty tracking as every other column. Nothing in this
	''' class treats it as a key or stops it from being assigned.
	''' </summary>
	Public Property Id() As Integer
		Get
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_Id") Then Throw New ExpressionFoundException("Id")
				m_Id = Value
				DirtyFields.Item("Id") = "Id"
				AssignmentParams("@" & "param_Id") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property POTime() As DateTime
		Get
			If Not IsAffected Then
				Return m_POTime
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As DateTime)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_POTime") Then Throw New ExpressionFoundException("POTime")
				m_POTime = Value
				DirtyFields.Item("POTime") = "POTime"
				AssignmentParams("@" & "param_POTime") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' MRP is held as a Double like the other money fields. No rounding to currency precision
	''' happens here.
	''' </summary>
	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_MRP") Then Throw New ExpressionFoundException("MRP")
				m_MRP = Value
				DirtyFields.Item("MRP") = "MRP"
				AssignmentParams("@" & "param_MRP") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property POId() As Integer
		Get
			If Not IsAffected Then
				Return m_POId
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_POId") Then Throw New ExpressionFoundException("POId")
				m_POId = Value
				DirtyFields.Item("POId") = "POId"
				AssignmentParams("@" & "param_POId") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' AutoPoMode is a plain Integer. The setter accepts any value without checking it against a
	''' set of allowed modes.
	''' </summary>
	Public Property AutoPoMode() As Integer
		Get
			If Not IsAffected Then
				Return m_AutoPoMode
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_AutoPoMode") Then Throw New ExpressionFoundException("AutoPoMode")
				m_AutoPoMode = Value
				DirtyFields.Item("AutoPoMode") = "AutoPoMode"
				AssignmentParams("@" & "param_AutoPoMode") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property ActualQty() As Double
		Get
			If Not IsAffected Then
				Return m_ActualQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_ActualQty") Then Throw New ExpressionFoundException("ActualQty")
				m_ActualQty = Value
				DirtyFields.Item("ActualQty") = "ActualQty"
				AssignmentParams("@" & "param_ActualQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	Public Property ActualFreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_ActualFreeQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_ActualFreeQty") Then Throw New ExpressionFoundException("ActualFreeQty")
				m_ActualFreeQty = Value
				DirtyFields.Item("ActualFreeQty") = "ActualFreeQty"
				AssignmentParams("@" & "param_ActualFreeQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
	''' <summary>
	''' PendingPoQty is stored as given, like the other quantities. It is not computed from
	''' OrderedQty or ActualQty in this class.
	''' </summary>
	Public Property PendingPoQty() As Double
		Get
			If Not IsAffected Then
				Return m_PendingPoQty
			Else
				Throw New NoCurrentProcessedPODetailException
			End If
		End Get
		Set(ByVal Value As Double)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@" & "param_PendingPoQty") Then Throw New ExpressionFoundException("PendingPoQty")
				m_PendingPoQty = Value
				DirtyFields.Item("PendingPoQty") = "PendingPoQty"
				AssignmentParams("@" & "param_PendingPoQty") = Value
			Else
				Throw New NoCurrentProcessedPODetailException
			End If

		End Set
	End Property
#End Region ' Public Properties

#Region " Constructors "
	''' <summary>
	''' The base constructor runs first and Table is set only after it returns. Anything
	''' GenericWrapper does while constructing happens before Table holds ProcessedPODetail.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' The CType call on a string literal has no effect. Table simply receives the table name.
		Table = CType("ProcessedPODetail", String)
	End Sub
	''' <summary>
	''' This overload also forwards the condition string and the lock flag, which defaults to False.
	''' As in the other constructor, Table is assigned only after MyBase.New has finished.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = CType("ProcessedPODetail", String)
	End Sub
#End Region '	Constuctors

#Region " Protected Methods "
	''' <summary>
	''' Reads the reader's current row, so the caller must already have called Read and got True
	''' back. It writes straight to the fields and ignores IsAffected, so loaded values never reach
	''' DirtyFields or AssignmentParams and are not treated as pending changes. Every column is
	''' looked up by name, so the result set must contain all of them or GetOrdinal fails.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
   		Try
			' When a column is NULL, the field keeps what it held before. That is the type default
			' on a new object, or an earlier row's value when the same instance is loaded again.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				' CType from Object uses VB conversion. It accepts other numeric types and numeric
				' strings, so a Decimal 12 or the text "12" both give 12, while non-numeric text
				' throws InvalidCastException.
				m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
				m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				' Conversion to String also accepts non-string columns. For example, a numeric
				' value 105 becomes the text "105".
				m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
				m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
				' A DateTime column converts directly. A text column must hold a date that the
				' current culture can parse, or the conversion throws.
				m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) Then
				m_AutoPoQty = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) Then
				m_OrderedQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
				m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
				' An Integer conversion rounds a fractional value instead of cutting it off. A
				' stored BulkQty of 4.5 loads as 4 and 5.5 loads as 6.
				m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
				m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) Then
				m_bulkwithFraction = CType(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
				m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) Then
				' Purchasetax rounds the same way when loaded. A stored 18.5 becomes 18, while the
				' same value loaded into a Double field stays 18.5.
				m_Purchasetax = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetax")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Gross")) Then
				m_Gross = CType(Reader.GetValue(Reader.GetOrdinal("Gross")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Tax")) Then
				m_Tax = CType(Reader.GetValue(Reader.GetOrdinal("Tax")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Net")) Then
				m_Net = CType(Reader.GetValue(Reader.GetOrdinal("Net")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				' Id is loaded like any other column. A NULL Id leaves the field at 0 on a new
				' object.
				m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
				m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
				m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) Then
				m_AutoPoMode = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) Then
				m_ActualQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) Then
				m_ActualFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingPoQty")) Then
				' This is the last column read. Because the columns are copied one at a time in
				' this order, a failure partway leaves the earlier fields already overwritten.
				m_PendingPoQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingPoQty")), Double)
			End If

        Catch e As Exception
            ' Any lookup or conversion failure reaches the caller as the same exception object.
            ' The fields assigned before the failing column keep their new values, so the object
            ' can be left partly loaded.
            Throw e
        End Try
	End Sub
#End Region '	Protected Methods

End Class
