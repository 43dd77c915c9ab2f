' Maps one row of the FreeSchemes table onto typed fields and stages changes for writing back
' through the inherited Fennoren.GenericWrapper members. Data comes in through
' SetFieldValuesToFieldMembers, which copies reader columns into the m_ fields. Each property
' getter returns its field. Each setter updates the field, records the name in DirtyFields and
' stages the value in AssignmentParams under "@param_" plus the name. Every accessor first checks
' the inherited IsAffected flag and throws NoCurrentFreeSchemeException when it is set.
' SetProperties and GetProperties stage and read the same values by name through a Hashtable,
' GetProperties by reflection.
Option Strict Off
Imports System
Imports System.Collections
Imports System.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Fennoren



''' <summary>
''' MustInherit with only Protected constructors means instances exist only as derived types.
''' Serializable lets the runtime formatter persist the m_ fields along with the state the base
''' class marks as serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFreeScheme
		Inherits Fennoren.GenericWrapper


	#Region "Private Field Members"
	''' <summary>
	''' These fields hold the values last loaded from a reader or assigned through a setter. A
	''' column that was null on load leaves its field untouched, so it keeps its language default
	''' (0, Nothing or DateTime.MinValue) or whatever an earlier load or assignment put there.
	''' </summary>
	Private m_Schemecode As Integer
	Private m_Description As String
	Private m_Productcode As Integer
	Private m_Orderquantity As Double
	Private m_Freequantity As Double
	Private m_Freeproductcode As Integer
	Private m_Discounttype As Integer
	Private m_Discountvalue As Double
	Private m_DiscountQuantityAllocated As Double
	Private m_DiscountStockIssued As Double
	Private m_Valueissued As Double
	Private m_FreeQuantityAllocated As Double
	Private m_Quantityissued As Double
	Private m_AvailableFreeQty As Double
	Private m_AvailableDiscountQty As Double
	Private m_Fromdate As DateTime
	Private m_Todate As DateTime
	''' <summary>
	''' IsValid and isDeleted are Byte, so they hold only 0 to 255, and the CByte conversions in the
	''' loader throw OverflowException for a stored value outside that range.
	''' </summary>
	Private m_IsValid As Byte
	Private m_Creationdate As DateTime
	Private m_Modifieddate As DateTime
	Private m_Createdbyuser As String
	Private m_Modifiedbyuser As String
	Private m_Importeddate As DateTime
	''' <summary>
	''' IsImported is Boolean rather than Byte, so CBool in the loader turns any nonzero column
	''' value into True.
	''' </summary>
	Private m_IsImported As Boolean
	Private m_FileName As String
	Private m_BatchDescription As String
	Private m_BatchCode As Integer
	Private m_FSF As Double
	Private m_isDeleted As Byte
	Private m_FreeType As Integer
   #End Region

   #Region "Public Properties"
	''' <summary>
	''' Every property below follows this pattern, keyed by the same name that
	''' SetFieldValuesToFieldMembers uses for the column.
	''' </summary>
	Public Property Schemecode() As Integer
		Get
			' While IsAffected is set, reads throw instead of returning what may be a stale field
			' value.
			If Not IsAffected Then
				Return m_Schemecode
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				' The expression check runs before anything changes, so a rejected assignment
				' leaves the field, DirtyFields and AssignmentParams exactly as they were.
				If ExpressionParams.ContainsKey("@param_Schemecode") Then Throw new ExpressionFoundException("Schemecode")
				m_Schemecode = value
				' DirtyFields is keyed by the bare column name without the "@param_" prefix, while
				' AssignmentParams uses the prefixed parameter name.
				DirtyFields("Schemecode") = "Schemecode"
				' The field and the staged parameter are set together, so reading Schemecode back
				' before a save returns the assigned value.
				AssignmentParams.Item("@param_Schemecode") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' A string column, so Nothing can be assigned and is staged as Nothing.
	''' </summary>
	Public Property Description() As String
		Get
			If Not IsAffected Then
				Return m_Description
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Description") Then Throw new ExpressionFoundException("Description")
				m_Description = value
				DirtyFields("Description") = "Description"
				AssignmentParams.Item("@param_Description") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Productcode() As Integer
		Get
			If Not IsAffected Then
				Return m_Productcode
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Productcode") Then Throw new ExpressionFoundException("Productcode")
				m_Productcode = value
				DirtyFields("Productcode") = "Productcode"
				AssignmentParams.Item("@param_Productcode") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' Quantities are Double, so fractional values are kept as given and not rounded.
	''' </summary>
	Public Property Orderquantity() As Double
		Get
			If Not IsAffected Then
				Return m_Orderquantity
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Orderquantity") Then Throw new ExpressionFoundException("Orderquantity")
				m_Orderquantity = value
				DirtyFields("Orderquantity") = "Orderquantity"
				AssignmentParams.Item("@param_Orderquantity") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Freequantity() As Double
		Get
			If Not IsAffected Then
				Return m_Freequantity
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Freequantity") Then Throw new ExpressionFoundException("Freequantity")
				m_Freequantity = value
				DirtyFields("Freequantity") = "Freequantity"
				AssignmentParams.Item("@param_Freequantity") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Freeproductcode() As Integer
		Get
			If Not IsAffected Then
				Return m_Freeproductcode
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Freeproductcode") Then Throw new ExpressionFoundException("Freeproductcode")
				m_Freeproductcode = value
				DirtyFields("Freeproductcode") = "Freeproductcode"
				AssignmentParams.Item("@param_Freeproductcode") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Discounttype() As Integer
		Get
			If Not IsAffected Then
				Return m_Discounttype
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Discounttype") Then Throw new ExpressionFoundException("Discounttype")
				m_Discounttype = value
				DirtyFields("Discounttype") = "Discounttype"
				AssignmentParams.Item("@param_Discounttype") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Discountvalue() As Double
		Get
			If Not IsAffected Then
				Return m_Discountvalue
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Discountvalue") Then Throw new ExpressionFoundException("Discountvalue")
				m_Discountvalue = value
				DirtyFields("Discountvalue") = "Discountvalue"
				AssignmentParams.Item("@param_Discountvalue") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' The allocated, issued and available values are plain stored numbers; this class derives none
	''' of them from the others.
	''' </summary>
	Public Property DiscountQuantityAllocated() As Double
		Get
			If Not IsAffected Then
				Return m_DiscountQuantityAllocated
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscountQuantityAllocated") Then Throw new ExpressionFoundException("DiscountQuantityAllocated")
				m_DiscountQuantityAllocated = value
				DirtyFields("DiscountQuantityAllocated") = "DiscountQuantityAllocated"
				AssignmentParams.Item("@param_DiscountQuantityAllocated") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property DiscountStockIssued() As Double
		Get
			If Not IsAffected Then
				Return m_DiscountStockIssued
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscountStockIssued") Then Throw new ExpressionFoundException("DiscountStockIssued")
				m_DiscountStockIssued = value
				DirtyFields("DiscountStockIssued") = "DiscountStockIssued"
				AssignmentParams.Item("@param_DiscountStockIssued") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Valueissued() As Double
		Get
			If Not IsAffected Then
				Return m_Valueissued
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Valueissued") Then Throw new ExpressionFoundException("Valueissued")
				m_Valueissued = value
				DirtyFields("Valueissued") = "Valueissued"
				AssignmentParams.Item("@param_Valueissued") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property FreeQuantityAllocated() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQuantityAllocated
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeQuantityAllocated") Then Throw new ExpressionFoundException("FreeQuantityAllocated")
				m_FreeQuantityAllocated = value
				DirtyFields("FreeQuantityAllocated") = "FreeQuantityAllocated"
				AssignmentParams.Item("@param_FreeQuantityAllocated") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Quantityissued() As Double
		Get
			If Not IsAffected Then
				Return m_Quantityissued
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Quantityissued") Then Throw new ExpressionFoundException("Quantityissued")
				m_Quantityissued = value
				DirtyFields("Quantityissued") = "Quantityissued"
				AssignmentParams.Item("@param_Quantityissued") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property AvailableFreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_AvailableFreeQty
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AvailableFreeQty") Then Throw new ExpressionFoundException("AvailableFreeQty")
				m_AvailableFreeQty = value
				DirtyFields("AvailableFreeQty") = "AvailableFreeQty"
				AssignmentParams.Item("@param_AvailableFreeQty") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property AvailableDiscountQty() As Double
		Get
			If Not IsAffected Then
				Return m_AvailableDiscountQty
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AvailableDiscountQty") Then Throw new ExpressionFoundException("AvailableDiscountQty")
				m_AvailableDiscountQty = value
				DirtyFields("AvailableDiscountQty") = "AvailableDiscountQty"
				AssignmentParams.Item("@param_AvailableDiscountQty") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' Fromdate and Todate are stored independently, and nothing here checks their order.
	''' </summary>
	Public Property Fromdate() As DateTime
		Get
			If Not IsAffected Then
				Return m_Fromdate
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Fromdate") Then Throw new ExpressionFoundException("Fromdate")
				m_Fromdate = value
				DirtyFields("Fromdate") = "Fromdate"
				AssignmentParams.Item("@param_Fromdate") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Todate() As DateTime
		Get
			If Not IsAffected Then
				Return m_Todate
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Todate") Then Throw new ExpressionFoundException("Todate")
				m_Todate = value
				DirtyFields("Todate") = "Todate"
				AssignmentParams.Item("@param_Todate") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' Assigned from code compiled with Option Strict Off, an Integer such as 300 is converted at
	''' the call site and throws OverflowException before this setter runs.
	''' </summary>
	Public Property IsValid() As Byte
		Get
			If Not IsAffected Then
				Return m_IsValid
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsValid") Then Throw new ExpressionFoundException("IsValid")
				m_IsValid = value
				DirtyFields("IsValid") = "IsValid"
				AssignmentParams.Item("@param_IsValid") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Creationdate() As DateTime
		Get
			If Not IsAffected Then
				Return m_Creationdate
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Creationdate") Then Throw new ExpressionFoundException("Creationdate")
				m_Creationdate = value
				DirtyFields("Creationdate") = "Creationdate"
				AssignmentParams.Item("@param_Creationdate") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Modifieddate() As DateTime
		Get
			If Not IsAffected Then
				Return m_Modifieddate
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Modifieddate") Then Throw new ExpressionFoundException("Modifieddate")
				m_Modifieddate = value
				DirtyFields("Modifieddate") = "Modifieddate"
				AssignmentParams.Item("@param_Modifieddate") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Createdbyuser() As String
		Get
			If Not IsAffected Then
				Return m_Createdbyuser
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Createdbyuser") Then Throw new ExpressionFoundException("Createdbyuser")
				m_Createdbyuser = value
				DirtyFields("Createdbyuser") = "Createdbyuser"
				AssignmentParams.Item("@param_Createdbyuser") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Modifiedbyuser() As String
		Get
			If Not IsAffected Then
				Return m_Modifiedbyuser
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then Throw new ExpressionFoundException("Modifiedbyuser")
				m_Modifiedbyuser = value
				DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
				AssignmentParams.Item("@param_Modifiedbyuser") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property Importeddate() As DateTime
		Get
			If Not IsAffected Then
				Return m_Importeddate
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Importeddate") Then Throw new ExpressionFoundException("Importeddate")
				m_Importeddate = value
				DirtyFields("Importeddate") = "Importeddate"
				AssignmentParams.Item("@param_Importeddate") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	''' <summary>
	''' Staged as a Boolean, unlike the Byte flags above.
	''' </summary>
	Public Property IsImported() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsImported
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsImported") Then Throw new ExpressionFoundException("IsImported")
				m_IsImported = value
				DirtyFields("IsImported") = "IsImported"
				AssignmentParams.Item("@param_IsImported") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property FileName() As String
		Get
			If Not IsAffected Then
				Return m_FileName
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FileName") Then Throw new ExpressionFoundException("FileName")
				m_FileName = value
				DirtyFields("FileName") = "FileName"
				AssignmentParams.Item("@param_FileName") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property BatchDescription() As String
		Get
			If Not IsAffected Then
				Return m_BatchDescription
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw new ExpressionFoundException("BatchDescription")
				m_BatchDescription = value
				DirtyFields("BatchDescription") = "BatchDescription"
				AssignmentParams.Item("@param_BatchDescription") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property BatchCode() As Integer
		Get
			If Not IsAffected Then
				Return m_BatchCode
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw new ExpressionFoundException("BatchCode")
				m_BatchCode = value
				DirtyFields("BatchCode") = "BatchCode"
				AssignmentParams.Item("@param_BatchCode") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property FSF() As Double
		Get
			If Not IsAffected Then
				Return m_FSF
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FSF") Then Throw new ExpressionFoundException("FSF")
				m_FSF = value
				DirtyFields("FSF") = "FSF"
				AssignmentParams.Item("@param_FSF") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property isDeleted() As Byte
		Get
			If Not IsAffected Then
				Return m_isDeleted
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isDeleted") Then Throw new ExpressionFoundException("isDeleted")
				m_isDeleted = value
				DirtyFields("isDeleted") = "isDeleted"
				AssignmentParams.Item("@param_isDeleted") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

	Public Property FreeType() As Integer
		Get
			If Not IsAffected Then
				Return m_FreeType
			Else
				Throw new NoCurrentFreeSchemeException()
			End If
		End Get
		Set
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeType") Then Throw new ExpressionFoundException("FreeType")
				m_FreeType = value
				DirtyFields("FreeType") = "FreeType"
				AssignmentParams.Item("@param_FreeType") = value
			Else
				 Throw new NoCurrentFreeSchemeException()
			End If
		End Set
	End Property

#End Region


    #Region "Constructors"
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so anything the base constructor itself
	''' does runs before Table holds "FreeSchemes".
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "FreeSchemes"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired go unchanged to the base constructor.
	''' IsLockRequired defaults to False when omitted.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "FreeSchemes"
	End Sub
#End Region

	''' <summary>
	''' Copies one reader row into the fields without touching DirtyFields or AssignmentParams, so
	''' loaded values are not staged as changes. Columns are read in this fixed order. If a
	''' conversion fails partway, the fields earlier in the sequence already hold new values and
	''' later ones keep their old ones. Overridable lets a derived class extend the load.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Each column is looked up by name, not position, so the reader's column order does
			' not matter, but every name listed here must exist in the result set.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then
				' CInt rounds a non-integral value to the nearest even integer, so a Decimal 2.5
				' becomes 2 and 3.5 becomes 4.
				m_Schemecode = CInt(Reader.GetValue(Reader.GetOrdinal("Schemecode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
				m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
				m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Orderquantity")) Then
				m_Orderquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Orderquantity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then
				m_Freequantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Freequantity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Freeproductcode")) Then
				m_Freeproductcode = CInt(Reader.GetValue(Reader.GetOrdinal("Freeproductcode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Discounttype")) Then
				m_Discounttype = CInt(Reader.GetValue(Reader.GetOrdinal("Discounttype")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Discountvalue")) Then
				m_Discountvalue = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountvalue")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountQuantityAllocated")) Then
				m_DiscountQuantityAllocated = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountQuantityAllocated")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockIssued")) Then
				m_DiscountStockIssued = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountStockIssued")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Valueissued")) Then
				m_Valueissued = CDbl(Reader.GetValue(Reader.GetOrdinal("Valueissued")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantityAllocated")) Then
				m_FreeQuantityAllocated = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQuantityAllocated")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantityissued")) Then
				m_Quantityissued = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantityissued")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AvailableFreeQty")) Then
				m_AvailableFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AvailableFreeQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AvailableDiscountQty")) Then
				m_AvailableDiscountQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AvailableDiscountQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Fromdate")) Then
				' CDate on a string column parses it using the current culture, so the same text
				' can yield different dates on differently configured machines.
				m_Fromdate = CDate(Reader.GetValue(Reader.GetOrdinal("Fromdate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Todate")) Then
				m_Todate = CDate(Reader.GetValue(Reader.GetOrdinal("Todate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsValid")) Then
				m_IsValid = CByte(Reader.GetValue(Reader.GetOrdinal("IsValid")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
				m_Creationdate = CDate(Reader.GetValue(Reader.GetOrdinal("Creationdate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifieddate")) Then
				m_Modifieddate = CDate(Reader.GetValue(Reader.GetOrdinal("Modifieddate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
				m_Createdbyuser = CStr(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then
				m_Modifiedbyuser = CStr(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then
				m_Importeddate = CDate(Reader.GetValue(Reader.GetOrdinal("Importeddate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
				m_IsImported = CBool(Reader.GetValue(Reader.GetOrdinal("IsImported")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
				m_FileName = CStr(Reader.GetValue(Reader.GetOrdinal("FileName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
				m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isDeleted")) Then
				m_isDeleted = CByte(Reader.GetValue(Reader.GetOrdinal("isDeleted")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeType")) Then
				m_FreeType = CInt(Reader.GetValue(Reader.GetOrdinal("FreeType")))
			End If
		Catch exp As IndexOutOfRangeException
			' The reader is closed before rethrowing, so a failed load leaves no open reader
			' behind. The exception's message is embedded as it stands, so the resulting text
			' depends on the data provider.
			Reader.Close()
			Throw New ApplicationException("The Field " & exp.Message & " does not exist in table " & Table)
		Catch ex As Exception
			Reader.Close()
			' Rethrowing the same object this way restarts its stack trace at this line. The
			' reader is closed here as well.
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
				' Spaces are removed from both the parameter name and the DirtyFields key. For
				' example, "Order quantity" stages "@param_Orderquantity" and marks
				' DirtyFields("Orderquantity").
				AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
			Next
		Catch ex As Exception
			' Any failure, such as a key that cannot convert to String, propagates with pairs
			' before it already staged.
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills each value of the caller's table from the property whose name is the key with spaces
	''' removed, while the value stays stored under the original key. For example, key "Order
	''' quantity" receives the Orderquantity getter's result. Values come through the getters, so a
	''' set IsAffected makes this throw NoCurrentFreeSchemeException.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Key As String
		Dim MyType As Type
		' The keys are copied first because writing to PropertyTable while enumerating its own
		' Keys would make a Hashtable enumerator throw InvalidOperationException.
		Dim TempHash As New Hashtable
		Dim MyPropertyInfo As PropertyInfo

		Try
			' GetType returns the runtime derived type, so public properties declared in
			' subclasses can be read as well as those here.
			MyType = Me.GetType
			For Each Key In PropertyTable.Keys
				TempHash.Add(Key, PropertyTable(Key))
			Next

			For Each Key In TempHash.Keys
				' GetProperty with no binding flags matches public properties only, and the name
				' match is case-sensitive, so "schemecode" is not found.
				MyPropertyInfo = MyType.GetProperty(Replace(Key, " ", ""))
				If Not MyPropertyInfo Is Nothing Then
					PropertyTable(Key) = MyPropertyInfo.GetValue(Me, Nothing)
				Else
					' Keys processed before the missing one have already been overwritten in the
					' caller's table when this is thrown.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type FreeScheme", Replace(Key, " ", ""), "FreeScheme")
				End If
			Next
		Catch ex As Exception
			' Failures from reflection or from a property getter propagate to the caller with the
			' table partly filled.
			Throw ex
		End Try
	End Sub

	#Region "CHAIN_CODE_1"
    #End Region

End Class
