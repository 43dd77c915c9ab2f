Imports Fennoren.DShopaid.Exceptions


''' <summary>
''' Loads one sales record from SQL Server into the inherited field members. It also offers shared
''' helpers that delete, report on and recount sales rows. The condition constructor runs a SELECT
''' built from the base class's Table and Condition and requires exactly one matching row. It can
''' retry against the history table, whose name carries an "h_" prefix. DeleteAll and
''' UpdateTotalItem run their statement against both the live and the history sale tables on the
''' caller's connection and transaction, while the two bill report methods return XML text or the
''' literal "No Record Found".
''' </summary>
<Serializable()> _
Public Class SaleInformation
    Inherits GenericSaleInformation

    'Begin ..Constructor.....
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the row matching Condition during construction, so a missing or duplicated row
    ''' surfaces as an exception from New. With SearchHistory True, a not-found on the live table
    ''' triggers one retry on "h_" plus Table, and if that also finds nothing the second
    ''' SaleInformationNotFoundException propagates. After a retry Me.Table keeps the prefix, so
    ''' later uses of this instance see the history table name.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override below ignores this argument and opens its own reader; Nothing only
            ' satisfies the signature.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SaleInformationNotFoundException
            Try
                If SearchHistory Then
                    ' Example: a Table value of SaleInformation becomes h_SaleInformation for the
                    ' retry.
                    Me.Table = "h_" & Me.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    Throw ex
                End If
            Catch ex1 As SaleInformationNotFoundException
                Throw ex1
            End Try
        Catch ex As SaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'End ..Constructor.....

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Dim dr As SqlClient.SqlDataReader
        Try
            ' WITH (UPDLOCK) makes SQL Server hold update locks on the rows read until the
            ' surrounding transaction ends, so another session trying to update or lock the same
            ' rows waits; without a transaction the lock ends with the statement.
            If Me.IsLockRequired Then
                CommText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                CommText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            ' CType throws InvalidCastException if a non-SqlClient connection or transaction was
            ' passed; a Nothing transaction stays Nothing.
            command = New SqlClient.SqlCommand(CommText, CType(Me.Connection, SqlClient.SqlConnection))
            command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            dr = command.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)
                ' This second Read only checks for an extra row; it runs after the base copy, so
                ' on overflow the fields already hold the first row's values.
                If dr.Read() Then
                    dr.Close()
                    command.Dispose()
                    Throw New SaleInformationOverflowException(Me.Condition)
                Else
                    dr.Close()
                    command.Dispose()
                End If
            Else
                dr.Close()
                command.Dispose()
                Throw New SaleInformationNotFoundException(Me.Condition)
            End If
        Catch ex As SaleInformationNotFoundException
            Throw ex
        Catch ex As SaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exits by exception from ExecuteReader or the base copy, where the explicit
            ' Close and Dispose calls above never ran.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If command IsNot Nothing Then command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes matching rows from SaleInformation and H_SaleInformation in one batch of two
    ''' statements joined by a line break and sent by a single ExecuteNonQuery. Criteria is pasted
    ''' as the WHERE text of both statements, so it may only name columns present in both tables.
    ''' Using the caller's transaction lets both deletes roll back together with the caller's other
    ''' work.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Try
            command = New SqlClient.SqlCommand
            With command
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                CommText = "Delete From SaleInformation where " + Criteria + vbCrLf
                CommText = CommText + "Delete From H_SaleInformation where " + Criteria

                .CommandText = CommText
                ' A CommandTimeout of 0 lets the batch run with no time limit instead of the
                ' 30-second default.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            command.ExecuteNonQuery()
            command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs stored procedure dsp_BillCopies for a date range, a salesman code and an optional
    ''' customer. It returns the rows as XML text shaped like &lt;BillCopy&gt;&lt;Bill BillNo=".."
    ''' .../&gt;&lt;/BillCopy&gt;, or the plain string "No Record Found" when the result set is
    ''' empty, so callers must test for that string before parsing. The call runs outside any
    ''' transaction, and the Finally block closes Con, so the caller's connection is closed on
    ''' return whether the call succeeds or fails.
    ''' </summary>
    Public Shared Function GetBillHeader(ByVal Con As SqlClient.SqlConnection, ByVal Fdate As String, ByVal Tdate As String, ByVal CusCode As String, ByVal Scode As Integer) As String
        Dim comm As SqlClient.SqlCommand
        Dim Reader As SqlClient.SqlDataReader
        Dim xtrnElement As System.Xml.XmlElement
        Dim xtrndoc As System.Xml.XmlDocument
        Try
            comm = New SqlClient.SqlCommand
            comm.Connection = Con
            comm.CommandText = "dsp_BillCopies"
            comm.CommandType = CommandType.StoredProcedure
            comm.Parameters.AddWithValue("@FromDate", Fdate)
            comm.Parameters.AddWithValue("@ToDate", Tdate)
            ' An empty CusCode leaves @FromCusCode out of the call entirely rather than sending an
            ' empty string.
            If CusCode <> "" Then comm.Parameters.AddWithValue("@FromCusCode", CusCode)
            comm.Parameters.AddWithValue("@FromSManCode", Scode)

            Reader = comm.ExecuteReader
            If Reader.HasRows Then
                xtrndoc = New System.Xml.XmlDocument
                xtrndoc.LoadXml("<BillCopy></BillCopy>")
                While Reader.Read
                    xtrnElement = xtrndoc.CreateElement("Bill")

                    ' Each column is looked up by its result-set name, so a renamed or missing
                    ' column makes GetOrdinal throw. A NULL value leaves that attribute off the
                    ' element rather than writing an empty one.
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Bill Number")) Then xtrnElement.SetAttribute("BillNo", Reader.GetValue(Reader.GetOrdinal("Bill Number")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Bill Date")) Then xtrnElement.SetAttribute("BillDate", Reader.GetValue(Reader.GetOrdinal("Bill Date")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Bill Amount")) Then xtrnElement.SetAttribute("BillAmount", Reader.GetValue(Reader.GetOrdinal("Bill Amount")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Customer Name")) Then xtrnElement.SetAttribute("CustomerName", Reader.GetValue(Reader.GetOrdinal("Customer Name")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then xtrnElement.SetAttribute("DiscPer", Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("User Name")) Then xtrnElement.SetAttribute("UserName", Reader.GetValue(Reader.GetOrdinal("User Name")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Delivery Type")) Then xtrnElement.SetAttribute("DeliveryType", Reader.GetValue(Reader.GetOrdinal("Delivery Type")))
                    xtrndoc.DocumentElement.AppendChild(xtrnElement)
                End While
                GetBillHeader = xtrndoc.OuterXml
                xtrndoc = Nothing
            Else
                GetBillHeader = "No Record Found"
            End If
            Reader.Close()
            Reader = Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If Not comm Is Nothing Then comm.Connection.Close()
            If Not Reader Is Nothing Then Reader.Close()
            If Not comm Is Nothing Then comm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the latest BillDate for the salesman that falls before today, or "" when there is
    ''' none, because MAX over no rows gives NULL.
    ''' </summary>
    Public Shared Function GetPreviousDay(ByVal Con As SqlClient.SqlConnection, ByVal Scode As Integer) As String
        Dim comm As SqlClient.SqlCommand
        Try
            comm = New SqlClient.SqlCommand
            comm.Connection = Con
            ' Style 103 formats getdate() as dd/mm/yyyy and converts it back, which drops the
            ' time, so the bound is today's midnight. Example: run at 15:30, a bill at 09:00 today
            ' is excluded and yesterday's latest bill date is returned.
            comm.CommandText = "SELECT MAX(BillDate) FROM SaleInformation WHERE SalesmanCode=" & Scode & " AND BillDate < CONVERT(DATETIME,CONVERT(VARCHAR, getdate(), 103),103)"
            comm.CommandType = CommandType.Text

            Dim Result As Object = comm.ExecuteScalar
            If Result Is Nothing OrElse IsDBNull(Result) Then Return ""
            ' The Object result reaches the String return type through Visual Basic's implicit
            ' conversion, so a date comes back as that conversion formats it.
            Return Result
        Catch ex As Exception
            Throw ex
        Finally
            comm.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Follows the same XML pattern as GetBillHeader, using dsp_BillCopiesDetail for one bill
    ''' number and date. It produces &lt;BillDetails&gt;&lt;BillDetail .../&gt;&lt;/BillDetails&gt;
    ''' or "No Record Found", and unlike GetBillHeader it leaves Con open.
    ''' </summary>
    Public Shared Function GetBillDetail(ByVal Con As SqlClient.SqlConnection, ByVal Billno As String, ByVal Billdate As String) As String
        Dim comm As SqlClient.SqlCommand
        Dim xtrnElement As System.Xml.XmlElement
        Dim xtrndoc As New System.Xml.XmlDocument
        Dim Reader As SqlClient.SqlDataReader
        Try
            comm = New SqlClient.SqlCommand
            comm.Connection = Con
            comm.CommandText = "dsp_BillCopiesDetail"
            comm.CommandType = CommandType.StoredProcedure
            comm.Parameters.AddWithValue("@BillNumber", Billno)
            comm.Parameters.AddWithValue("@Date", Billdate)

            Reader = comm.ExecuteReader
            If Reader.HasRows Then
                xtrndoc.LoadXml("<BillDetails></BillDetails>")
                While Reader.Read
                    xtrnElement = xtrndoc.CreateElement("BillDetail")
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then xtrnElement.SetAttribute("ProductCode", Reader.GetValue(Reader.GetOrdinal("ProductCode")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then xtrnElement.SetAttribute("ProductName", Reader.GetValue(Reader.GetOrdinal("ProductName")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then xtrnElement.SetAttribute("Qty", Reader.GetValue(Reader.GetOrdinal("Quantity")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then xtrnElement.SetAttribute("BatchDesc", Reader.GetValue(Reader.GetOrdinal("Batchdescription")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then xtrnElement.SetAttribute("DiscAmt", Reader.GetValue(Reader.GetOrdinal("Discountamount")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then xtrnElement.SetAttribute("Amount", Reader.GetValue(Reader.GetOrdinal("TransactionAmount")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity")) Then xtrnElement.SetAttribute("FreeQty", Reader.GetValue(Reader.GetOrdinal("FreeQuantity")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then xtrnElement.SetAttribute("MRP", Reader.GetValue(Reader.GetOrdinal("MRP")))
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then xtrnElement.SetAttribute("Rate", Reader.GetValue(Reader.GetOrdinal("Rate")))

                    xtrndoc.DocumentElement.AppendChild(xtrnElement)
                End While
                GetBillDetail = xtrndoc.OuterXml
                xtrndoc = Nothing
            Else
                GetBillDetail = "No Record Found"
            End If
            Reader.Close()
            Reader = Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If Not comm Is Nothing Then comm.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sets TotalItems on SaleInformation and H_SaleInformation to the number of distinct
    ''' ProductCode values in dvw_Productsaleinformation that match Criteria and whose
    ''' AdjustmentMode is NULL, 'CO' or 'RP'. Example: lines for products P1 (mode NULL), P1 ('CO')
    ''' and P2 (a mode outside the three) count as 1 item. Criteria is inserted into both subqueries
    ''' of each statement, so it must be valid against the view, not the sale tables.
    ''' </summary>
    Public Shared Sub UpdateTotalItem(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Try
            command = New SqlClient.SqlCommand
            With command
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                CommText = "update Saleinformation set TotalItems = (Select Count(Distinct ProductCode) as TotItem from dvw_Productsaleinformation where " + Criteria + " and (AdjustmentMode is Null or AdjustmentMode = 'CO' or AdjustmentMode = 'RP') Group By Bnumber) where Bnumber in (Select Bnumber from dvw_Productsaleinformation where " + Criteria + ")" + vbCrLf
                CommText = CommText + "update H_Saleinformation set TotalItems = (Select Count(Distinct ProductCode) as TotItem from dvw_Productsaleinformation where " + Criteria + " and (AdjustmentMode is Null or AdjustmentMode = 'CO' or AdjustmentMode = 'RP') Group By Bnumber) where Bnumber in (Select Bnumber from dvw_Productsaleinformation where " + Criteria + ")"

                .CommandText = CommText
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            command.ExecuteNonQuery()
            command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
