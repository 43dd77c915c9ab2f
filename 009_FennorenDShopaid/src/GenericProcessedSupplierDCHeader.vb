' Maps one row of the ProcessedSupplierDCHeader table onto typed fields, building on
' GenericWrapper for the connection, the transaction and change tracking. Rows come in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the private fields.
' Callers then read or change values through the properties. Every getter and setter first checks
' the inherited IsAffected flag and throws NoCurrentProcessedSupplierDCHeaderException while it is
' True. A setter refuses a column that already has an entry in ExpressionParams. Otherwise it
' records the new value in the shared DirtyFields and AssignmentParams collections, keyed by the
' column name and by "@param_" plus that name.
Imports Fennoren

''' <summary>
''' Marked serializable so instances and their field values can pass through .NET serialization; the
''' GenericWrapper base must also be serializable for that to succeed.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProcessedSupplierDCHeader
	Inherits GenericWrapper
	' Fields 
	Private m_ID as Integer
	Private m_DCNumber as Integer
	''' <summary>
	''' Date here and DateTime on the properties are the same .NET type, so no conversion happens
	''' between field and property.
	''' </summary>
	Private m_DCDate as Date
	''' <summary>
	''' DCTime is kept as a full Date value separate from DCDate, and the reader fills each from its
	''' own column.
	''' </summary>
	Private m_DCTime as Date
	Private m_GrnNumber as Integer
	Private m_GrnDate as Date
	Private m_RefNumber as String
	Private m_SupplierCode as String
	Private m_TotalItems as Integer
	''' <summary>
	''' The quantity and amount fields are Double, so whatever numeric type a column returns is
	''' converted to binary floating point when loaded.
	''' </summary>
	Private m_TotalQuantity as Double
	Private m_GrossAmt as Double
	Private m_TaxAmt as Double
	Private m_NetAmt as Double
	Private m_SeriesName as String
	''' <summary>
	''' Byte limits these IDs to 0 through 255; a larger column value makes the CType in the reader
	''' loop throw OverflowException.
	''' </summary>
	Private m_SeriesTransID as Byte
	Private m_UserName as String
	Private m_TerminalNo as Integer
	Private m_InvoiceSeriesName as String
	Private m_InvoiceSeriesTransID as Byte
	Private m_TransNo as String
	
	
	' Properties 
	Public Property ID() as Integer
		Get
			' Reads are blocked while IsAffected is True, and the stored value is returned only
			' when it is False; the same guard opens every getter below.
			If Not IsAffected Then
				Return m_ID
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Integer)
			' The checks run in order: IsAffected first, then ExpressionParams, and the field
			' changes only after both pass, so a rejected assignment leaves m_ID, DirtyFields and
			' AssignmentParams untouched.
			If Not IsAffected then
				' A column that already has an entry under the "@param_ID" key in ExpressionParams
				' cannot also take a plain value; the exception carries the property name.
				If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
				m_ID = value
				' DirtyFields is written by key, so setting ID twice writes the same entry again
				' rather than adding a second one.
				DirtyFields("ID") = "ID"
				' The parameter key is the property name with an "@param_" prefix in every setter,
				' which lets the ContainsKey check above match ExpressionParams and
				' AssignmentParams by one key.
				AssignmentParams("@param_ID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property DCNumber() as Integer
		Get
			If Not IsAffected Then
				Return m_DCNumber
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Integer)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_DCNumber") Then Throw New ExpressionFoundException("DCNumber")
				m_DCNumber = value
				DirtyFields("DCNumber") = "DCNumber"
				AssignmentParams("@param_DCNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property DCDate() as DateTime
		Get
			If Not IsAffected Then
				Return m_DCDate
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As DateTime)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_DCDate") Then Throw New ExpressionFoundException("DCDate")
				m_DCDate = value
				DirtyFields("DCDate") = "DCDate"
				AssignmentParams("@param_DCDate") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property DCTime() as DateTime
		Get
			If Not IsAffected Then
				Return m_DCTime
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As DateTime)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_DCTime") Then Throw New ExpressionFoundException("DCTime")
				m_DCTime = value
				DirtyFields("DCTime") = "DCTime"
				AssignmentParams("@param_DCTime") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	''' <summary>
	''' GrnNumber and GrnDate are stored independently of DCNumber and DCDate; nothing in this class
	''' links or checks them against each other.
	''' </summary>
	Public Property GrnNumber() as Integer
		Get
			If Not IsAffected Then
				Return m_GrnNumber
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Integer)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_GrnNumber") Then Throw New ExpressionFoundException("GrnNumber")
				m_GrnNumber = value
				DirtyFields("GrnNumber") = "GrnNumber"
				AssignmentParams("@param_GrnNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property GrnDate() as DateTime
		Get
			If Not IsAffected Then
				Return m_GrnDate
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As DateTime)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_GrnDate") Then Throw New ExpressionFoundException("GrnDate")
				m_GrnDate = value
				DirtyFields("GrnDate") = "GrnDate"
				AssignmentParams("@param_GrnDate") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	''' <summary>
	''' Strings, Nothing included, are stored exactly as given, with no trimming or length check.
	''' </summary>
	Public Property RefNumber() as String
		Get
			If Not IsAffected Then
				Return m_RefNumber
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_RefNumber") Then Throw New ExpressionFoundException("RefNumber")
				m_RefNumber = value
				DirtyFields("RefNumber") = "RefNumber"
				AssignmentParams("@param_RefNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property SupplierCode() as String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
				m_SupplierCode = value
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("@param_SupplierCode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	''' <summary>
	''' TotalItems is set on its own; nothing here counts items or compares it with TotalQuantity.
	''' </summary>
	Public Property TotalItems() as Integer
		Get
			If Not IsAffected Then
				Return m_TotalItems
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Integer)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
				m_TotalItems = value
				DirtyFields("TotalItems") = "TotalItems"
				AssignmentParams("@param_TotalItems") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property TotalQuantity() as Double
		Get
			If Not IsAffected Then
				Return m_TotalQuantity
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Double)
			' Example: with IsAffected False and no "@param_TotalQuantity" key in
			' ExpressionParams, assigning 3.5 sets m_TotalQuantity to 3.5,
			' DirtyFields("TotalQuantity") to "TotalQuantity" and
			' AssignmentParams("@param_TotalQuantity") to 3.5.
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_TotalQuantity") Then Throw New ExpressionFoundException("TotalQuantity")
				m_TotalQuantity = value
				DirtyFields("TotalQuantity") = "TotalQuantity"
				AssignmentParams("@param_TotalQuantity") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property GrossAmt() as Double
		Get
			If Not IsAffected Then
				Return m_GrossAmt
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Double)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_GrossAmt") Then Throw New ExpressionFoundException("GrossAmt")
				m_GrossAmt = value
				DirtyFields("GrossAmt") = "GrossAmt"
				AssignmentParams("@param_GrossAmt") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property TaxAmt() as Double
		Get
			If Not IsAffected Then
				Return m_TaxAmt
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Double)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_TaxAmt") Then Throw New ExpressionFoundException("TaxAmt")
				m_TaxAmt = value
				DirtyFields("TaxAmt") = "TaxAmt"
				AssignmentParams("@param_TaxAmt") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	''' <summary>
	''' NetAmt is stored as given; nothing here derives it from GrossAmt and TaxAmt, so callers keep
	''' those three consistent themselves.
	''' </summary>
	Public Property NetAmt() as Double
		Get
			If Not IsAffected Then
				Return m_NetAmt
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Double)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_NetAmt") Then Throw New ExpressionFoundException("NetAmt")
				m_NetAmt = value
				DirtyFields("NetAmt") = "NetAmt"
				AssignmentParams("@param_NetAmt") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property SeriesName() as String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
				m_SeriesName = value
				DirtyFields("SeriesName") = "SeriesName"
				AssignmentParams("@param_SeriesName") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	''' <summary>
	''' The Byte parameter type bounds the accepted value to 0 through 255 before the setter body
	''' runs.
	''' </summary>
	Public Property SeriesTransID() as Byte
		Get
			If Not IsAffected Then
				Return m_SeriesTransID
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Byte)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
				m_SeriesTransID = value
				DirtyFields("SeriesTransID") = "SeriesTransID"
				AssignmentParams("@param_SeriesTransID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property UserName() as String
		Get
			If Not IsAffected Then
				Return m_UserName
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
				m_UserName = value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property TerminalNo() as Integer
		Get
			If Not IsAffected Then
				Return m_TerminalNo
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Integer)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_TerminalNo") Then Throw New ExpressionFoundException("TerminalNo")
				m_TerminalNo = value
				DirtyFields("TerminalNo") = "TerminalNo"
				AssignmentParams("@param_TerminalNo") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property InvoiceSeriesName() as String
		Get
			If Not IsAffected Then
				Return m_InvoiceSeriesName
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesName") Then Throw New ExpressionFoundException("InvoiceSeriesName")
				m_InvoiceSeriesName = value
				DirtyFields("InvoiceSeriesName") = "InvoiceSeriesName"
				AssignmentParams("@param_InvoiceSeriesName") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property InvoiceSeriesTransID() as Byte
		Get
			If Not IsAffected Then
				Return m_InvoiceSeriesTransID
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As Byte)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesTransID") Then Throw New ExpressionFoundException("InvoiceSeriesTransID")
				m_InvoiceSeriesTransID = value
				DirtyFields("InvoiceSeriesTransID") = "InvoiceSeriesTransID"
				AssignmentParams("@param_InvoiceSeriesTransID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	Public Property TransNo() as String
		Get
			If Not IsAffected Then
				Return m_TransNo
			End If
			Throw New NoCurrentProcessedSupplierDCHeaderException
		End Get
		Set(value As String)
			If Not IsAffected then
				If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				' As in every setter, the value itself is not validated; only the IsAffected and
				' expression checks can reject an assignment.
				m_TransNo = value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = value
			Else
				Throw New NoCurrentProcessedSupplierDCHeaderException
			End If
		End Set
		
	End Property
	
	' Constructors 
	Protected Sub New (Connection as IDbConnection, Optional Transaction as IDbTransaction = Nothing)
		' VB requires MyBase.New to run first in a constructor, and Table is set immediately after
		' it, so from then on the inherited Table holds this table's name.
		MyBase.New(Connection, Transaction)
		MyBase.Table = "ProcessedSupplierDCHeader"
	End Sub 
	
	''' <summary>
	''' Condition, Transaction and IsLockRequired pass to the base unchanged; IsLockRequired
	''' defaults to False and Transaction to Nothing when omitted.
	''' </summary>
	Protected Sub New (Condition as String, Connection as IDbConnection, Optional Transaction as IDbTransaction = Nothing, Optional IsLockRequired as Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "ProcessedSupplierDCHeader"
	End Sub 
	
	' Methods 
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as IDataReader)
		' Fields are written directly rather than through the properties, so loading skips the
		' IsAffected and ExpressionParams checks and adds nothing to DirtyFields or
		' AssignmentParams.
		Try
		' GetOrdinal looks up each column by name, so the reader must contain every column read
		' below, or the lookup throws; a NULL column leaves its field unchanged.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
			' CType converts the boxed value: a column returning the Long 42 becomes the Integer
			' 42, while a value outside the Integer range throws OverflowException.
			m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
			m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
			' The column must yield a value CType can turn into a Date; a DateTime value passes
			' through unchanged.
			m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
			m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
			m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
			m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then
			m_RefNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefNumber")), String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
			m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
			m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
			' A numeric column of another type, such as the Decimal 12.75, is converted here to
			' the Double 12.75.
			m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmt")) Then
			m_GrossAmt = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmt")), Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmt")) Then
			m_TaxAmt = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmt")), Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetAmt")) Then
			m_NetAmt = CType(Reader.GetValue(Reader.GetOrdinal("NetAmt")), Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
			m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
			' A value above 255 throws OverflowException here, and that exception leaves this
			' method.
			m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
			m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
			m_TerminalNo = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNo")), Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesName")) Then
			m_InvoiceSeriesName = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesName")), String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesTransID")) Then
			m_InvoiceSeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesTransID")), Byte)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
			m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
		End If
		Catch E As Exception
			' Any exception from the lookups or conversions goes on to the caller. Fields assigned
			' before the failing column keep their new values, and later ones keep their old
			' values.
			Throw E
		End Try
	End Sub  
	
End Class 
