' Loads one PNetWishListProduct record and offers query helpers that run stored procedures against
' the base class's Connection and Transaction. Condition constructors fetch the row at once
' through SetFieldValuesToFieldMembers, which demands exactly one match. The DataSet helpers fill
' a new DataSet through CreateAdapter. GetOrderListXML and GetProductListXML stream rows from a
' reader into an XmlDocument and return its text, or the literal "Record Not Found" when there are
' no rows. Every helper passes values through CreateParameter and never splices them into command
' text.
Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren
Imports Fennoren.Data
Imports Fennoren.Framework.Core
Imports System.Xml
Namespace Data4Sql
	<Serializable()> _
	Public Class PNetWishListProduct : Inherits GenericPNetWishListProduct  
	
	
	#Region "Constructors"
#Region "Primary Key Constructor"
		Public Sub New(Connection As DbConnection)
			Me.New(Connection, Nothing)
		End Sub
		
		''' <summary>
		''' Sets up ActionCommand without reading a row, so no lookup exception can arise from this
		''' constructor.
		''' </summary>
		Public Sub New(Connection As DbConnection, Transaction As DbTransaction)
			MyBase.New(Connection, Transaction)
			ActionCommand = CreateCommand()
		End Sub
#End Region

#Region "General Constructor"		
		Public Sub New(Condition As String, Connection As DbConnection)
			Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
		End Sub

		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction)
			Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
		End Sub

		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean)
			Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)	
		End Sub
		
		''' <summary>
		''' Loads immediately after the base has stored Condition and the lock settings. The caller
		''' gets PNetWishListProductNotFoundException for no match and
		''' PNetWishListProductOverflowException for more than one.
		''' </summary>
		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean, LockType As DBRowLockType)
			MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			ActionCommand = CreateCommand()
			Try
				SetFieldValuesToFieldMembers(Nothing)
			Catch g_Ex As PNetWishListProductNotFoundException
				Throw g_Ex
			Catch g_Ex As PNetWishListProductOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			End Try
		End Sub
#End Region

	#End Region
    
    #Region "Standard Functions"
		''' <summary>
		''' Ignores Reader and queries with CreateSelectQuery. Exactly one row is accepted: none
		''' throws NotFound and two or more throw Overflow, each carrying Condition.
		''' </summary>
		Protected Overrides Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
			Try
				Dim g_cmdSelect As DbCommand = CreateCommand()
				With g_cmdSelect
					.CommandText = CreateSelectQuery()
					.Connection = Connection
					.Transaction = Transaction		
				End With
				Dim g_Rdr As DbDataReader = g_cmdSelect.ExecuteReader()
				If g_Rdr.HasRows() Then
					g_Rdr.Read()
					' Closes reader and command before rethrowing if the base mapping fails, since
					' this method has no Finally block to do it.
					Try
						MyBase.SetFieldValuesToFieldMembers(g_Rdr)
					Catch
						g_Rdr.Close()
						g_cmdSelect.Dispose()
						Throw
					End Try
					' The first row is already mapped when a second row is found, so on Overflow
					' the fields hold the first row's values.
					If g_Rdr.Read() Then
						g_Rdr.Close()
						g_cmdSelect.Dispose()
						Throw New PNetWishListProductOverflowException(Condition)
					End If
					g_Rdr.Close()
					g_cmdSelect.Dispose()
				Else
					g_Rdr.Close()
					g_cmdSelect.Dispose()
					Throw New PNetWishListProductNotFoundException(Condition)
				End If
			Catch g_Ex As PNetWishListProductNotFoundException
				Throw g_Ex
			Catch g_Ex As PNetWishListProductOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			End Try
		End Sub
	#End Region 
	
	#Region "Procedural Methods"
		''' <summary>
		''' Returns every result set of ssp_GetPNetWLProducts for the supplier and customer pair,
		''' one DataTable each.
		''' </summary>
		Public Function GetPNetWLProducts(SupplierCode As String, CustomerCode As String) As DataSet
			Dim g_cmd As DbCommand = Nothing
			Dim g_adp As DbDataAdapter = Nothing
			Dim g_DataSet As DataSet = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetPNetWLProducts"
					.Parameters.Add(CreateParameter("SupplierCode", SupplierCode))
					.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
				End With
				g_adp = CreateAdapter(g_cmd)
				g_DataSet = New DataSet()
				g_adp.Fill(g_DataSet)
				Return g_DataSet
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				' The null checks cover a failure in CreateCommand or CreateAdapter before the
				' variable was assigned. The returned DataSet is not disposed here, so it stays
				' usable by the caller.
				If g_cmd IsNot Nothing Then g_cmd.Dispose()
				If g_adp IsNot Nothing Then g_adp.Dispose()
			End Try
			
		End Function
		
		''' <summary>
		''' Same pattern as GetPNetWLProducts, filtered by CustomerCode alone.
		''' </summary>
		Public Function GetPreparedSuppliers4WLProduct(CustomerCode As String) As DataSet
			Dim g_cmd As DbCommand = Nothing
			Dim g_adp As DbDataAdapter = Nothing
			Dim g_DataSet As DataSet = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetPreparedSuppliers4WLProduct"
					.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
				End With
				g_adp = CreateAdapter(g_cmd)
				g_DataSet = New DataSet()
				g_adp.Fill(g_DataSet)
				Return g_DataSet
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				If g_cmd IsNot Nothing Then g_cmd.Dispose()
				If g_adp IsNot Nothing Then g_adp.Dispose()
			End Try
			
		End Function
		
		''' <summary>
		''' Builds &lt;OrderList&gt; with one &lt;Order&gt; element per row. An attribute is left
		''' out when its column is DBNull. GetOrdinal throws if the procedure lacks a SupplierName,
		''' SupplierCode or "No of Items" column.
		''' </summary>
		Public Function GetOrderListXML(CustomerCode As String) As String
			Dim g_cmd As DbCommand = Nothing
			Dim g_Rdr As DbDataReader = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetPreparedSuppliers4WLProduct"
					.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
				End With
				g_Rdr = g_cmd.ExecuteReader()
				' A result with no rows skips XML building entirely, so callers must test for the
				' literal text before parsing the return value as XML.
				If g_Rdr.HasRows Then
					Dim Doc As New XmlDocument()
					Doc.LoadXml("<OrderList></OrderList>")
					Do While g_Rdr.Read()
						'Add Node
						Dim g_XNode As XmlElement
						g_XNode = Doc.CreateElement("Order")
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("SupplierName")) Then
							g_XNode.SetAttribute("SupplierName", g_Rdr.GetValue(g_Rdr.GetOrdinal("SupplierName")))
						End If
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("SupplierCode")) Then
							g_XNode.SetAttribute("SupplierCode", g_Rdr.GetValue(g_Rdr.GetOrdinal("SupplierCode")))
						End If
						' The column name contains spaces, which XML attribute names cannot hold,
						' so it is written as NoofItems.
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("No of Items")) Then
							g_XNode.SetAttribute("NoofItems", g_Rdr.GetValue(g_Rdr.GetOrdinal("No of Items")))
						End If
						Doc.DocumentElement.AppendChild(g_XNode)
					Loop
					' A supplier row with a null name and code but 3 items becomes <Order
					' NoofItems="3" /> inside <OrderList>.
					Return Doc.OuterXml
				Else
					Return "Record Not Found"
				End If
			Catch g_Ex As Exception
				Throw g_ex
			Finally
				g_cmd.Dispose()
				If g_Rdr IsNot Nothing Then g_Rdr.Close()
			End Try
		End Function
		
		''' <summary>
		''' Fills a DataSet from ssp_GetReceivedCustomers4WLProduct, keyed by SupplierCode only.
		''' </summary>
		Public Function GetReceivedCustomers4WLProduct(SupplierCode As String) As DataSet
			Dim g_cmd As DbCommand = Nothing
			Dim g_adp As DbDataAdapter = Nothing
			Dim g_DataSet As DataSet = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetReceivedCustomers4WLProduct"
					.Parameters.Add(CreateParameter("SupplierCode", SupplierCode))
				End With
				g_adp = CreateAdapter(g_cmd)
				g_DataSet = New DataSet()
				g_adp.Fill(g_DataSet)
				Return g_DataSet
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				If g_cmd IsNot Nothing Then g_cmd.Dispose()
				If g_adp IsNot Nothing Then g_adp.Dispose()
			End Try
			
		End Function
		
		''' <summary>
		''' Fills a DataSet from ssp_GetPreProdSupName4WLProduct with both codes as parameters.
		''' </summary>
		Public Function GetPreProdSupName4WLProduct(SupplierCode As String, CustomerCode As String) As DataSet
			Dim g_cmd As DbCommand = Nothing
			Dim g_adp As DbDataAdapter = Nothing
			Dim g_DataSet As DataSet = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetPreProdSupName4WLProduct"
					.Parameters.Add(CreateParameter("SupplierCode", SupplierCode))
					.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
				End With
				g_adp = CreateAdapter(g_cmd)
				g_DataSet = New DataSet()
				g_adp.Fill(g_DataSet)
				Return g_DataSet
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				If g_cmd IsNot Nothing Then g_cmd.Dispose()
				If g_adp IsNot Nothing Then g_adp.Dispose()
			End Try
			
		End Function
		
		''' <summary>
		''' Builds &lt;ProductList&gt; with one &lt;Product&gt; per row of ssp_GetProductList4Order.
		''' ProductName and ProductCode are omitted when null. The other four attributes are always
		''' written, with an empty string standing in for null, so every Product element carries
		''' Quantity, MRP, RetailerPrice and ApproxValue.
		''' </summary>
		Public Function GetProductListXML(CustomerCode As String, SupplierCode As String) As String
			Dim g_cmd As DbCommand = Nothing
			Dim g_Rdr As DbDataReader = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					.CommandText    = "ssp_GetProductList4Order"
					.Parameters.Add(CreateParameter("SupplierCode", SupplierCode))
					.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
				End With
				g_Rdr = g_cmd.ExecuteReader()
				If g_Rdr.HasRows Then
					Dim Doc As New XmlDocument()
					Doc.LoadXml("<ProductList></ProductList>")
					Do While g_Rdr.Read()
						'Add Node
						Dim g_XNode As XmlElement
						g_XNode = Doc.CreateElement("Product")
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("ProductName")) Then
							g_XNode.SetAttribute("ProductName", g_Rdr.GetValue(g_Rdr.GetOrdinal("ProductName")))
						End If
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("ProductCode")) Then
							g_XNode.SetAttribute("ProductCode", g_Rdr.GetValue(g_Rdr.GetOrdinal("ProductCode")))
						End If
						' Quantity and ApproxValue are never read from the database; they always
						' start as empty strings.
						g_XNode.SetAttribute("Quantity", "")
						' A row with MRP 120 and a null RetailerPrice yields MRP="120"
						' RetailerPrice="", keeping the attribute set the same on every element.
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("MRP")) Then
							g_XNode.SetAttribute("MRP", g_Rdr.GetValue(g_Rdr.GetOrdinal("MRP")))
						Else
							g_XNode.SetAttribute("MRP", "")
						End If
						If Not g_Rdr.IsDBNull(g_Rdr.GetOrdinal("RetailerPrice")) Then
							g_XNode.SetAttribute("RetailerPrice", g_Rdr.GetValue(g_Rdr.GetOrdinal("RetailerPrice")))
						Else
							g_XNode.SetAttribute("RetailerPrice", "")
						End If
						g_XNode.SetAttribute("ApproxValue", "")
						Doc.DocumentElement.AppendChild(g_XNode)
					Loop
					Return Doc.OuterXml
				Else
					' The same sentinel as GetOrderListXML, returned instead of an empty
					' <ProductList/> when the procedure yields no rows.
					Return "Record Not Found"
				End If
			Catch g_Ex As Exception
				Throw g_ex
			Finally
				g_cmd.Dispose()
				' Closes the reader on every exit, including an exception from GetOrdinal or from
				' an XML call inside the loop.
				If g_Rdr IsNot Nothing Then g_Rdr.Close()
			End Try
		End Function
		
	#End Region
	
	End Class
End Namespace
