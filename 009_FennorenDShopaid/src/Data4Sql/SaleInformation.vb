Imports System.Data.SqlClient
Imports System.Xml
Namespace Data4Sql

    ''' <summary>
    ''' SQL Server form of the sale information record. It loads one row by condition and can fall
    ''' back to the history table. Shared helpers delete or update rows in both the current and
    ''' history tables, and others return bill headers and bill lines as XML strings for a date
    ''' range or a bill.
    ''' </summary>
    <Serializable()> _
    Public Class SaleInformation

        Inherits GenericSaleInformation

        ''<summary>
        ''Constructor Setting the Defaults and otherinfo
        ''</summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
        End Sub

        ''<summary>
        ''Constructor, With Condition
        ''</summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
            Try
                ' The first attempt reads the current table. Only a not-found result triggers the
                ' history fallback below; an overflow or any other error goes straight to the
                ' caller.
                SetFieldValuesToFieldMembers(Nothing)

            Catch nfex As SaleInformationNotFoundException
                Try
                    If SearchHistory = True Then
                        ' Table is reassigned, so a Table of "SaleInformation" becomes
                        ' "h_SaleInformation", and anything on this object that reads Table later
                        ' sees the prefixed name. A not-found on the history table is passed on as
                        ' well.
                        Me.Table = "h_" & Me.Table
                        SetFieldValuesToFieldMembers(Nothing)
                    Else
                        Throw nfex
                    End If
                Catch infex As SaleInformationNotFoundException
                    Throw infex
                End Try
            Catch oex As SaleInformationOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Command As SqlClient.SqlCommand
                ' Condition is used verbatim as the WHERE clause, for example "Bnumber=10" on
                ' whichever table Table currently names.
                Dim CommandString As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Command = New SqlClient.SqlCommand(CommandString, Me.Connection)
                Command.Transaction = Me.Transaction
                Dim Reader2 As SqlClient.SqlDataReader = Command.ExecuteReader
                If Reader2.HasRows Then
                    Reader2.Read()
                    MyBase.SetFieldValuesToFieldMembers(Reader2)
                    ' A second matching row raises the overflow exception. By then the members
                    ' already hold the first row.
                    If Reader2.Read Then
                        Reader2.Close()
                        Command.Dispose()
                        Throw New SaleInformationOverflowException(Condition)
                    End If
                    Reader2.Close()
                    Command.Dispose()
                Else
                    ' No rows means the reader and command are released before the not-found
                    ' exception. The constructor relies on this exception to try the history
                    ' table.
                    Reader2.Close()
                    Command.Dispose()
                    Throw New SaleInformationNotFoundException(Condition)
                End If
            Catch nfex As SaleInformationNotFoundException
                Throw nfex
            Catch oex As SaleInformationOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Deletes Assoiacted entries in Both Current and History table
        ''' </summary>
        ''' <param name="Tempcon">Connection</param>
        ''' <param name="TempTrans">Transaction</param>
        ''' <param name="Criteria">Criteria for the Deletion</param>
        ''' <remarks></remarks>
        Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Criteria As String)
            ' Sends both deletes as one batch separated by a line break, with the same Criteria on
            ' SaleInformation and H_SaleInformation. Criteria must therefore name columns present
            ' in both tables. Running under TempTrans lets both deletes commit or roll back
            ' together with the caller's other work.
            Try
                Dim ObjCom As SqlClient.SqlCommand
                ObjCom = New SqlClient.SqlCommand
                With ObjCom
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    Dim Sql As String = "Delete From SaleInformation where " & Criteria & vbCrLf
                    Sql &= "Delete From H_SaleInformation where " & Criteria
                    .CommandText = Sql
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' Rows matching Criteria in either table are removed. No match in one table is not
                ' an error.
                ObjCom.ExecuteNonQuery()
                ObjCom.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Shared Function GetBillHeader(ByVal Con As SqlClient.SqlConnection, ByVal Fdate As String, ByVal Tdate As String, ByVal CusCode As String, ByVal Scode As Int32) As String
            ' Calls the stored procedure dsp_BillCopies and turns its rows into a BillCopy element
            ' with one Bill child per row. A column that is NULL in a row is left out as an
            ' attribute on that Bill. With no rows, the text "No Record Found" is returned instead
            ' of XML.
            Dim ObjCom As SqlClient.SqlCommand = Nothing
            Dim reader As SqlClient.SqlDataReader = Nothing
            Dim strXML As String
            Try
                ObjCom = New SqlClient.SqlCommand
                ObjCom.Connection = Con
                ObjCom.CommandText = "dsp_BillCopies"
                ObjCom.CommandType = CommandType.StoredProcedure
                ObjCom.Parameters.AddWithValue("@FromDate", Fdate)
                ObjCom.Parameters.AddWithValue("@ToDate", Tdate)
                ' The customer code parameter is added only when CusCode is not empty. An empty
                ' code sends no @FromCusCode at all.
                If CusCode <> "" Then ObjCom.Parameters.AddWithValue("@FromCusCode", CusCode)
                ObjCom.Parameters.AddWithValue("@FromSManCode", Scode)
                reader = ObjCom.ExecuteReader()
                If reader.HasRows Then
                    Dim xmlInvDoc As New XmlDocument
                    xmlInvDoc.LoadXml("<BillCopy></BillCopy>")
                    Dim xmlInvChild As XmlElement
                    While reader.Read()
                        xmlInvChild = xmlInvDoc.CreateElement("Bill")
                        ' GetOrdinal looks each column up by name. If the procedure's result lacks
                        ' one of these column names, reading throws.
                        If reader.IsDBNull(reader.GetOrdinal("Bill Number")) = False Then xmlInvChild.SetAttribute("BillNo", reader.GetValue(reader.GetOrdinal("Bill Number")))
                        If reader.IsDBNull(reader.GetOrdinal("Bill Date")) = False Then xmlInvChild.SetAttribute("BillDate", reader.GetValue(reader.GetOrdinal("Bill Date")))
                        If reader.IsDBNull(reader.GetOrdinal("Bill Amount")) = False Then xmlInvChild.SetAttribute("BillAmount", reader.GetValue(reader.GetOrdinal("Bill Amount")))
                        If reader.IsDBNull(reader.GetOrdinal("Customer Name")) = False Then xmlInvChild.SetAttribute("CustomerName", reader.GetValue(reader.GetOrdinal("Customer Name")))
                        If reader.IsDBNull(reader.GetOrdinal("DiscountPercentage")) = False Then xmlInvChild.SetAttribute("DiscPer", reader.GetValue(reader.GetOrdinal("DiscountPercentage")))
                        If reader.IsDBNull(reader.GetOrdinal("User Name")) = False Then xmlInvChild.SetAttribute("UserName", reader.GetValue(reader.GetOrdinal("User Name")))
                        If reader.IsDBNull(reader.GetOrdinal("Delivery Type")) = False Then xmlInvChild.SetAttribute("DeliveryType", reader.GetValue(reader.GetOrdinal("Delivery Type")))
                        xmlInvDoc.DocumentElement.AppendChild(xmlInvChild)
                    End While
                    ' Two result rows give a string of the form <BillCopy><Bill …/><Bill
                    ' …/></BillCopy>.
                    strXML = xmlInvDoc.OuterXml
                    xmlInvDoc = Nothing
                Else
                    strXML = "No Record Found"
                End If
                reader.Close()
                reader = Nothing
            Catch ex As Exception
                Throw ex
            Finally
                ' The Finally block closes the connection the caller passed in, on success and on
                ' failure. Callers must reopen it before using it again.
                If Not ObjCom Is Nothing Then ObjCom.Connection.Close()
                If Not reader Is Nothing Then reader.Close()
                If Not ObjCom Is Nothing Then ObjCom.Dispose()
            End Try
            Return strXML
        End Function

        Shared Function GetPreviousDay(ByVal Con As SqlClient.SqlConnection, ByVal Scode As Int32) As String
            ' Returns the latest BillDate before today for the given salesman code, or an empty
            ' string when there is none.
            Dim ObjCom As SqlClient.SqlCommand
            Dim Datt As String
            Try
                ObjCom = New SqlClient.SqlCommand
                ObjCom.Connection = Con
                ObjCom.CommandText = "SELECT MAX(BillDate) FROM SaleInformation " & _
                    "WHERE SalesmanCode=" & Scode & " AND BillDate < CONVERT(DATETIME,CONVERT(VARCHAR, getdate(), 103),103)"
                ObjCom.CommandType = CommandType.Text
                Dim Result As Object = ObjCom.ExecuteScalar()
                ' The date Object becomes a String through implicit conversion, so its text form
                ' follows the current culture.
                If Result Is Nothing OrElse IsDBNull(Result) Then Datt = "" Else Datt = Result
                Return Datt
            Catch ex As Exception
                Throw ex
            Finally
                ObjCom.Dispose()
            End Try
        End Function

        Shared Function GetBillDetail(ByVal Con As SqlClient.SqlConnection, ByVal Billno As String, ByVal Billdate As String) As String
            ' Calls the stored procedure dsp_BillCopiesDetail for one bill number and date. It
            ' builds a BillDetails element with one BillDetail child per line, renaming columns
            ' such as Quantity to Qty and TransactionAmount to Amount. Unlike GetBillHeader, it
            ' leaves the caller's connection open.
            Dim ObjCom As SqlClient.SqlCommand = Nothing
            Dim strXML As String
            Dim xmlInvDoc As New XmlDocument
            Try
                ObjCom = New SqlClient.SqlCommand
                ObjCom.Connection = Con
                ObjCom.CommandText = "dsp_BillCopiesDetail"
                ObjCom.CommandType = CommandType.StoredProcedure
                ObjCom.Parameters.AddWithValue("@BillNumber", Billno)
                ObjCom.Parameters.AddWithValue("@Date", Billdate)
                Dim reader As SqlClient.SqlDataReader

                reader = ObjCom.ExecuteReader()
                If reader.HasRows Then
                    xmlInvDoc.LoadXml("<BillDetails></BillDetails>")
                    Dim xmlInvChild As XmlElement
                    While reader.Read()
                        xmlInvChild = xmlInvDoc.CreateElement("BillDetail")
                        ' A NULL column leaves out only that attribute, so two lines of the same
                        ' bill may carry different attribute sets.
                        If reader.IsDBNull(reader.GetOrdinal("ProductCode")) = False Then xmlInvChild.SetAttribute("ProductCode", reader.GetValue(reader.GetOrdinal("ProductCode")))
                        If reader.IsDBNull(reader.GetOrdinal("ProductName")) = False Then xmlInvChild.SetAttribute("ProductName", reader.GetValue(reader.GetOrdinal("ProductName")))
                        If reader.IsDBNull(reader.GetOrdinal("Quantity")) = False Then xmlInvChild.SetAttribute("Qty", reader.GetValue(reader.GetOrdinal("Quantity")))
                        If reader.IsDBNull(reader.GetOrdinal("Batchdescription")) = False Then xmlInvChild.SetAttribute("BatchDesc", reader.GetValue(reader.GetOrdinal("Batchdescription")))
                        If reader.IsDBNull(reader.GetOrdinal("Discountamount")) = False Then xmlInvChild.SetAttribute("DiscAmt", reader.GetValue(reader.GetOrdinal("Discountamount")))
                        If reader.IsDBNull(reader.GetOrdinal("TransactionAmount")) = False Then xmlInvChild.SetAttribute("Amount", reader.GetValue(reader.GetOrdinal("TransactionAmount")))
                        If reader.IsDBNull(reader.GetOrdinal("FreeQuantity")) = False Then xmlInvChild.SetAttribute("FreeQty", reader.GetValue(reader.GetOrdinal("FreeQuantity")))
                        If reader.IsDBNull(reader.GetOrdinal("MRP")) = False Then xmlInvChild.SetAttribute("MRP", reader.GetValue(reader.GetOrdinal("MRP")))
                        If reader.IsDBNull(reader.GetOrdinal("Rate")) = False Then xmlInvChild.SetAttribute("Rate", reader.GetValue(reader.GetOrdinal("Rate")))
                        xmlInvDoc.DocumentElement.AppendChild(xmlInvChild)
                    End While
                    strXML = xmlInvDoc.OuterXml
                    xmlInvDoc = Nothing
                Else
                    ' The same "No Record Found" text as GetBillHeader signals an empty result, so
                    ' callers must test for it before parsing XML.
                    strXML = "No Record Found"
                End If
                reader.Close()
                reader = Nothing
            Catch ex As Exception
                Throw ex
            Finally
                If Not ObjCom Is Nothing Then ObjCom.Dispose()
            End Try
            Return strXML
        End Function

        ''' <summary>
        ''' Updates Total Item in Both Current and History tables for the specified voucher
        ''' </summary>
        ''' <param name="Tempcon">Connection</param>
        ''' <param name="TempTrans">Transaction</param>
        ''' <param name="Criteria">Criteria</param>
        ''' <remarks></remarks>
        Shared Sub UpdateTotalItem(ByVal Tempcon As IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Criteria As String)
            Try
                ' Sets TotalItems in SaleInformation and H_SaleInformation to the number of
                ' distinct ProductCode values in dvw_Productsaleinformation under Criteria. Only
                ' lines whose AdjustmentMode is NULL, 'CO' or 'RP' are counted. Lines for products
                ' A, A and B plus one line for C with another mode give 2.
                Dim ObjCom As SqlClient.SqlCommand
                ObjCom = New SqlClient.SqlCommand
                With ObjCom
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    ' The count subquery is not tied to the outer row, so every updated bill gets
                    ' the same value. Criteria should therefore narrow the view to a single
                    ' Bnumber. If every line is excluded by the mode filter, the subquery returns
                    ' no row and TotalItems becomes NULL.
                    Dim Sql As String = "update Saleinformation set TotalItems = (Select Count(Distinct ProductCode) as TotItem from dvw_Productsaleinformation where " & Criteria & " and (AdjustmentMode is Null or AdjustmentMode = 'CO' or AdjustmentMode = 'RP') Group By Bnumber) where Bnumber in (Select Bnumber from dvw_Productsaleinformation where " & Criteria & ")" & vbCrLf
                    Sql &= "update H_Saleinformation set TotalItems = (Select Count(Distinct ProductCode) as TotItem from dvw_Productsaleinformation where " & Criteria & " and (AdjustmentMode is Null or AdjustmentMode = 'CO' or AdjustmentMode = 'RP') Group By Bnumber) where Bnumber in (Select Bnumber from dvw_Productsaleinformation where " & Criteria & ")"
                    .CommandText = Sql
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' Both updates run in one batch under TempTrans, so the current and history totals
                ' change together with the caller's transaction.
                ObjCom.ExecuteNonQuery()
                ObjCom.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class

End Namespace
