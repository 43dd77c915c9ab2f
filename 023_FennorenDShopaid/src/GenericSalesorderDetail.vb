<Serializable()> Public MustInherit Class GenericSalesorderDetail
	Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Each m_ field backs the property of the same name. SetFieldValuesToFieldMembers writes these
	''' fields directly, so loaded values are never marked dirty. On a new object a field keeps its
	''' type default until a load or a setter changes it: Nothing for strings, 0 for numbers,
	''' DateTime.MinValue for dates.
	''' </summary>
	Private m_OrderNumber As String
	Private m_DivisionCode As String
	Private m_ProductCode As System.Int32
	Private m_Qty As Double
	Private m_BatchCode As System.Int32
	Private m_Rate As Double
	Private m_SaleTaxCode As String
	Private m_Status As System.Int32
	Private m_BatchDescription As String
	Private m_TaxAmount As Double
	Private m_TransactionAmount As Double
	Private m_MRP As Double
	Private m_FreeQty As Double
	Private m_DiscAmt As Double
	Private m_DiscPer As Double
	Private m_OrderDate As System.DateTime
	Private m_AttributeId As System.Int32
	Private m_AttributeValue As System.Int32
	Private m_AttributeValues As String
	Private m_Id As System.Int32
	Private m_PrintCount As System.Int32
    Private m_ModifierID As System.Int32
    Private m_ActionCode As System.Int32
	Private m_ModifierName As String
    Private m_TableStatus As System.Int32
    Private m_OrginalKOTDatetime As System.DateTime
    Private m_OrginalKOTNumber As String
	Private m_Length As Double
	Private m_Breadth As Double
	Private m_NoOfPiecies As Double
	Private m_Remarks As String

    ''' <summary>
    ''' Every property below follows this pattern, with only the field, the type and the key names
    ''' changing. A new column needs a field, a property of this shape, and a matching block in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            ' The single-line If with a continued Else returns the field only while IsAffected is
            ' False. Otherwise it throws, so even a read fails in that state.
            If Not (IsAffected) Then Return m_OrderNumber Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            ' The IsAffected check comes first. While the flag is set, a write changes nothing and
            ' throws the same exception as the getter.
            If Not (IsAffected) Then
                ' If an expression is already registered under this parameter key, the Throw ends
                ' the setter before the field or the tracking collections change. A plain value
                ' and an expression therefore cannot both be held for one column.
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then Throw New Fennoren.ExpressionFoundException("OrderNumber") Else
                ' Storing the value in the field keeps the getter in step with the pending
                ' assignment made two lines below.
                m_OrderNumber = Value
                ' DirtyFields is keyed and valued by the column name. Setting the same property
                ' twice overwrites the entry rather than adding a second one.
                DirtyFields("OrderNumber") = "OrderNumber"
                ' The value goes in under "@param_" plus the column name, with the indexer
                ' replacing any earlier value. After Qty = 2 and then Qty = 5, "@param_Qty" holds
                ' 5.
                AssignmentParams.Item("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not (IsAffected) Then Return m_DivisionCode Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New Fennoren.ExpressionFoundException("DivisionCode") Else
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' As an Int32 property, ProductCode's getter returns 0 when no load or assignment has set it.
    ''' The loader converts the column value to Int32, so a database value outside the Int32 range
    ''' makes the load fail.
    ''' </summary>
    Public Property ProductCode() As System.Int32
        Get
            If Not (IsAffected) Then Return m_ProductCode Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New Fennoren.ExpressionFoundException("ProductCode") Else
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Qty and the other Double properties take whatever numeric type the column returns, converted
    ''' to Double in the loader. A NULL column leaves the previous value, 0 on a new object.
    ''' </summary>
    Public Property Qty() As Double
        Get
            If Not (IsAffected) Then Return m_Qty Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Qty") Then Throw New Fennoren.ExpressionFoundException("Qty") Else
                m_Qty = Value
                DirtyFields("Qty") = "Qty"
                AssignmentParams.Item("@param_Qty") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property BatchCode() As System.Int32
        Get
            If Not (IsAffected) Then Return m_BatchCode Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New Fennoren.ExpressionFoundException("BatchCode") Else
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams.Item("@param_BatchCode") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property Rate() As Double
        Get
            If Not (IsAffected) Then Return m_Rate Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Rate") Then Throw New Fennoren.ExpressionFoundException("Rate") Else
                m_Rate = Value
                DirtyFields("Rate") = "Rate"
                AssignmentParams.Item("@param_Rate") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property SaleTaxCode() As String
        Get
            If Not (IsAffected) Then Return m_SaleTaxCode Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleTaxCode") Then Throw New Fennoren.ExpressionFoundException("SaleTaxCode") Else
                m_SaleTaxCode = Value
                DirtyFields("SaleTaxCode") = "SaleTaxCode"
                AssignmentParams.Item("@param_SaleTaxCode") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property Status() As System.Int32
        Get
            If Not (IsAffected) Then Return m_Status Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Status") Then Throw New Fennoren.ExpressionFoundException("Status") Else
                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams.Item("@param_Status") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Not (IsAffected) Then Return m_BatchDescription Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New Fennoren.ExpressionFoundException("BatchDescription") Else
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams.Item("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            If Not (IsAffected) Then Return m_TaxAmount Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New Fennoren.ExpressionFoundException("TaxAmount") Else
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams.Item("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property TransactionAmount() As Double
        Get
            If Not (IsAffected) Then Return m_TransactionAmount Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransactionAmount") Then Throw New Fennoren.ExpressionFoundException("TransactionAmount") Else
                m_TransactionAmount = Value
                DirtyFields("TransactionAmount") = "TransactionAmount"
                AssignmentParams.Item("@param_TransactionAmount") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If Not (IsAffected) Then Return m_MRP Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New Fennoren.ExpressionFoundException("MRP") Else
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property FreeQty() As Double
        Get
            If Not (IsAffected) Then Return m_FreeQty Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New Fennoren.ExpressionFoundException("FreeQty") Else
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams.Item("@param_FreeQty") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property DiscAmt() As Double
        Get
            If Not (IsAffected) Then Return m_DiscAmt Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New Fennoren.ExpressionFoundException("DiscAmt") Else
                m_DiscAmt = Value
                DirtyFields("DiscAmt") = "DiscAmt"
                AssignmentParams.Item("@param_DiscAmt") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property DiscPer() As Double
        Get
            If Not (IsAffected) Then Return m_DiscPer Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New Fennoren.ExpressionFoundException("DiscPer") Else
                m_DiscPer = Value
                DirtyFields("DiscPer") = "DiscPer"
                AssignmentParams.Item("@param_DiscPer") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the OrderDate column is NULL, a freshly built object's getter returns
    ''' DateTime.MinValue, because the loader then skips the field.
    ''' </summary>
    Public Property OrderDate() As System.DateTime
        Get
            If Not (IsAffected) Then Return m_OrderDate Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then Throw New Fennoren.ExpressionFoundException("OrderDate") Else
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams.Item("@param_OrderDate") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property AttributeId() As System.Int32
        Get
            If Not (IsAffected) Then Return m_AttributeId Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AttributeId") Then Throw New Fennoren.ExpressionFoundException("AttributeId") Else
                m_AttributeId = Value
                DirtyFields("AttributeId") = "AttributeId"
                AssignmentParams.Item("@param_AttributeId") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property AttributeValue() As System.Int32
        Get
            If Not (IsAffected) Then Return m_AttributeValue Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AttributeValue") Then Throw New Fennoren.ExpressionFoundException("AttributeValue") Else
                m_AttributeValue = Value
                DirtyFields("AttributeValue") = "AttributeValue"
                AssignmentParams.Item("@param_AttributeValue") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property AttributeValues() As String
        Get
            If Not (IsAffected) Then Return m_AttributeValues Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AttributeValues") Then Throw New Fennoren.ExpressionFoundException("AttributeValues") Else
                m_AttributeValues = Value
                DirtyFields("AttributeValues") = "AttributeValues"
                AssignmentParams.Item("@param_AttributeValues") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property Id() As System.Int32
        Get
            If Not (IsAffected) Then Return m_Id Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New Fennoren.ExpressionFoundException("Id") Else
                m_Id = Value
                DirtyFields("Id") = "Id"
                AssignmentParams.Item("@param_Id") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property PrintCount() As System.Int32
        Get
            If Not (IsAffected) Then Return m_PrintCount Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New Fennoren.ExpressionFoundException("PrintCount") Else
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams.Item("@param_PrintCount") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

	Public Property ModifierID() As System.Int32
		Get
			If Not (IsAffected) Then Return m_ModifierID Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As System.Int32)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ModifierID") Then Throw New Fennoren.ExpressionFoundException("ModifierID") Else
				m_ModifierID = Value
				DirtyFields("ModifierID") = "ModifierID"
				AssignmentParams.Item("@param_ModifierID") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property

    Public Property ActionCode() As System.Int32
        Get
            If Not (IsAffected) Then Return m_ActionCode Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ActionCode") Then Throw New Fennoren.ExpressionFoundException("ActionCode") Else
                m_ActionCode = Value
                DirtyFields("ActionCode") = "ActionCode"
                AssignmentParams.Item("@param_ActionCode") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

	Public Property ModifierName() As String
		Get
			If Not (IsAffected) Then Return m_ModifierName Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ModifierName") Then Throw New Fennoren.ExpressionFoundException("ModifierName") Else
				m_ModifierName = Value
				DirtyFields("ModifierName") = "ModifierName"
				AssignmentParams.Item("@param_ModifierName") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property

    Public Property TableStatus() As System.Int32
        Get
            If Not (IsAffected) Then Return m_TableStatus Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.Int32)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TableStatus") Then Throw New Fennoren.ExpressionFoundException("TableStatus") Else
                m_TableStatus = Value
                DirtyFields("TableStatus") = "TableStatus"
                AssignmentParams.Item("@param_TableStatus") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property OrginalKOTDatetime() As System.DateTime
        Get
            If Not (IsAffected) Then Return m_OrginalKOTDatetime Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrginalKOTDatetime") Then Throw New Fennoren.ExpressionFoundException("OrginalKOTDatetime") Else
                m_OrginalKOTDatetime = Value
                DirtyFields("OrginalKOTDatetime") = "OrginalKOTDatetime"
                AssignmentParams.Item("@param_OrginalKOTDatetime") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

    Public Property OrginalKOTNumber() As String
        Get
            If Not (IsAffected) Then Return m_OrginalKOTNumber Else _
            Throw New NoCurrentSalesOrderDetailException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrginalKOTNumber") Then Throw New Fennoren.ExpressionFoundException("OrginalKOTNumber") Else
                m_OrginalKOTNumber = Value
                DirtyFields("OrginalKOTNumber") = "OrginalKOTNumber"
                AssignmentParams.Item("@param_OrginalKOTNumber") = Value
            Else
                Throw New NoCurrentSalesOrderDetailException
            End If
        End Set
    End Property

	Public Property Length() As Double
		Get
			If Not (IsAffected) Then Return m_Length Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Length") Then Throw New Fennoren.ExpressionFoundException("Length") Else
				m_Length = Value
				DirtyFields("Length") = "Length"
				AssignmentParams.Item("@param_Length") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property

	Public Property Breadth() As Double
		Get
			If Not (IsAffected) Then Return m_Breadth Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Breadth") Then Throw New Fennoren.ExpressionFoundException("Breadth") Else
				m_Breadth = Value
				DirtyFields("Breadth") = "Breadth"
				AssignmentParams.Item("@param_Breadth") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property

	Public Property NoOfPiecies() As Double
		Get
			If Not (IsAffected) Then Return m_NoOfPiecies Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_NoOfPiecies") Then Throw New Fennoren.ExpressionFoundException("NoOfPiecies") Else
				m_NoOfPiecies = Value
				DirtyFields("NoOfPiecies") = "NoOfPiecies"
				AssignmentParams.Item("@param_NoOfPiecies") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Remarks closes the column list. Its key names match the property name exactly, as
	''' SetProperties and GetProperties both need.
	''' </summary>
	Public Property Remarks() As String
		Get
			If Not (IsAffected) Then Return m_Remarks Else _
			Throw New NoCurrentSalesOrderDetailException
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New Fennoren.ExpressionFoundException("Remarks") Else
				m_Remarks = Value
				DirtyFields("Remarks") = "Remarks"
				AssignmentParams.Item("@param_Remarks") = Value
			Else
				Throw New NoCurrentSalesOrderDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' This constructor passes the connection and optional transaction straight to the base. It
	''' reads no row, so all fields stay at their defaults until loaded or assigned.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned after MyBase.New has returned, so the base constructor runs before
		' this table name is set.
		Me.Table = "salesorderDetail"
	End Sub
	''' <summary>
	''' Condition, connection, transaction and IsLockRequired are handed unchanged to the base
	''' constructor, with IsLockRequired defaulting to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Table is set here too, after the base call, so both construction paths finish with the
		' same table name.
		Me.Table = "salesorderDetail"
	End Sub
	''' <summary>
	''' Copies the reader's current row into the fields by column name, never by position, so the
	''' column order in the query does not matter. Each column is checked for DBNull first. A NULL
	''' leaves the field as it was instead of resetting it, so on a reused object an earlier value
	''' stays after a NULL. Neither DirtyFields nor AssignmentParams is touched.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' GetOrdinal is called by name. If a column is missing from the result set,
			' IDataReader throws IndexOutOfRangeException and the fields after it stay unset.
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
				' CType of the boxed value to String fails if the column holds a type that cannot
				' convert to String.
				m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
				m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				' CType converts a boxed integer of another width, such as Int16 or Int64, to
				' Int32. An Int64 outside the Int32 range raises an overflow exception.
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
				m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxCode")) Then
				m_SaleTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SaleTaxCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
				m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
				m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then
				m_TransactionAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransactionAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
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
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
				' The date column must come back as a value convertible to DateTime. A NULL date
				' keeps the field's earlier value, DateTime.MinValue on a new object.
				m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), System.DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeId")) Then
				m_AttributeId = CType(Reader.GetValue(Reader.GetOrdinal("AttributeId")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValue")) Then
				m_AttributeValue = CType(Reader.GetValue(Reader.GetOrdinal("AttributeValue")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValues")) Then
				m_AttributeValues = CType(Reader.GetValue(Reader.GetOrdinal("AttributeValues")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
				m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierID")) Then
				m_ModifierID = CType(Reader.GetValue(Reader.GetOrdinal("ModifierID")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) Then
				m_ActionCode = CType(Reader.GetValue(Reader.GetOrdinal("ActionCode")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierName")) Then
				m_ModifierName = CType(Reader.GetValue(Reader.GetOrdinal("ModifierName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TableStatus")) Then
				m_TableStatus = CType(Reader.GetValue(Reader.GetOrdinal("TableStatus")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrginalKOTDatetime")) Then
				m_OrginalKOTDatetime = CType(Reader.GetValue(Reader.GetOrdinal("OrginalKOTDatetime")), System.DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrginalKOTNumber")) Then
				m_OrginalKOTNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrginalKOTNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Length")) Then
				m_Length = CType(Reader.GetValue(Reader.GetOrdinal("Length")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Breadth")) Then
				m_Breadth = CType(Reader.GetValue(Reader.GetOrdinal("Breadth")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPiecies")) Then
				m_NoOfPiecies = CType(Reader.GetValue(Reader.GetOrdinal("NoOfPiecies")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
		Catch OleDBException As Exception
			' Every exception from the reads and conversions is passed to the caller. The load is
			' not atomic, so fields assigned before the failing column keep their new values.
			Throw (OleDBException)
		End Try
	End Sub
    ''' <summary>
    ''' Records assignments by name from a Hashtable without going through the properties. It does
    ''' not check IsAffected or ExpressionParams, and it never writes the m_ fields. After
    ''' SetProperties, a getter still returns the loaded value while AssignmentParams holds the new
    ''' one.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim PropertyName As String
        Try
            ' The loop variable is a String, so a non-string key in the table fails the cast and
            ' stops the loop. Entries handled before it stay recorded.
            For Each PropertyName In PropertyTable.Keys
                ' The dirty-field key drops any spaces in the name. For example, "Order Number" is
                ' stored as "OrderNumber".
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' The value is stored as given, with no conversion to the column's property type.
                ' Keys that differ only in spaces, such as "Qty" and "Q ty", land on the same
                ' entry, and the one enumerated last wins, in the Hashtable's unspecified order.
                AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the values of an existing Hashtable from this object's properties. The caller supplies
    ''' the keys, which may contain spaces. Entries are updated in place, so the caller's table
    ''' changes even without the ByRef, and entries updated before a failure keep their new values.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim PropertyName As String
        Dim PInfo As System.Reflection.PropertyInfo
        Dim Type As System.Type
        Dim LinkedHashtable As New System.Collections.Hashtable
        Try
            ' Me.GetType gives the runtime type, so properties declared on derived classes are
            ' found as well as these and the inherited public ones.
            Type = Me.GetType

            ' The keys are copied into a second table first because writing into PropertyTable
            ' while enumerating its own Keys would make the Hashtable enumerator throw.
            For Each PropertyName In PropertyTable.Keys
                LinkedHashtable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next
            For Each PropertyName In LinkedHashtable.Keys
                ' Type.GetProperty matches the name after removing spaces and is case-sensitive.
                ' "Order Number" finds OrderNumber, but "ordernumber" finds nothing and reaches
                ' the throw below.
                PInfo = Type.GetProperty(Replace(PropertyName, " ", ""))
                If Not PInfo Is Nothing Then
                    ' The value is read through the property getter by reflection. If IsAffected
                    ' is set, the getter's NoCurrentSalesOrderDetailException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(PropertyName) = PInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the whole call. Keys processed earlier in the copied
                    ' enumeration keep their updated values in PropertyTable.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type SalesorderDetail", Replace(PropertyName, " ", ""), "SalesorderDetail")
                End If
            Next
        Catch ex As Exception
            ' Both the not-found exception and any reflection exception go to the caller unchanged
            ' in type.
            Throw (ex)
        End Try
    End Sub
End Class
