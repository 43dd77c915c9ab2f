Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data


Namespace Data4Sql
<Serializable()>
Public Class SalesOrderDetail
    Inherits GenericSalesOrderDetail



    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
    End Sub

    ''' <summary>
    ''' Loads exactly one existing row through the override below. It throws NotFound when nothing
    ''' matches and Overflow when several rows do.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SalesOrderDetailNotFoundException
            Throw ex
        Catch ex1 As SalesOrderDetailOverflowException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The Reader parameter is unused. A fresh command is built from Table and Condition on the
    ''' stored connection.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim reader0 As SqlDataReader
        Dim Str As String
        Dim Tempcmd As SqlCommand
        Try
            Str = "SELECT * FROM " & Table & " WHERE " & Condition
            Tempcmd = New SqlCommand(Str, Connection)
            ' Enlisting in the stored transaction is required for a connection with an open
            ' transaction. It also lets the read see uncommitted changes made in that transaction.
            Tempcmd.Transaction = Transaction
            reader0 = Tempcmd.ExecuteReader
            If reader0.HasRows Then
                reader0.Read()
                ' The base class copies the current row's columns into the fields. The following
                ' Read then detects duplicates.
                MyBase.SetFieldValuesToFieldMembers(reader0)
                If reader0.Read Then
                    ' Closing the reader before throwing leaves the connection usable for the next
                    ' command.
                    reader0.Close()
                    Tempcmd.Dispose()
                    Throw New SalesOrderDetailOverflowException(Condition)
                End If
                reader0.Close()
                Tempcmd.Dispose()
            Else
                reader0.Close()
                Tempcmd.Dispose()
                Throw New SalesOrderDetailNotFoundException(Condition)
            End If
        Catch ex As SalesOrderDetailNotFoundException
            Throw ex
        Catch ex1 As SalesOrderDetailOverflowException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Calls the dsp_Order_Detail stored procedure with the order number and date, both passed as
    ''' strings. No transaction is attached, so con must not have one pending. The result is an XML
    ''' string with an OrderDetail root and one product1 element per returned row. When the
    ''' procedure returns no rows, the result is the literal text "No Record Found" instead.
    ''' </summary>
    Public Shared Function GetOrderDetail(ByVal con As SqlConnection, ByVal Ono As String, ByVal Odate As String) As String

        Dim cmd As SqlCommand
        Dim Reader0 As SqlDataReader
        Dim RsDoc As New Xml.XmlDocument
        Dim ChildElement As Xml.XmlElement

        Try
            cmd = New SqlCommand()
            cmd.Connection = con
            cmd.CommandText = "dsp_Order_Detail"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@OrderNumber", Ono)
            cmd.Parameters.AddWithValue("@OrderDate", Odate)

            Reader0 = cmd.ExecuteReader
            If Reader0.HasRows Then
                ' The root is created only when rows exist, so the empty case never produces an
                ' empty document.
                RsDoc.LoadXml("<OrderDetail></OrderDetail>")
                While Reader0.Read
                    ChildElement = RsDoc.CreateElement("product1")
                    ' A NULL column is left out as an attribute rather than written as empty. For
                    ' example, a row with ProductCode A1, Qty 5 and a NULL DiscAmt yields product1
                    ' with Productcode="A1" and Qty="5" and no DiscAmt attribute.
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("ProductCode")) Then
                        ' The attribute is named "Productcode", with a lower-case c, unlike the
                        ' column. XML attribute names are case-sensitive, so readers must match
                        ' this spelling.
                        ChildElement.SetAttribute("Productcode", CStr(Reader0.GetValue(Reader0.GetOrdinal("ProductCode"))))
                    End If
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("ProductName")) Then
                        ChildElement.SetAttribute("ProductName", CStr(Reader0.GetValue(Reader0.GetOrdinal("ProductName"))))
                    End If
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("Qty")) Then
                        ChildElement.SetAttribute("Qty", CStr(Reader0.GetValue(Reader0.GetOrdinal("Qty"))))
                    End If
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("FreeQty")) Then
                        ' CStr formats numeric values using the current culture. Decimal
                        ' separators in FreeQty, DiscAmt and DiscPer can therefore vary between
                        ' machines.
                        ChildElement.SetAttribute("FreeQty", CStr(Reader0.GetValue(Reader0.GetOrdinal("FreeQty"))))
                    End If
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("DiscAmt")) Then
                        ChildElement.SetAttribute("DiscAmt", CStr(Reader0.GetValue(Reader0.GetOrdinal("DiscAmt"))))
                    End If
                    If Not Reader0.IsDBNull(Reader0.GetOrdinal("DiscPer")) Then
                        ChildElement.SetAttribute("DiscPer", CStr(Reader0.GetValue(Reader0.GetOrdinal("DiscPer"))))
                    End If
                    ' Each element is appended in reader order, so product1 elements follow the
                    ' order of rows the procedure returns.
                    RsDoc.DocumentElement.AppendChild(ChildElement)
                End While
                GetOrderDetail = RsDoc.OuterXml
                RsDoc = Nothing
            Else
                GetOrderDetail = "No Record Found"
            End If
            ' The reader is closed so the connection can run another command.
            Reader0.Close()
            Reader0 = Nothing
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block disposes the command on both the success and the error path.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function

End Class
End Namespace
