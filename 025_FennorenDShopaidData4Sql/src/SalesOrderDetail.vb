Imports System.Data.SqlClient
Imports System.Xml
Imports Fennoren

''' <summary>
''' Loads exactly one sales order detail row from SQL Server into the inherited field members, and
''' separately builds an XML summary of an order's product lines from a stored procedure. The
''' condition constructor runs a SELECT against the base Table filtered by the base Condition,
''' optionally with UPDLOCK, and passes the reader, positioned on the first row, to the base class
''' for mapping. Zero matching rows raise a not-found exception and more than one raise an overflow
''' exception. The shared function uses only the connection passed to it, not any instance state.
''' </summary>
<Serializable()> _
Public Class SalesOrderDetail
    Inherits GenericSalesOrderDetail

#Region "Constructors"

    ''' <summary>
    ''' Builds the object without reading a row; later reads cast Connection to SqlConnection and
    ''' Transaction to SqlTransaction, so other provider types fail there.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the matching row during construction, so the object is only returned when Condition
    ''' matched exactly one row; not-found and overflow exceptions pass to the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SalesOrderDetailNotFoundException
            Throw ex
        Catch ex1 As SalesOrderDetailOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The Reader argument is ignored because the method opens its own reader; Condition is
    ''' inserted as is after WHERE, so it must be a complete SQL expression.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim lcmdReadStaff As SqlCommand
        Dim lstrQuery As String
        Dim drdStaff As SqlDataReader
        Try
            ' UPDLOCK keeps an update lock on the rows read until the surrounding transaction
            ' ends.
            If MyBase.IsLockRequired Then
                lstrQuery = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrQuery = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            lcmdReadStaff = New SqlCommand(lstrQuery, DirectCast(MyBase.Connection, SqlConnection))
            lcmdReadStaff.Transaction = DirectCast(MyBase.Transaction, System.Data.SqlClient.SqlTransaction)
            drdStaff = lcmdReadStaff.ExecuteReader
            ' After the base class maps the first row, a second successful Read means two or more
            ' rows matched. For example, if two rows match, the fields already hold the first
            ' row's values when the overflow exception is thrown.
            If drdStaff.HasRows Then
                drdStaff.Read()
                MyBase.SetFieldValuesToFieldMembers(drdStaff)
                If drdStaff.Read() Then
                    drdStaff.Close()
                    lcmdReadStaff.Dispose()
                    Throw New SalesOrderDetailOverflowException(MyBase.Condition)
                Else
                    drdStaff.Close()
                    lcmdReadStaff.Dispose()
                End If
            Else
                drdStaff.Close()
                lcmdReadStaff.Dispose()
                Throw New SalesOrderDetailNotFoundException(MyBase.Condition)
            End If
        Catch ex As SalesOrderDetailNotFoundException
            Throw ex
        Catch ex1 As SalesOrderDetailOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        Finally
            ' Runs on every exit path, including the exception paths that already closed the
            ' reader and disposed the command; the IsClosed check skips a second Close.
            If drdStaff IsNot Nothing AndAlso Not drdStaff.IsClosed Then
                drdStaff.Close()
            End If
            If lcmdReadStaff IsNot Nothing Then
                lcmdReadStaff.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The connection must already be open; order number and date are passed as strings. The
    ''' function returns XML with an OrderDetail root and one product1 element per row, or the text
    ''' "No Record Found" when the procedure returns no rows.
    ''' </summary>
    Public Shared Function GetOrderDetail(ByVal con As SqlConnection, ByVal Ono As String, ByVal Odate As String) As String
        Dim cmd As SqlCommand
        Dim rdr As SqlDataReader
        Dim xd As New XmlDocument
        Try

            cmd = New SqlCommand
            cmd.Connection = con
            cmd.CommandText = "dsp_Order_Detail"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@OrderNumber", Ono)
            cmd.Parameters.AddWithValue("@OrderDate", Odate)
            rdr = cmd.ExecuteReader
            If rdr.HasRows Then
                xd.LoadXml("<OrderDetail></OrderDetail>")
                While rdr.Read()
                    Dim xp As XmlElement = xd.CreateElement("product1")
                    ' A null column adds no attribute. For example, Qty 5 with a null FreeQty
                    ' gives Qty="5" and no FreeQty attribute. The attribute is named Productcode
                    ' while the column is ProductCode.
                    If Not rdr.IsDBNull(rdr.GetOrdinal("ProductCode")) Then
                        xp.SetAttribute("Productcode", rdr.GetValue(rdr.GetOrdinal("ProductCode")))
                    End If
                    If Not rdr.IsDBNull(rdr.GetOrdinal("ProductName")) Then
                        xp.SetAttribute("ProductName", rdr.GetValue(rdr.GetOrdinal("ProductName")))
                    End If
                    If Not rdr.IsDBNull(rdr.GetOrdinal("Qty")) Then
                        xp.SetAttribute("Qty", rdr.GetValue(rdr.GetOrdinal("Qty")))
                    End If
                    If Not rdr.IsDBNull(rdr.GetOrdinal("FreeQty")) Then
                        xp.SetAttribute("FreeQty", rdr.GetValue(rdr.GetOrdinal("FreeQty")))
                    End If
                    If Not rdr.IsDBNull(rdr.GetOrdinal("DiscAmt")) Then
                        xp.SetAttribute("DiscAmt", rdr.GetValue(rdr.GetOrdinal("DiscAmt")))
                    End If
                    If Not rdr.IsDBNull(rdr.GetOrdinal("DiscPer")) Then
                        xp.SetAttribute("DiscPer", rdr.GetValue(rdr.GetOrdinal("DiscPer")))
                    End If
                    xd.DocumentElement.AppendChild(xp)
                End While
                GetOrderDetail = xd.OuterXml
                xd = Nothing
            Else
                GetOrderDetail = ("No Record Found")
            End If
            ' This closes the reader on success, and the Finally block closes it if an exception
            ' occurs.
            rdr.Close()
            rdr = Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function

End Class
