Imports Fennoren
Imports System.Data.SqlClient
Imports System.Xml
Imports Fennoren.DShopaid

''' <summary>
''' Serializable SQL Server subclass of GenericSalesOrderHeader. Instance members load one sales
''' order header row through the base class's field mapping and run per-sales-rep summary queries on
''' the instance's connection. The shared members take a connection from the caller and return the
''' next order number, a day counter or an XML list.
''' </summary>
<Serializable()> Public Class SalesOrderHeader
    Inherits GenericSalesOrderHeader

#Region "C O N S T R U C - T O R  "
    ''' <summary>
    ''' Builds the object without running a query. ActionCommand and ConnectionType are set after
    ''' the base constructor returns, so later base-class actions find a SQL Server command and
    ''' connection type in place.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, _
            Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)

        Me.ActionCommand = New System.Data.SqlClient.SqlCommand

        Me.ConnectionType = DBConnectionType.MsSql

    End Sub

    ''' <summary>
    ''' Loading constructor. Condition becomes the text after WHERE in the select built by
    ''' SetFieldValuesToFieldMembers. IsLockRequired adds an UPDLOCK hint to that select. The object
    ''' is returned only when exactly one row matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As System.Data.IDbConnection, _
                Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, _
                        Transaction, IsLockRequired)

        Me.ActionCommand = New System.Data.SqlClient.SqlCommand

        Me.ConnectionType = DBConnectionType.MsSql

        Try

            ' Nothing is passed because the override below never reads its Reader argument and
            ' opens its own reader from Condition. SalesOrderHeaderNotFoundException and
            ' SalesOrderHeaderOverflowException leave the constructor with their types intact, so
            ' callers can tell a missing row from a condition that matches several.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch SalesOrderHeader_ex As SalesOrderHeaderNotFoundException

            Throw SalesOrderHeader_ex

        Catch SalesOrderHeader_ex As SalesOrderHeaderOverflowException

            Throw SalesOrderHeader_ex

        Catch SalesOrderHeader_ex As System.Exception

            Throw SalesOrderHeader_ex

        End Try
    End Sub
#End Region


