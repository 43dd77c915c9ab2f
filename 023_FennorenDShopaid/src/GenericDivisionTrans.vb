<Serializable()> Public MustInherit Class GenericDivisionTrans 

	Inherits Fennoren.GenericWrapper 
	Private m_DivisionCode As String
	Private m_Manufacturercode As String
	Private m_MonthOfStatistics As Date
	Private m_Salevaluetoday As Double
	Private m_Salevaluepreviousday As Double
	Private m_Salevaluepreviousmonth As Double
	Private m_SalesTaxcollectedtoday As Double
	Private m_SalesTaxcollecteduptopreviousday As Double
	Private m_SalesTaxcollecteduptopreviousmonth As Double
	Private m_Costofsale As Double
	Private m_Purchasevaluetoday As Double
	Private m_Purchasevaluepreviousday As Double
	Private m_Purchasevaluepreviousmonth As Double
	Private m_PurchaseTaxcollectedtoday As Double
	Private m_PurchaseTaxcollecteduptopreviousday As Double
	Private m_PurchaseTaxcollecteduptopreviousmonth As Double
	Public Property DivisionCode() as String
		Get
			' As in every property here, any read or write throws NoCurrentDivisionTransException
			' while IsAffected is True.
			If Isaffected = False Then
				Return m_DivisionCode
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As String)		
			If isAffected = False then
				' Refuses a plain value when ExpressionParams already holds "@param_DivisionCode".
				' AssignmentParams below uses the same key spelling, and SetProperties builds
				' identical keys from the table's key names.
				If ExpressionParams.ContainsKey("@param_DivisionCode") Then
					Throw New Fennoren.ExpressionFoundException("DivisionCode")
				Else
					m_DivisionCode = Value
					DirtyFields("DivisionCode") = "DivisionCode"
					AssignmentParams("@param_DivisionCode") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	''' <summary>
	''' The lowercase "c" in Manufacturercode is part of the property, the field, the DirtyFields
	''' entry, the parameter key and the reader column. All of them must keep it, because
	''' SetFieldMember and GetProperties match names case-sensitively.
	''' </summary>
	Public Property Manufacturercode() as String
		Get
			If Isaffected = False Then
				Return m_Manufacturercode
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As String)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Manufacturercode") Then
					Throw New Fennoren.ExpressionFoundException("Manufacturercode")
				Else
					m_Manufacturercode = Value
					DirtyFields("Manufacturercode") = "Manufacturercode"
					AssignmentParams("@param_Manufacturercode") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	''' <summary>
	''' If this column is NULL in the reader and never set, the value stays at Date.MinValue, the
	''' default for Date.
	''' </summary>
	Public Property MonthOfStatistics() as Date
		Get
			If Isaffected = False Then
				Return m_MonthOfStatistics
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Date)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
					Throw New Fennoren.ExpressionFoundException("MonthOfStatistics")
				Else
					m_MonthOfStatistics = Value
					DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
					AssignmentParams("@param_MonthOfStatistics") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	''' <summary>
	''' The thirteen Double properties from here on use the same guard and bookkeeping. A column
	''' that is NULL or never loaded leaves its value at 0.
	''' </summary>
	Public Property Salevaluetoday() as Double
		Get
			If Isaffected = False Then
				Return m_Salevaluetoday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Salevaluetoday") Then
					Throw New Fennoren.ExpressionFoundException("Salevaluetoday")
				Else
					m_Salevaluetoday = Value
					DirtyFields("Salevaluetoday") = "Salevaluetoday"
					AssignmentParams("@param_Salevaluetoday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Salevaluepreviousday() as Double
		Get
			If Isaffected = False Then
				Return m_Salevaluepreviousday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Salevaluepreviousday") Then
					Throw New Fennoren.ExpressionFoundException("Salevaluepreviousday")
				Else
					m_Salevaluepreviousday = Value
					DirtyFields("Salevaluepreviousday") = "Salevaluepreviousday"
					AssignmentParams("@param_Salevaluepreviousday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Salevaluepreviousmonth() as Double
		Get
			If Isaffected = False Then
				Return m_Salevaluepreviousmonth
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Salevaluepreviousmonth") Then
					Throw New Fennoren.ExpressionFoundException("Salevaluepreviousmonth")
				Else
					m_Salevaluepreviousmonth = Value
					DirtyFields("Salevaluepreviousmonth") = "Salevaluepreviousmonth"
					AssignmentParams("@param_Salevaluepreviousmonth") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property SalesTaxcollectedtoday() as Double
		Get
			If Isaffected = False Then
				Return m_SalesTaxcollectedtoday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_SalesTaxcollectedtoday") Then
					Throw New Fennoren.ExpressionFoundException("SalesTaxcollectedtoday")
				Else
					m_SalesTaxcollectedtoday = Value
					DirtyFields("SalesTaxcollectedtoday") = "SalesTaxcollectedtoday"
					AssignmentParams("@param_SalesTaxcollectedtoday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property SalesTaxcollecteduptopreviousday() as Double
		Get
			If Isaffected = False Then
				Return m_SalesTaxcollecteduptopreviousday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_SalesTaxcollecteduptopreviousday") Then
					Throw New Fennoren.ExpressionFoundException("SalesTaxcollecteduptopreviousday")
				Else
					m_SalesTaxcollecteduptopreviousday = Value
					DirtyFields("SalesTaxcollecteduptopreviousday") = "SalesTaxcollecteduptopreviousday"
					AssignmentParams("@param_SalesTaxcollecteduptopreviousday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property SalesTaxcollecteduptopreviousmonth() as Double
		Get
			If Isaffected = False Then
				Return m_SalesTaxcollecteduptopreviousmonth
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_SalesTaxcollecteduptopreviousmonth") Then
					Throw New Fennoren.ExpressionFoundException("SalesTaxcollecteduptopreviousmonth")
				Else
					m_SalesTaxcollecteduptopreviousmonth = Value
					DirtyFields("SalesTaxcollecteduptopreviousmonth") = "SalesTaxcollecteduptopreviousmonth"
					AssignmentParams("@param_SalesTaxcollecteduptopreviousmonth") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Costofsale() as Double
		Get
			If Isaffected = False Then
				Return m_Costofsale
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Costofsale") Then
					Throw New Fennoren.ExpressionFoundException("Costofsale")
				Else
					m_Costofsale = Value
					DirtyFields("Costofsale") = "Costofsale"
					AssignmentParams("@param_Costofsale") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Purchasevaluetoday() as Double
		Get
			If Isaffected = False Then
				Return m_Purchasevaluetoday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Purchasevaluetoday") Then
					Throw New Fennoren.ExpressionFoundException("Purchasevaluetoday")
				Else
					m_Purchasevaluetoday = Value
					DirtyFields("Purchasevaluetoday") = "Purchasevaluetoday"
					AssignmentParams("@param_Purchasevaluetoday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Purchasevaluepreviousday() as Double
		Get
			If Isaffected = False Then
				Return m_Purchasevaluepreviousday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Purchasevaluepreviousday") Then
					Throw New Fennoren.ExpressionFoundException("Purchasevaluepreviousday")
				Else
					m_Purchasevaluepreviousday = Value
					DirtyFields("Purchasevaluepreviousday") = "Purchasevaluepreviousday"
					AssignmentParams("@param_Purchasevaluepreviousday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property Purchasevaluepreviousmonth() as Double
		Get
			If Isaffected = False Then
				Return m_Purchasevaluepreviousmonth
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_Purchasevaluepreviousmonth") Then
					Throw New Fennoren.ExpressionFoundException("Purchasevaluepreviousmonth")
				Else
					m_Purchasevaluepreviousmonth = Value
					DirtyFields("Purchasevaluepreviousmonth") = "Purchasevaluepreviousmonth"
					AssignmentParams("@param_Purchasevaluepreviousmonth") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property PurchaseTaxcollectedtoday() as Double
		Get
			If Isaffected = False Then
				Return m_PurchaseTaxcollectedtoday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxcollectedtoday") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxcollectedtoday")
				Else
					m_PurchaseTaxcollectedtoday = Value
					DirtyFields("PurchaseTaxcollectedtoday") = "PurchaseTaxcollectedtoday"
					AssignmentParams("@param_PurchaseTaxcollectedtoday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property PurchaseTaxcollecteduptopreviousday() as Double
		Get
			If Isaffected = False Then
				Return m_PurchaseTaxcollecteduptopreviousday
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxcollecteduptopreviousday") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxcollecteduptopreviousday")
				Else
					m_PurchaseTaxcollecteduptopreviousday = Value
					DirtyFields("PurchaseTaxcollecteduptopreviousday") = "PurchaseTaxcollecteduptopreviousday"
					AssignmentParams("@param_PurchaseTaxcollecteduptopreviousday") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	Public Property PurchaseTaxcollecteduptopreviousmonth() as Double
		Get
			If Isaffected = False Then
				Return m_PurchaseTaxcollecteduptopreviousmonth
			else
				Throw New NoCurrentDivisionTransException
			End If
		End get
 
		Set(ByVal Value As Double)		
			If isAffected = False then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxcollecteduptopreviousmonth") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxcollecteduptopreviousmonth")
				Else
					m_PurchaseTaxcollecteduptopreviousmonth = Value
					DirtyFields("PurchaseTaxcollecteduptopreviousmonth") = "PurchaseTaxcollecteduptopreviousmonth"
					AssignmentParams("@param_PurchaseTaxcollecteduptopreviousmonth") = Value
				End If
			Else
				Throw New NoCurrentDivisionTransException
			End If

		End set
	End Property

	''' <summary>
	''' Table is set after GenericWrapper's constructor returns, and the missing-column message in
	''' SetFieldValuesToFieldMembers depends on it.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "DivisionTrans"
	End sub

	''' <summary>
	''' The condition, transaction and lock flag go to the base unchanged; this overload differs
	''' from the other only in what it passes up.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction,IsLockRequired)
		Table = "DivisionTrans"
	End sub


	''' <summary>
	''' Loads a reader row straight into the backing fields and bypasses the setters, so nothing
	''' becomes dirty and no guard runs. Each column is looked up twice by GetOrdinal, and a NULL
	''' leaves its field untouched. GetValue's Object result is converted implicitly, so a Decimal
	''' column fills a Double field, while an unconvertible value throws into the general handler.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))=False Then
				m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode"))=False Then
				m_Manufacturercode = Reader.GetValue(Reader.GetOrdinal("Manufacturercode"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics"))=False Then
				m_MonthOfStatistics = Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Salevaluetoday"))=False Then
				m_Salevaluetoday = Reader.GetValue(Reader.GetOrdinal("Salevaluetoday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousday"))=False Then
				m_Salevaluepreviousday = Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousmonth"))=False Then
				m_Salevaluepreviousmonth = Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousmonth"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollectedtoday"))=False Then
				m_SalesTaxcollectedtoday = Reader.GetValue(Reader.GetOrdinal("SalesTaxcollectedtoday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollecteduptopreviousday"))=False Then
				m_SalesTaxcollecteduptopreviousday = Reader.GetValue(Reader.GetOrdinal("SalesTaxcollecteduptopreviousday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollecteduptopreviousmonth"))=False Then
				m_SalesTaxcollecteduptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("SalesTaxcollecteduptopreviousmonth"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Costofsale"))=False Then
				m_Costofsale = Reader.GetValue(Reader.GetOrdinal("Costofsale"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluetoday"))=False Then
				m_Purchasevaluetoday = Reader.GetValue(Reader.GetOrdinal("Purchasevaluetoday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluepreviousday"))=False Then
				m_Purchasevaluepreviousday = Reader.GetValue(Reader.GetOrdinal("Purchasevaluepreviousday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluepreviousmonth"))=False Then
				m_Purchasevaluepreviousmonth = Reader.GetValue(Reader.GetOrdinal("Purchasevaluepreviousmonth"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollectedtoday"))=False Then
				m_PurchaseTaxcollectedtoday = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollectedtoday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousday"))=False Then
				m_PurchaseTaxcollecteduptopreviousday = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousday"))
			End If

			If Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousmonth"))=False Then
				m_PurchaseTaxcollecteduptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousmonth"))
			End If


		Catch ex As IndexOutOfRangeException
			' An absent column makes GetOrdinal throw IndexOutOfRangeException. The reader is
			' closed first, and the exception's message is then embedded in an
			' ApplicationException naming Table.
			Reader.Close
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Other failures, such as an invalid cast, also close the reader before propagating.
			Reader.Close
			Throw ex
		End Try
	End Sub
	
	Public Sub SetProperties(PropertyTable As Hashtable)
		Dim Column as String
		Try
			' If an exception occurs part way through, the keys already processed stay recorded in
			' DirtyFields and AssignmentParams; nothing is undone.
			For Each Column In PropertyTable.keys
				' The dirty entry is the key with its spaces removed, as for the parameter name
				' below; concatenating empty strings changes nothing further.
				DirtyFields(Replace(Column.ToString," ",""))  = "" & Replace(Column.ToString," ","") & ""
				AssignmentParams("@param_" & Replace(Column.ToString," ","")) = PropertyTable.Item(Column)
				' The parameter keeps the raw value even when SetFieldMember declines it, so the
				' field and the parameter can differ. For example, passing Integer 5 for
				' "Salevaluetoday" sets AssignmentParams but leaves m_Salevaluetoday unchanged.
				SetFieldMember(Replace(Column.ToString," ",""), PropertyTable.Item(Column))
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Finds the private backing field named "m_" &amp; Name by reflection. The lookup runs against
	''' GetType(GenericDivisionTrans) rather than Me.GetType, because private fields declared here
	''' are not returned when searching a derived type. The match is case-sensitive, so
	''' "ManufacturerCode" finds nothing.
	''' </summary>
	Private Sub SetFieldMember(ByVal Name As String, ByVal Value As Object)
		Dim Field As System.Reflection.FieldInfo = GetType(GenericDivisionTrans).GetField("m_" & Name, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
		' Unknown names and values of the wrong runtime type are skipped without error, and no
		' conversion is attempted. A boxed Integer for a Double field, or Nothing for any field,
		' leaves the field as it was.
		If Field Is Nothing OrElse Not Field.FieldType.IsInstanceOfType(Value) Then Return
		Field.SetValue(Me, Value)
	End Sub

	''' <summary>
	''' Fills in values for the keys the caller supplies. For each key, spaces are stripped and the
	''' public property of that name is found on the runtime type, which may be a derived class. The
	''' getter's result is written back under the original key, spaces included. Getters run through
	''' reflection, so an IsAffected failure reaches the caller wrapped in a
	''' TargetInvocationException.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Column As String
		Dim PropInfo as System.Reflection.PropertyInfo
		Dim MyType as System.Type
		Dim PassedProperties as new HashTable 
		Try			
			MyType = Me.GetType

			' The keys are copied into PassedProperties first because writing PropertyTable's
			' items while enumerating its own Keys invalidates the enumerator and throws
			' InvalidOperationException.
			For Each Column In PropertyTable.keys
				passedProperties.add(Column,PropertyTable.Item(Column))
			Next 
			For Each Column In PassedProperties.Keys
				' The lookup is exact and case-sensitive. For example, "Cost of Sale" becomes
				' "CostofSale" and fails to match Costofsale.
				PropInfo = MyType.GetProperty(Replace(Column, " ",""))
				If PropInfo IsNot Nothing Then
					PropertyTable.Item(Column) = PropInfo.GetValue(me,Nothing)
				Else
					' An unknown name stops the loop. Entries already processed keep their new
					' values, and the rest keep what the caller passed in.
					Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(Column, " ","") & " in type DivisionTrans",Replace(Column, " ",""),"DivisionTrans")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
End Class 
