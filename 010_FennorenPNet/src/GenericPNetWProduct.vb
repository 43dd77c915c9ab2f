' Maps rows of the PNetWProducts table onto an abstract, serializable subclass of GenericWrapper.
' Each typed property reads its m_ field. On write it stores the value, records the property name
' in DirtyFields and puts the value in AssignmentParams under a "p_" key. Reads and writes both
' throw NoCurrentPNetWProductException while IsAffected is true. SetFieldValuesToFieldMembers
' fills the m_ fields from a reader row without touching DirtyFields or AssignmentParams.
' SetProperties and GetProperties work by name through Hashtables: the first writes only to the
' change records, the second reads current values through reflection.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Collections

Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericPNetWProduct
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields for the ten column properties. Until a row is loaded or a setter runs, the
	''' strings hold Nothing and the numbers hold 0. A subclass may assign them directly, which
	''' skips the DirtyFields and AssignmentParams bookkeeping the setters do.
	''' </summary>
	Protected m_SupplierCode As String
	Protected m_Productcode As Integer
	Protected m_ProductName As String
	Protected m_UniversalProductCode As Integer
	Protected m_OrderQuantity As Double
	Protected m_FreeQuantity As Double
	Protected m_DiscountPercentage As Double
	Protected m_DiscountAmount As Double
	Protected m_OfferText As String
	Protected m_Remarks As String

	''' <summary>
	''' Every property here follows this pattern. Getter and setter both throw
	''' NoCurrentPNetWProductException when IsAffected is true. The setter refuses a column that
	''' already has a "p_" entry in ExpressionParams, and it does so before any assignment, so a
	''' refused write changes neither the field nor the two change records.
	''' </summary>
	Public Property [SupplierCode]() As String
		Get
			If Not IsAffected Then
				Return Me.m_SupplierCode
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_SupplierCode") Then
					Throw(New ExpressionFoundException("SupplierCode"))
				End If
				Me.m_SupplierCode = Value
				' The name is both key and value, so setting the property twice leaves one entry.
				' The later value overwrites AssignmentParams("p_SupplierCode"). The setter never
				' compares with the current value, so assigning an unchanged value still marks the
				' column dirty.
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("p_SupplierCode") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	''' <summary>
	''' The spelling Productcode, with a lowercase c, is used for the field, the column, the
	''' DirtyFields key and the "p_" key alike. Because GetProperties looks names up
	''' case-sensitively, callers must pass exactly this spelling.
	''' </summary>
	Public Property [Productcode]() As Integer
		Get
			If Not IsAffected Then
				Return Me.m_Productcode
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Productcode") Then
					Throw(New ExpressionFoundException("Productcode"))
				End If
				Me.m_Productcode = Value
				DirtyFields("Productcode") = "Productcode"
				AssignmentParams("p_Productcode") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [ProductName]() As String
		Get
			If Not IsAffected Then
				Return Me.m_ProductName
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ProductName") Then
					Throw(New ExpressionFoundException("ProductName"))
				End If
				Me.m_ProductName = Value
				DirtyFields("ProductName") = "ProductName"
				AssignmentParams("p_ProductName") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [UniversalProductCode]() As Integer
		Get
			If Not IsAffected Then
				Return Me.m_UniversalProductCode
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_UniversalProductCode") Then
					Throw(New ExpressionFoundException("UniversalProductCode"))
				End If
				Me.m_UniversalProductCode = Value
				DirtyFields("UniversalProductCode") = "UniversalProductCode"
				AssignmentParams("p_UniversalProductCode") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [OrderQuantity]() As Double
		Get
			If Not IsAffected Then
				Return Me.m_OrderQuantity
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_OrderQuantity") Then
					Throw(New ExpressionFoundException("OrderQuantity"))
				End If
				Me.m_OrderQuantity = Value
				DirtyFields("OrderQuantity") = "OrderQuantity"
				AssignmentParams("p_OrderQuantity") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [FreeQuantity]() As Double
		Get
			If Not IsAffected Then
				Return Me.m_FreeQuantity
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_FreeQuantity") Then
					Throw(New ExpressionFoundException("FreeQuantity"))
				End If
				Me.m_FreeQuantity = Value
				DirtyFields("FreeQuantity") = "FreeQuantity"
				AssignmentParams("p_FreeQuantity") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [DiscountPercentage]() As Double
		Get
			If Not IsAffected Then
				Return Me.m_DiscountPercentage
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_DiscountPercentage") Then
					Throw(New ExpressionFoundException("DiscountPercentage"))
				End If
				Me.m_DiscountPercentage = Value
				DirtyFields("DiscountPercentage") = "DiscountPercentage"
				AssignmentParams("p_DiscountPercentage") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [DiscountAmount]() As Double
		Get
			If Not IsAffected Then
				Return Me.m_DiscountAmount
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_DiscountAmount") Then
					Throw(New ExpressionFoundException("DiscountAmount"))
				End If
				Me.m_DiscountAmount = Value
				DirtyFields("DiscountAmount") = "DiscountAmount"
				AssignmentParams("p_DiscountAmount") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [OfferText]() As String
		Get
			If Not IsAffected Then
				Return Me.m_OfferText
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_OfferText") Then
					Throw(New ExpressionFoundException("OfferText"))
				End If
				Me.m_OfferText = Value
				DirtyFields("OfferText") = "OfferText"
				AssignmentParams("p_OfferText") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property

	Public Property [Remarks]() As String
		Get
			If Not IsAffected Then
				Return Me.m_Remarks
			Else
				Throw (New NoCurrentPNetWProductException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Remarks") Then
					Throw(New ExpressionFoundException("Remarks"))
				End If
				Me.m_Remarks = Value
				DirtyFields("Remarks") = "Remarks"
				AssignmentParams("p_Remarks") = Value
			Else
				Throw (New NoCurrentPNetWProductException)
			End If
		End Set
	End Property


	''' <summary>
	''' Transaction defaults to Nothing. Table is assigned after MyBase.New returns, so the base
	''' constructor runs before this table name is in place.
	''' </summary>
	Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing) 
		MyBase.New(Connection, Transaction)
		Me.Table = "PNetWProducts"
	End Sub 

	''' <summary>
	''' Passes the row selection Condition and the locking choice unchanged to the base constructor,
	''' then sets the same table name as the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Me.Table = "PNetWProducts"
	End Sub	

	''' <summary>
	''' Copies each column of the reader's current row into its m_ field, so the caller must already
	''' have moved the reader onto a row. A NULL column leaves the field as it was; on a fresh
	''' instance OrderQuantity stays 0.0 and ProductName stays Nothing. A column missing from the
	''' result makes GetOrdinal throw, and the fields copied before it keep their new values.
	''' DirtyFields and AssignmentParams are not touched, so loaded values do not count as changes.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' NOTE: This method neither closes nor disposes the Reader passed to it				

		Try
			
			'	SupplierCode
			If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) ) Then
				Me.m_SupplierCode  = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If

			'	Productcode
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Productcode")) ) Then
				' CType from Object converts the column value to Integer; a value that cannot be
				' converted throws and ends the copy.
				Me.m_Productcode  = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
			End If

			'	ProductName
			If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductName")) ) Then
				Me.m_ProductName  = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
			End If

			'	UniversalProductCode
			If Not (Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode")) ) Then
				Me.m_UniversalProductCode  = CType(Reader.GetValue(Reader.GetOrdinal("UniversalProductCode")), Integer)
			End If

			'	OrderQuantity
			If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) ) Then
				Me.m_OrderQuantity  = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
			End If

			'	FreeQuantity
			If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity")) ) Then
				Me.m_FreeQuantity  = CType(Reader.GetValue(Reader.GetOrdinal("FreeQuantity")), Double)
			End If

			'	DiscountPercentage
			If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) ) Then
				Me.m_DiscountPercentage  = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
			End If

			'	DiscountAmount
			If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) ) Then
				Me.m_DiscountAmount  = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
			End If

			'	OfferText
			If Not (Reader.IsDBNull(Reader.GetOrdinal("OfferText")) ) Then
				Me.m_OfferText  = CType(Reader.GetValue(Reader.GetOrdinal("OfferText")), String)
			End If

			'	Remarks
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Remarks")) ) Then
				Me.m_Remarks  = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If


		Catch ex As Exception			
			Throw (ex)
		End Try

	End Sub
	
	''' <summary>
	''' Records each key of PropertyTable as a changed column and stores its value, unconverted, as
	''' the matching "p_" parameter. The m_ fields are not updated, and neither the IsAffected check
	''' nor the ExpressionParams check of the setters is applied, so the getters keep returning the
	''' earlier values.
	''' </summary>
	Public Sub SetProperties( PropertyTable As Hashtable )
		Try
		For Each PropertyName As String in PropertyTable.Keys
			' Add the Name of the modified property to the Dirty Field Hash
			DirtyFields(PropertyName) = "" & PropertyName & ""
			' Spaces are stripped only from the parameter key. A key "Product Name" gives
			' DirtyFields("Product Name") but AssignmentParams("p_ProductName").
			AssignmentParams( "p_" + Replace(PropertyName.ToString()," ","") ) = PropertyTable(PropertyName)
		Next
			
		Catch ex As Exception			
			Throw (ex)
		End Try
	End Sub


	''' <summary>
	''' Replaces each value in PropertyTable with the current value of the property whose name is
	''' the key with spaces removed, and the keys stay as supplied. For example, the key "Order
	''' Quantity" receives OrderQuantity's value under "Order Quantity". The lookup is
	''' case-sensitive. Each read goes through the property getter, so while IsAffected is true it
	''' throws NoCurrentPNetWProductException.
	''' </summary>
	Public Sub GetProperties( ByRef PropertyTable as Hashtable )
		Dim FoundPropertyTable as New Hashtable()
		Dim EnumeratorObj as IEnumerator
		Dim PropertyName As String 
		Dim PInfo As System.Reflection.PropertyInfo
		Dim ObjType As System.Type
		Try	
		
			ObjType = Me.GetType()
			
			' First copy all the properties that the user supplied into the 
			' found PropertyTable
			EnumeratorObj = PropertyTable.Keys.GetEnumerator()
			
			' The keys are copied first because assigning to PropertyTable while enumerating its
			' own Keys would invalidate that enumerator. The copy is enumerated instead while the
			' original is written.
			While (EnumeratorObj.MoveNext())
			
				PropertyName = EnumeratorObj.Current
				' Add cannot meet a duplicate here, since the keys come from another Hashtable.
				FoundPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
			End While

			' call the get on every property that the customer wanted and replace
			' the Original PropertyTable with the list of values that we got from
			' reflection.

			EnumeratorObj = FoundPropertyTable.Keys.GetEnumerator()
			While (EnumeratorObj.MoveNext())
				
				PropertyName = EnumeratorObj.Current
				' Use reflection to get the PropertyInfo object that will 
				' give us the property value. Spaces are removed from the name
				' so that reflection can locate the property.

				PInfo = ObjType.GetProperty(Replace(PropertyName," ",""))	
				If Not PInfo Is Nothing Then
					PropertyTable(PropertyName) = PInfo.GetValue(Me, Nothing)
				Else
					' A key that matches no public property stops the walk at that point, and the
					' keys handled before it are already updated. The names in the exception have
					' their spaces removed, matching what was looked up.
					Throw (New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type PNetWProduct", Replace(PropertyName, " ", ""), "PNetWProduct"))
				End If
			End While
		Catch ex As Exception			
			Throw (ex)
		End Try
	End Sub


End Class 