#Region "S U P E R   O V E R R I D E S "
    'To Get all the field members of the object and bind
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Ignores the Reader parameter and runs its own SELECT on Me.Connection. It hands the
        ' first row to the base class's field mapping, then checks for a second row. Zero rows
        ' raises SalesOrderHeaderNotFoundException, two or more raises
        ' SalesOrderHeaderOverflowException, and both carry Condition. The base fields are filled
        ' before the overflow check, so they already hold the first row when that exception is
        ' thrown.
        Dim Command As SqlClient.SqlCommand
        Dim SQL As String
        Dim Reader_ As SqlClient.SqlDataReader
        Try

            ' With table T and condition C this builds "SELECT * FROM T WITH (UPDLOCK) WHERE C".
            ' In SQL Server the update lock lasts until the surrounding transaction ends, so the
            ' hint only keeps the row reserved when Transaction is set. Without a transaction the
            ' lock is released when the statement finishes.
            If MyBase.IsLockRequired = True Then
                SQL = "SELECT * FROM " & _
                                    Me.Table & _
                                    " WITH (UPDLOCK) " & _
                                    "WHERE " & _
                                    Me.Condition
            Else
                ' Builds "SELECT * FROM T WHERE C". The leading space before WHERE is needed here
                ' because, unlike the locked branch, no hint text sits between the table name and
                ' the keyword.
                SQL = "SELECT * FROM " & _
                                    Me.Table & _
                                    " WHERE " & _
                                    Me.Condition
            End If


            Command = New System.Data.SqlClient.SqlCommand(SQL, Me.Connection)

            ' SqlClient will not run a command on a connection that has a pending local
            ' transaction unless the command is enlisted in that transaction. So this assignment
            ' must stay whenever the object was built with a Transaction.
            Command.Transaction = Me.Transaction

            'Execute data reader
            Reader_ = Command.ExecuteReader

            'Check if record found
            If Reader_.HasRows Then

                ' HasRows has already guaranteed a first row, so the result of this Read is not
                ' checked before the base class reads the columns.
                Reader_.Read()

                'Pop the values into the field members
                MyBase.SetFieldValuesToFieldMembers(Reader_)

                'Check for the existence of overflow record
                If Reader_.Read = True Then

                    'Close the reader and dispose the command object
                    Reader_.Close()
                    ' The reader and command are released before the throw. The Finally block
                    ' checks IsClosed, so the reader is not closed a second time there.
                    Command.Dispose()

                    'Throw overflow record exception
                    Throw New SalesOrderHeaderOverflowException(Me.Condition)

                End If

                'Close the reader and dispose the command object
                Reader_.Close()
                ' Single-row success path: the reader is closed here so the connection is free for
                ' the caller's next command as soon as the method returns.
                Command.Dispose()

            Else

                'Close the reader and dispose the command object
                Reader_.Close()
                ' No-match path: resources are released before SalesOrderHeaderNotFoundException
                ' carries the Condition text out.
                Command.Dispose()

                'Throw record not found exception
                Throw New SalesOrderHeaderNotFoundException(Me.Condition)

            End If

        Catch SalesOrderHeader_ex As SalesOrderHeaderNotFoundException

            ' The typed catches rethrow the same exception objects, so the constructor's own
            ' catches still see the not-found and overflow types.
            Throw SalesOrderHeader_ex

        Catch SalesOrderHeader_ex As SalesOrderHeaderOverflowException

            Throw SalesOrderHeader_ex

        Catch SalesOrderHeader_ex As System.Exception

            Throw SalesOrderHeader_ex

        Finally
            ' Runs on every path, including when ExecuteReader itself throws. The branches above
            ' have usually disposed Command already, and Dispose on SqlCommand tolerates a second
            ' call.
            If Reader_ IsNot Nothing AndAlso Reader_.IsClosed = False Then Reader_.Close()
            Command.Dispose()

        End Try

    End Sub


#End Region

