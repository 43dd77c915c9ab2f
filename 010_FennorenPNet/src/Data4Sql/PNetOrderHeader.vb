Imports Fennoren.X.Data.Db
Namespace Data4Sql
    <Serializable()> _
    Partial Public Class PNetOrderHeader
        Inherits GenericPNetOrderHeader
        '-------------------------------------------------------------------------
        ' Unique constructor. Initializes the class in Insert situations.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.Common.DbConnection)
            ' The record is not loaded here. With no transaction given, the instance is only set
            ' up to take a new record.
            Me.New(Connection, Nothing)
        End Sub

        '-------------------------------------------------------------------------
        ' Unique constructor. Initializes the class in Insert situations.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction)
            MyBase.New(Connection, Transaction)
            ' The action command is built after the base has stored the connection and
            ' transaction.
            Me.ActionCommand = Me.CreateCommand()
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection)
            ' This defaults to no transaction, no lock request and the NoLock type.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        ' <param name="IsLockRequired">True if should attempt to get row
        ' lock required, False otherwise. Default is False</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction, _
                ByVal IsLockRequired As Boolean)
            ' The lock type is always NoLock on this path. Use the five-argument form to choose
            ' one.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        ' <param name="IsLockRequired">True if a lock is immediately required, False otherwise</param>
        ' <param name="LockType">The type of the lock required</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction, _
                        ByVal IsLockRequired As Boolean, _
                        ByVal LockType As DBRowLockType)
            ' The base stores the condition and lock settings before the load below builds its
            ' query.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = Me.CreateCommand()

            Try
                ' Nothing makes the override run its own select. It never reads the Reader
                ' argument.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch knfExcp As PNetOrderHeaderNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetOrderHeaderOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                Throw sysExcp
            End Try
        End Sub
        '-------------------------------------------------------------------------
        ' Loads the members of this instance from the passed data reader.  If
        ' this method should set the members to the actual values of the data
        ' reader, pass NULL to the Reader parameter.
        ' <param name="Reader">An open data reader positioned on
        ' the record that this instance should load its values from.</param>
        ' <exceptions cref="PNetOrderHeaderOverflowException">When the condition to the
        ' constructor retrieves more than one row of data.</exception>
        ' <exceptions cref="PNetOrderHeaderNotFoundException">When the condition to the
        ' constructor retrieves no data.</exception>
        '-------------------------------------------------------------------------
        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers( _
                ByVal Reader As System.Data.IDataReader)
            Dim myCmd As System.Data.Common.DbCommand
            Dim myDR As System.Data.Common.DbDataReader

            Try
                'Proceed to load the values only if the member fields are to
                'be loaded based on a condition.
                myCmd = Me.CreateCommand
                With myCmd
                    .CommandText = Me.CreateSelectQuery
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With

                myDR = myCmd.ExecuteReader

                If myDR.HasRows = True Then
                    'All is well: the record exists.  Continue.
                    myDR.Read() ' The pointer needs to be brought to the first record.
                    ' The members hold the first row even if the overflow check below then throws.
                    MyBase.SetFieldValuesToFieldMembers(myDR)

                    'Now, check the overflow condition: if there is more than one
                    'row of information retrieved for the given condition.
                    If myDR.Read Then
                        'Whoops!  Overflow.  Two or more rows retrieved.
                        myDR.Close()
                        myCmd.Dispose()
                        Throw New PNetOrderHeaderOverflowException(Me.Condition)
                    End If

                    myDR.Close()
                    myCmd.Dispose()

                Else
                    'This is basically like a record not found condition.
                    'However, we will distinguish between a calculated condition
                    'and a user defined condition.  Here, we will assume a record
                    'not found condition has occured when a user defined condition
                    'fails to match any record.
                    myDR.Close()
                    myCmd.Dispose()
                    ' A user condition that matches no row is reported with its text.
                    Throw New PNetOrderHeaderNotFoundException(Me.Condition)
                End If

            Catch knfExcp As PNetOrderHeaderNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetOrderHeaderOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                If myDR IsNot Nothing Then myDR.Close()
                If myCmd IsNot Nothing Then myCmd.Dispose()
                Throw sysExcp
            End Try


        End Sub
        ''' <summary>
        ''' Fills a DataSet with whatever the procedure returns for the supplier's order copies.
        ''' Each result set becomes one table.
        ''' </summary>
        Public Function GetCustName4OrderCopies(ByVal SupplierCode As String) As System.Data.DataSet
            Dim dataCmd As System.Data.Common.DbCommand
            Dim dataAdapter As System.Data.Common.DbDataAdapter
            Dim dataSet As System.Data.DataSet
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetCustName4OrderCopies"
                    .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                End With
                ' Fill opens the connection if it is closed and closes it again afterwards. A
                ' connection that was already open is left open.
                dataAdapter = Me.CreateAdapter(dataCmd)
                dataSet = New System.Data.DataSet
                dataAdapter.Fill(dataSet)
                Return dataSet
            Catch ex As Exception
                Throw ex
            Finally
                dataCmd.Dispose()
                dataAdapter.Dispose()
                dataSet.Dispose()
            End Try
        End Function
        ''' <summary>
        ''' Fills a DataSet with whatever the procedure returns for the customer's order copies.
        ''' Each result set becomes one table.
        ''' </summary>
        Public Function GetSupName4OrderCopies(ByVal CustomerCode As String) As System.Data.DataSet
            Dim dataCmd As System.Data.Common.DbCommand
            Dim dataAdapter As System.Data.Common.DbDataAdapter
            Dim dataSet As System.Data.DataSet
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetSupName4OrderCopies"
                    .Parameters.Add(Me.CreateParameter("CustomerCode", CustomerCode))
                End With
                ' Fill opens the connection if it is closed and closes it again afterwards. A
                ' connection that was already open is left open.
                dataAdapter = Me.CreateAdapter(dataCmd)
                dataSet = New System.Data.DataSet
                dataAdapter.Fill(dataSet)
                Return dataSet
            Catch ex As Exception
                Throw ex
            Finally
                dataCmd.Dispose()
                dataAdapter.Dispose()
                dataSet.Dispose()
            End Try

        End Function

        ''' <summary>
        ''' Lists a supplier's order headers between the two dates as XML. With chkAll equal to
        ''' "checked", all customers are listed and CustomerCode is not sent. Any other value,
        ''' Nothing included, limits the list to the one customer.
        ''' </summary>
        Public Function GetCustomer4OrdHead(ByVal CustomerCode As String, ByVal SupplierCode As String, _
        ByVal fromDate As Date, ByVal toDate As Date, ByVal chkAll As String) As System.String
            Dim dataCmd As System.Data.Common.DbCommand
            Dim reader As System.Data.Common.DbDataReader
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    ' Only the exact text "checked" selects the all-customers procedure.
                    If chkAll = "checked" Then
                        .CommandText = "ssp_GetAllCustomer4OrdHead"
                        .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                        .Parameters.Add(Me.CreateParameter("fromDate", fromDate))
                        .Parameters.Add(Me.CreateParameter("toDate", toDate))
                    Else
                        .CommandText = "ssp_GetSelectedCustomer4OrdHead"
                        .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                        .Parameters.Add(Me.CreateParameter("fromDate", fromDate))
                        .Parameters.Add(Me.CreateParameter("toDate", toDate))
                        ' Only the selected-customer procedure takes CustomerCode, and it is added
                        ' after the date range.
                        .Parameters.Add(Me.CreateParameter("CustomerCode", CustomerCode))
                    End If
                End With

                reader = dataCmd.ExecuteReader
                ' With no rows, the method returns the literal text "Record Not Found" instead of
                ' XML, so a caller must check for that string before parsing.
                If reader.HasRows = True Then
                    Dim order As System.Xml.XmlElement
                    Dim Odhead As System.Xml.XmlDocument
                    Odhead = New System.Xml.XmlDocument
                    Odhead.LoadXml("<OrderHeader></OrderHeader>")
                    While reader.Read = True
                        order = Odhead.CreateElement("Order")
                        ' GetOrdinal fails on an unknown column name, so both procedures must
                        ' return the same columns. Unlike the non-member listing, CustomerCode
                        ' comes from the row and is left out when null.
                        If reader.IsDBNull(reader.GetOrdinal("CustomerName")) = False Then order.SetAttribute("CustomerName", CStr(reader.GetValue(reader.GetOrdinal("CustomerName"))))
                        If reader.IsDBNull(reader.GetOrdinal("CustomerCode")) = False Then order.SetAttribute("CustomerCode", CStr(reader.GetValue(reader.GetOrdinal("CustomerCode"))))
                        If reader.IsDBNull(reader.GetOrdinal("OrderNumber")) = False Then order.SetAttribute("OrderNumber", CStr(reader.GetValue(reader.GetOrdinal("OrderNumber"))))
                        ' CStr formats dates and numbers with the current culture, so OrderDate
                        ' and TotalValue text follows the running thread's regional settings.
                        If reader.IsDBNull(reader.GetOrdinal("OrderDate")) = False Then order.SetAttribute("OrderDate", CStr(reader.GetValue(reader.GetOrdinal("OrderDate"))))
                        If reader.IsDBNull(reader.GetOrdinal("NoOfItem")) = False Then order.SetAttribute("NoOfItem", CStr(reader.GetValue(reader.GetOrdinal("NoOfItem"))))
                        ' TotalValue is always written, and is empty when null. The other null
                        ' columns drop their attribute.
                        If reader.IsDBNull(reader.GetOrdinal("TotalValue")) = False Then order.SetAttribute("TotalValue", CStr(reader.GetValue(reader.GetOrdinal("TotalValue")))) Else order.SetAttribute("TotalValue", "")
                        Odhead.DocumentElement.AppendChild(order)
                    End While
                    GetCustomer4OrdHead = Odhead.OuterXml
                Else
                    GetCustomer4OrdHead = "Record Not Found"
                End If
            Catch ex As Exception
                Throw ex
            Finally
                dataCmd.Dispose()
                If reader IsNot Nothing Then reader.Close()
            End Try
        End Function

        ''' <summary>
        ''' Lists a customer's order headers between the two dates as XML, one Order per row. With
        ''' chkAll equal to "checked", all suppliers are listed and SupplierCode is not sent. Any
        ''' other value limits the list to the one supplier.
        ''' </summary>
        Public Function GetSupplier4OrdHead(ByVal CustomerCode As String, ByVal SupplierCode As String, _
        ByVal fromDate As Date, ByVal toDate As Date, ByVal chkAll As String) As System.String
            Dim dataCmd As System.Data.Common.DbCommand
            Dim reader As System.Data.Common.DbDataReader
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    If chkAll = "checked" Then
                        .CommandText = "ssp_GetAllSupplier4OrdHead"
                        .Parameters.Add(Me.CreateParameter("CustomerCode", CustomerCode))
                        .Parameters.Add(Me.CreateParameter("fromDate", fromDate))
                        .Parameters.Add(Me.CreateParameter("toDate", toDate))
                    Else
                        .CommandText = "ssp_GetSelectedSupplier4OrdHead"
                        .Parameters.Add(Me.CreateParameter("CustomerCode", CustomerCode))
                        .Parameters.Add(Me.CreateParameter("fromDate", fromDate))
                        .Parameters.Add(Me.CreateParameter("toDate", toDate))
                        ' Only the selected-supplier procedure takes SupplierCode, and it is added
                        ' after the date range.
                        .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                    End If
                End With

                reader = dataCmd.ExecuteReader
                ' With no rows, the method returns the literal text "Record Not Found" instead of
                ' XML.
                If reader.HasRows = True Then
                    Dim order As System.Xml.XmlElement
                    Dim Odhead As System.Xml.XmlDocument
                    Odhead = New System.Xml.XmlDocument
                    Odhead.LoadXml("<OrderHeader></OrderHeader>")
                    While reader.Read = True
                        order = Odhead.CreateElement("Order")
                        ' The root and element names are the same as in the customer listing, but
                        ' the attributes are SupplierName and SupplierCode. A reader of the string
                        ' must know which method produced it.
                        If reader.IsDBNull(reader.GetOrdinal("SupplierName")) = False Then order.SetAttribute("SupplierName", CStr(reader.GetValue(reader.GetOrdinal("SupplierName"))))
                        If reader.IsDBNull(reader.GetOrdinal("SupplierCode")) = False Then order.SetAttribute("SupplierCode", CStr(reader.GetValue(reader.GetOrdinal("SupplierCode"))))
                        If reader.IsDBNull(reader.GetOrdinal("OrderNumber")) = False Then order.SetAttribute("OrderNumber", CStr(reader.GetValue(reader.GetOrdinal("OrderNumber"))))
                        If reader.IsDBNull(reader.GetOrdinal("OrderDate")) = False Then order.SetAttribute("OrderDate", CStr(reader.GetValue(reader.GetOrdinal("OrderDate"))))
                        If reader.IsDBNull(reader.GetOrdinal("NoOfItem")) = False Then order.SetAttribute("NoOfItem", CStr(reader.GetValue(reader.GetOrdinal("NoOfItem"))))
                        ' TotalValue is always written, and is empty when null. For example, a
                        ' null total gives TotalValue="".
                        If reader.IsDBNull(reader.GetOrdinal("TotalValue")) = False Then order.SetAttribute("TotalValue", CStr(reader.GetValue(reader.GetOrdinal("TotalValue")))) Else order.SetAttribute("TotalValue", "")
                        Odhead.DocumentElement.AppendChild(order)
                    End While
                    GetSupplier4OrdHead = Odhead.OuterXml
                Else
                    GetSupplier4OrdHead = "Record Not Found"
                End If
            Catch ex As Exception
                Throw ex
            Finally
                dataCmd.Dispose()
                If reader IsNot Nothing Then reader.Close()
            End Try
        End Function

    End Class
End Namespace