#Region "BAL"
    ''' <summary>
    ''' Returns the next order number rather than the last one. It takes the right-most five
    ''' characters of every OrderNumber, takes the maximum and adds 1. For example, if the highest
    ''' suffix is "00042", the result is 43. An empty table gives Isnull(...,0)+1 = 1. Max runs on
    ''' the text, so it matches numeric order only while every suffix has five digits, for example
    ''' "00042" sorts above "00009".
    ''' </summary>
    Public Shared Function GetLastOrderNo(ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing) As Long

        Try
            Dim Command As New SqlClient.SqlCommand
            Command.Connection = TempCon
            Command.Transaction = TempTrans
            Command.CommandText = "Select Cast((Select Isnull(Max(Right(OrderNumber,5)),0) + 1 from SalesOrderHeader)as int)"
            Command.CommandType = CommandType.Text
            ' A CommandTimeout of 0 makes SqlClient wait without limit for the scalar.
            Command.CommandTimeout = 0
            ' Stays 0 when the query returns no row or a null value. The method's Long return type
            ' widens this Integer.
            Dim LastOrderNo As Integer
            Dim Reader As SqlClient.SqlDataReader = Command.ExecuteReader
            If Reader.Read() Then
                If Not IsDBNull(Reader(0)) Then
                    LastOrderNo = Reader(0)
                End If
            End If
            ' The reader must be closed before the same connection can run another command, unless
            ' multiple active result sets are enabled.
            Reader.Close()


            Return LastOrderNo
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the highest dayid among orders on the calendar day of Orderdate, or 0 when that day
    ''' has none. The range runs from midnight of that day up to, but not including, the next
    ''' midnight. So an Orderdate at 14:30 and one at 00:05 on the same day give the same answer.
    ''' </summary>
    Public Shared Function GetLastDayid(ByVal Orderdate As DateTime, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing) As Long
        Try
            Dim Command As New SqlClient.SqlCommand
            Command.Connection = TempCon

            Command.Transaction = TempTrans
            Command.CommandText = "Select isnull(max(dayid),0) as Dayid from salesorderheader where orderdate >= @OrderDay and orderdate < dateadd(day, 1, @OrderDay)"
            ' .Date strips the time of day, so both bounds in the query fall at midnight whatever
            ' time the caller passes.
            Command.Parameters.AddWithValue("@OrderDay", Orderdate.Date)
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Dim LastDayId As Integer
            Dim Reader As SqlClient.SqlDataReader = Command.ExecuteReader()

            If Reader.Read Then
                If Not IsDBNull(Reader(0)) Then
                    LastDayId = Reader(0)
                End If
            End If
            Reader.Close()

            Return LastDayId
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Runs the stored procedure dsp_Order_Header for one customer code and turns each returned row
    ''' into a Product element under an OrderHeader root. A column becomes an attribute only when it
    ''' is not null. TotalItems is written as Total, TotalOrderValue as Amount, and the numeric
    ''' Status as text. With no rows the method returns the literal "No Record Found" instead of
    ''' XML. The Finally block closes the caller's connection, so con cannot be used again
    ''' afterwards without reopening it.
    ''' </summary>
    Public Shared Function GetOrderHeader(ByVal con As SqlConnection, ByVal Cuscode As Integer) As String
        Dim SCMD As SqlCommand
        Dim SDR As SqlDataReader
        Dim catElement As XmlElement


        Try
            SCMD = New SqlCommand
            SCMD.Connection = con
            SCMD.CommandText = "dsp_Order_Header"
            SCMD.CommandType = CommandType.StoredProcedure
            ' AddWithValue infers the SQL parameter type from the Integer argument.
            SCMD.Parameters.AddWithValue("@Customercode", Cuscode)
            SDR = SCMD.ExecuteReader
            If SDR.HasRows = True Then
                Dim Catalogue As New XmlDocument

                ' The root element is created once, and every row is appended to it in the loop.
                Catalogue.LoadXml("<OrderHeader></OrderHeader>")
                ' Status is assigned inside the null check before use, so a row whose Status is
                ' null gets no Status attribute at all.
                Dim Status As String
                Do While SDR.Read

                    catElement = Catalogue.CreateElement("Product")

                    ' GetOrdinal throws when the procedure's result lacks the named column. So the
                    ' procedure must return all eight columns read here, even when their values
                    ' are null.
                    If SDR.IsDBNull(SDR.GetOrdinal("Customercode")) = False Then
                        catElement.SetAttribute("Customercode", SDR.GetValue(SDR.GetOrdinal("Customercode")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Customername")) = False Then
                        catElement.SetAttribute("Customername", SDR.GetValue(SDR.GetOrdinal("Customername")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("OrderNumber")) = False Then
                        catElement.SetAttribute("OrderNumber", SDR.GetValue(SDR.GetOrdinal("OrderNumber")))

                    End If

                    If SDR.IsDBNull(SDR.GetOrdinal("OrderDate")) = False Then
                        catElement.SetAttribute("OrderDate", SDR.GetValue(SDR.GetOrdinal("OrderDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("DeliveryDate")) = False Then
                        catElement.SetAttribute("DeliveryDate", SDR.GetValue(SDR.GetOrdinal("DeliveryDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalItems")) = False Then
                        catElement.SetAttribute("Total", SDR.GetValue(SDR.GetOrdinal("TotalItems")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalOrderValue")) = False Then
                        catElement.SetAttribute("Amount", SDR.GetValue(SDR.GetOrdinal("TotalOrderValue")))
                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Status")) = False Then
                        ' A Status of 0 maps to "Pending", and any other non-null value, such as 1
                        ' or 2, maps to "Processed".
                        If SDR.GetValue(SDR.GetOrdinal("Status")) = 0 Then
                            Status = "Pending"
                        Else
                            Status = "Processed"
                        End If
                        catElement.SetAttribute("Status", Status)
                    End If

                    Catalogue.DocumentElement.AppendChild(catElement)
                Loop
                ' OuterXml serializes the whole document. For example: <OrderHeader><Product
                ' Customercode="..." OrderNumber="..." Status="Pending"/></OrderHeader>.
                GetOrderHeader = Catalogue.OuterXml
                Catalogue = Nothing
            Else

                ' Callers must compare against this sentinel string before trying to parse the
                ' result as XML.
                GetOrderHeader = "No Record Found"
            End If
            SDR.Close()
            SDR = Nothing
        Catch ex As System.Exception
            Throw ex
        Finally
            ' Closes the connection the caller passed in, not one this method opened.
            If Not SCMD Is Nothing Then
                SCMD.Connection.Close()

            End If
            ' On the normal path SDR has already been set to Nothing. So this close only happens
            ' when an exception left the reader open partway through.
            If Not SDR Is Nothing Then
                SDR.Close()
            End If
            If Not SCMD Is Nothing Then

                SCMD.Dispose()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Runs dsp_Customerdetail for a salesman code and builds the same Product list as
    ''' GetOrderHeader, but without a Customercode attribute. Unlike the other list builders, it
    ''' writes a Status attribute for every row. It returns "No Record Found" when there are no
    ''' rows, and it closes con in the Finally block.
    ''' </summary>
    Public Shared Function GetCustomer(ByVal con As SqlConnection, ByVal salesmancode As Integer) As String
        Dim SCMD As SqlCommand
        Dim SDR As SqlDataReader
        Dim catElement As XmlElement
        ' Declared once outside the loop, so its value carries over from row to row. A row whose
        ' Status is null reuses the previous row's text, or "Pending" on the first row. For
        ' example, statuses 1 then null come out as Processed, Processed.
        Dim Status As String = "Pending"

        Try
            SCMD = New SqlCommand
            SCMD.Connection = con
            SCMD.CommandText = "dsp_Customerdetail"
            SCMD.CommandType = CommandType.StoredProcedure
            SCMD.Parameters.AddWithValue("@salesmancode", salesmancode)
            SDR = SCMD.ExecuteReader
            If SDR.HasRows = True Then
                Dim Catalogue As New XmlDocument

                Catalogue.LoadXml("<OrderHeader></OrderHeader>")
                Do While SDR.Read

                    catElement = Catalogue.CreateElement("Product")
                    If SDR.IsDBNull(SDR.GetOrdinal("Customername")) = False Then
                        catElement.SetAttribute("Customername", SDR.GetValue(SDR.GetOrdinal("Customername")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("OrderNumber")) = False Then
                        catElement.SetAttribute("OrderNumber", SDR.GetValue(SDR.GetOrdinal("OrderNumber")))

                    End If

                    If SDR.IsDBNull(SDR.GetOrdinal("OrderDate")) = False Then
                        catElement.SetAttribute("OrderDate", SDR.GetValue(SDR.GetOrdinal("OrderDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("DeliveryDate")) = False Then
                        catElement.SetAttribute("DeliveryDate", SDR.GetValue(SDR.GetOrdinal("DeliveryDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalItems")) = False Then
                        catElement.SetAttribute("Total", SDR.GetValue(SDR.GetOrdinal("TotalItems")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalOrderValue")) = False Then
                        catElement.SetAttribute("Amount", SDR.GetValue(SDR.GetOrdinal("TotalOrderValue")))
                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Status")) = False Then
                        If SDR.GetValue(SDR.GetOrdinal("Status")) = 0 Then
                            Status = "Pending"
                        Else
                            Status = "Processed"
                        End If
                    End If
                    ' Written after the null check, which is why every Product element here has a
                    ' Status attribute.
                    catElement.SetAttribute("Status", Status)
                    Catalogue.DocumentElement.AppendChild(catElement)
                Loop
                GetCustomer = Catalogue.OuterXml
                Catalogue = Nothing
            Else

                GetCustomer = "No Record Found"
            End If
            SDR.Close()
            SDR = Nothing
        Catch ex As System.Exception
            Throw ex
        Finally
            If Not SCMD Is Nothing Then
                SCMD.Connection.Close()

            End If
            If Not SDR Is Nothing Then
                SDR.Close()
            End If
            If Not SCMD Is Nothing Then

                SCMD.Dispose()
            End If

        End Try
    End Function


#End Region

#Region "Previous day Functions"

    ''' <summary>
    ''' Runs dsp_Prevdaycustomer for a salesman code and returns Product elements without
    ''' Customercode. The Status attribute is set only for non-null values, so the "Pending"
    ''' initializer is never written on its own. It returns "No Record Found" on an empty result and
    ''' closes con in the Finally block.
    ''' </summary>
    Public Shared Function GetLastOrderCustomers(ByVal con As SqlConnection, ByVal salesmancode As Integer) As String
        Dim SCMD As SqlCommand
        Dim SDR As SqlDataReader
        Dim catElement As XmlElement
        Dim Status As String = "Pending"

        Try
            SCMD = New SqlCommand
            SCMD.Connection = con
            SCMD.CommandText = "dsp_Prevdaycustomer"
            SCMD.CommandType = CommandType.StoredProcedure
            SCMD.Parameters.AddWithValue("@salesmancode", salesmancode)
            SDR = SCMD.ExecuteReader
            If SDR.HasRows = True Then
                Dim Catalogue As New XmlDocument

                Catalogue.LoadXml("<OrderHeader></OrderHeader>")
                Do While SDR.Read

                    catElement = Catalogue.CreateElement("Product")


                    If SDR.IsDBNull(SDR.GetOrdinal("Customername")) = False Then
                        catElement.SetAttribute("Customername", SDR.GetValue(SDR.GetOrdinal("Customername")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("OrderNumber")) = False Then
                        catElement.SetAttribute("OrderNumber", SDR.GetValue(SDR.GetOrdinal("OrderNumber")))

                    End If

                    If SDR.IsDBNull(SDR.GetOrdinal("OrderDate")) = False Then
                        catElement.SetAttribute("OrderDate", SDR.GetValue(SDR.GetOrdinal("OrderDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("DeliveryDate")) = False Then
                        catElement.SetAttribute("DeliveryDate", SDR.GetValue(SDR.GetOrdinal("DeliveryDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalItems")) = False Then
                        catElement.SetAttribute("Total", SDR.GetValue(SDR.GetOrdinal("TotalItems")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalOrderValue")) = False Then
                        catElement.SetAttribute("Amount", SDR.GetValue(SDR.GetOrdinal("TotalOrderValue")))
                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Status")) = False Then
                        If SDR.GetValue(SDR.GetOrdinal("Status")) = 0 Then
                            Status = "Pending"
                        Else
                            Status = "Processed"
                        End If
                        catElement.SetAttribute("Status", Status)
                    End If
                    Catalogue.DocumentElement.AppendChild(catElement)
                Loop
                GetLastOrderCustomers = Catalogue.OuterXml
                Catalogue = Nothing
            Else

                GetLastOrderCustomers = "No Record Found"
            End If
            SDR.Close()
            SDR = Nothing
        Catch ex As System.Exception
            Throw ex
        Finally
            If Not SCMD Is Nothing Then
                SCMD.Connection.Close()

            End If
            If Not SDR Is Nothing Then
                SDR.Close()
            End If
            If Not SCMD Is Nothing Then

                SCMD.Dispose()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs dsp_Prevday for a customer code and emits the same attributes as GetOrderHeader,
    ''' including Customercode. Rows with a null Status get no Status attribute. It returns "No
    ''' Record Found" on an empty result.
    ''' </summary>
    Public Shared Function GetLastOrderHeader(ByVal con As SqlConnection, ByVal Cuscode As Integer) As String
        Dim SCMD As SqlCommand
        Dim SDR As SqlDataReader
        Dim catElement As XmlElement
        Dim Status As String = "Pending"

        Try
            SCMD = New SqlCommand
            SCMD.Connection = con
            SCMD.CommandText = "dsp_Prevday"
            SCMD.CommandType = CommandType.StoredProcedure
            SCMD.Parameters.AddWithValue("@Customercode", Cuscode)
            SDR = SCMD.ExecuteReader
            If SDR.HasRows = True Then
                Dim Catalogue As New XmlDocument

                Catalogue.LoadXml("<OrderHeader></OrderHeader>")
                Do While SDR.Read
                    catElement = Catalogue.CreateElement("Product")

                    If SDR.IsDBNull(SDR.GetOrdinal("Customercode")) = False Then
                        catElement.SetAttribute("Customercode", SDR.GetValue(SDR.GetOrdinal("Customercode")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Customername")) = False Then
                        catElement.SetAttribute("Customername", SDR.GetValue(SDR.GetOrdinal("Customername")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("OrderNumber")) = False Then
                        catElement.SetAttribute("OrderNumber", SDR.GetValue(SDR.GetOrdinal("OrderNumber")))

                    End If

                    If SDR.IsDBNull(SDR.GetOrdinal("OrderDate")) = False Then
                        catElement.SetAttribute("OrderDate", SDR.GetValue(SDR.GetOrdinal("OrderDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("DeliveryDate")) = False Then
                        catElement.SetAttribute("DeliveryDate", SDR.GetValue(SDR.GetOrdinal("DeliveryDate")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalItems")) = False Then
                        catElement.SetAttribute("Total", SDR.GetValue(SDR.GetOrdinal("TotalItems")))

                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("TotalOrderValue")) = False Then
                        catElement.SetAttribute("Amount", SDR.GetValue(SDR.GetOrdinal("TotalOrderValue")))
                    End If
                    If SDR.IsDBNull(SDR.GetOrdinal("Status")) = False Then
                        If SDR.GetValue(SDR.GetOrdinal("Status")) = 0 Then
                            Status = "Pending"
                        Else
                            Status = "Processed"
                        End If
                        catElement.SetAttribute("Status", Status)
                    End If
                    Catalogue.DocumentElement.AppendChild(catElement)
                Loop
                GetLastOrderHeader = Catalogue.OuterXml
                Catalogue = Nothing
            Else

                GetLastOrderHeader = "No Record Found"
            End If
            SDR.Close()
            SDR = Nothing
        Catch ex As System.Exception
            Throw ex
        Finally
            If Not SCMD Is Nothing Then
                ' Closing con here means the caller's connection is closed whether the method
                ' succeeded or threw.
                SCMD.Connection.Close()

            End If
            If Not SDR Is Nothing Then
                SDR.Close()
            End If
            If Not SCMD Is Nothing Then

                SCMD.Dispose()
            End If

        End Try
    End Function


#End Region
    ' For Summary Details
#Region "Summary Report Today,Prevday"
    ''' <summary>
    ''' Combines the two counts for the current day into &lt;orders&gt;&lt;order Order="n"
    ''' Bill="m"/&gt;&lt;/orders&gt;. Both calls run on Me.Connection one after the other. Any
    ''' failure is returned as the exception message text instead of being thrown, so callers get
    ''' either XML or plain text.
    ''' </summary>
    Public Function GetToday(ByVal SaleRepCode As Integer) As String
        Dim Catalogue = New XmlDocument
        Dim catElement As XmlElement
        Try

            Catalogue.LoadXml("<orders/>")
            catElement = Catalogue.CreateElement("order")
            catElement.SetAttribute("Order", GetOrderToday(SaleRepCode))
            catElement.SetAttribute("Bill", GetBillToday(SaleRepCode))
            Catalogue.DocumentElement.AppendChild(catElement)
            Return Catalogue.OuterXml
        Catch ex As System.Exception
            Return ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Same shape as GetToday, but built from the previous-day counts. Errors also come back as
    ''' message text.
    ''' </summary>
    Public Function GetPrevday(ByVal SaleRepCode As Integer) As String
        Dim Catalogue = New XmlDocument
        Dim catElement As XmlElement
        Try
            Catalogue.LoadXml("<orders/>")
            catElement = Catalogue.CreateElement("order")
            catElement.SetAttribute("Order", GetOrderPrevday(SaleRepCode))
            catElement.SetAttribute("Bill", GetBillPrevday(SaleRepCode))
            Catalogue.DocumentElement.AppendChild(catElement)
            Return Catalogue.OuterXml
        Catch ex As System.Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Counts distinct customers with orders for the sales rep on the server's current calendar
    ''' day. DATEDIFF(day, OrderDate, getDate()) = 0 compares day boundaries, so an order at 23:59
    ''' the night before gives 1 and is left out. The command has no Transaction, so Me.Connection
    ''' must not have a pending local transaction.
    ''' </summary>
    Public Function GetOrderToday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader

        Try
            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text

                .CommandText = "select count(distinct(Customercode)) As Count from SalesOrderHeader WHERE DATEDIFF(day, OrderDate, getDate()) = 0 and SalesOrderHeader.SalesRepCode= @SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Reader.Read()
                ' The count comes back as an Integer and is converted to String by the function's
                ' return type.
                Return Reader.GetValue(Reader.GetOrdinal("Count"))
            Else
                Return "Nill"
            End If

        Catch ex As System.Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try


    End Function
    ''' <summary>
    ''' Same count as GetOrderToday, but only for orders with ISProcessed = 1. Because those
    ''' customers are a subset, the result is never larger than GetOrderToday for the same rep and
    ''' moment.
    ''' </summary>
    Public Function GetBillToday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader

        Try
            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text

                .CommandText = "select count(distinct(CustomerCode)) As Count from SalesOrderHeader WHERE ISProcessed = 1 and DATEDIFF(day, OrderDate, getDate()) = 0 and SalesOrderHeader.SalesRepCode= @SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Reader.Read()
                Return Reader.GetValue(Reader.GetOrdinal("Count"))
            Else
                Return "Nill"
            End If

        Catch ex As System.Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try


    End Function

    ''' <summary>
    ''' Lists the distinct names of customers with unprocessed orders today for the rep, joining
    ''' SalesOrderHeader to Customers on the customer code. DISTINCT applies to the name, so two
    ''' customers sharing a name appear once. With no rows, a single Customer="None" element is
    ''' returned, so the result always has at least one child.
    ''' </summary>
    Public Function GetMissedCustomersToday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader
        Dim Catalogue As New XmlDocument
        Dim catElement As XmlElement
        Try

            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text

                .CommandText = "select distinct Customers.Customername from SalesOrderHeader SOH inner join Customers ON SOH.CustomerCode = Customers.Customercode where IsProcessed=0 and DATEDIFF(day, OrderDate, getDate()) = 0 and SOH.SalesRepCode= @SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Catalogue.LoadXml("<Customers/>")
                While Reader.Read()
                    catElement = Catalogue.CreateElement("Customer")
                    catElement.SetAttribute("Customer", Reader.GetValue(Reader.GetOrdinal("Customername")))

                    Catalogue.DocumentElement.AppendChild(catElement)

                End While
                Return Catalogue.OuterXml
            Else
                Catalogue.LoadXml("<Customers/>")

                catElement = Catalogue.CreateElement("Customer")
                catElement.SetAttribute("Customer", "None")
                Catalogue.DocumentElement.AppendChild(catElement)
                Return Catalogue.OuterXml

            End If

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Picks the day from the whole table, across every rep. It takes the largest OrderDate value
    ''' that is not the overall largest, then counts this rep's distinct customers whose OrderDate
    ''' equals that value exactly. For example, with OrderDate values D1 &lt; D2 &lt; D3, the inner
    ''' query removes D3, the next picks D2, and only rows dated exactly D2 count.
    ''' </summary>
    Public Function GetOrderPrevday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader

        Try
            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text
                .CommandText = "select count(distinct(Customercode)) As Count from SalesOrderHeader WHERE OrderDate In (SELECT Max(OrderDate) FROM SalesOrderHeader WHERE OrderDate NOT IN " & _
                                "(SELECT MAX(OrderDate) FROM SalesOrderHeader)) and SalesOrderHeader.SalesRepCode=@SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Reader.Read()
                Return Reader.GetValue(Reader.GetOrdinal("Count"))
            Else
                Return "Nill"
            End If

        Catch ex As System.Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try


    End Function


    ''' <summary>
    ''' Uses the same second-latest OrderDate selection as GetOrderPrevday, restricted to
    ''' ISProcessed = 1, so it never exceeds that count for the same rep.
    ''' </summary>
    Public Function GetBillPrevday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader

        Try
            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text
                .CommandText = "select count(distinct(CustomerCode)) As Count from SalesOrderHeader WHERE ISProcessed =1 and OrderDate In (SELECT Max(OrderDate) FROM SalesOrderHeader WHERE OrderDate NOT IN " & _
                               "(SELECT MAX(OrderDate) FROM SalesOrderHeader)) and SalesOrderHeader.SalesRepCode=@SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Reader.Read()
                Return Reader.GetValue(Reader.GetOrdinal("Count"))
            Else
                Return "Nill"
            End If

        Catch ex As System.Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try


    End Function


    ''' <summary>
    ''' Lists the distinct names of this rep's customers with unprocessed orders on the
    ''' second-latest OrderDate in the table. It returns a single Customer="None" element when there
    ''' are none, matching GetMissedCustomersToday's output shape.
    ''' </summary>
    Public Function GetMissedCustomersPrevday(ByVal SaleRepCode As Integer) As String
        Dim Command As SqlCommand
        Dim Reader As SqlDataReader
        Dim Catalogue As New XmlDocument
        Dim catElement As XmlElement
        Try

            Command = New SqlClient.SqlCommand

            With Command
                .Connection = Me.Connection
                .CommandType = CommandType.Text

                .CommandText = "select distinct Customers.Customername from SalesOrderHeader SOH inner join Customers ON SOH.CustomerCode = Customers.Customercode where IsProcessed=0 and OrderDate In (SELECT Max(OrderDate) FROM SalesOrderHeader WHERE OrderDate NOT IN " & _
                               "(SELECT MAX(OrderDate) FROM SalesOrderHeader)) and SOH.SalesRepCode=@SaleRepCode"
                .Parameters.AddWithValue("@SaleRepCode", SaleRepCode)
            End With

            Reader = Command.ExecuteReader

            If Reader.HasRows Then
                Catalogue.LoadXml("<Customers/>")
                While Reader.Read()
                    catElement = Catalogue.CreateElement("Customer")
                    catElement.SetAttribute("Customer", Reader.GetValue(Reader.GetOrdinal("Customername")))

                    Catalogue.DocumentElement.AppendChild(catElement)

                End While
                Return Catalogue.OuterXml
            Else
                Catalogue.LoadXml("<Customers/>")

                catElement = Catalogue.CreateElement("Customer")
                catElement.SetAttribute("Customer", "None")
                Catalogue.DocumentElement.AppendChild(catElement)
                Return Catalogue.OuterXml

            End If

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try
    End Function
#End Region

End Class
