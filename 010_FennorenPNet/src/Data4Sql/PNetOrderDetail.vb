Imports Fennoren.X.Data.Db
Namespace Data4Sql
    <Serializable()> _
    Partial Public Class PNetOrderDetail
        Inherits GenericPNetOrderDetail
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
            Catch knfExcp As PNetOrderDetailNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetOrderDetailOverflowException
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
        ' <exceptions cref="PNetOrderDetailOverflowException">When the condition to the
        ' constructor retrieves more than one row of data.</exception>
        ' <exceptions cref="PNetOrderDetailNotFoundException">When the condition to the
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
                        Throw New PNetOrderDetailOverflowException(Me.Condition)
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
                    Throw New PNetOrderDetailNotFoundException(Me.Condition)
                End If

            Catch knfExcp As PNetOrderDetailNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetOrderDetailOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                If myDR IsNot Nothing Then myDR.Close()
                If myCmd IsNot Nothing Then myCmd.Dispose()
                Throw sysExcp
            End Try


        End Sub
        ''' <summary>
        ''' Lists the product lines of one of a supplier's orders as XML: one Product element per
        ''' row under an OrderDetail root. If the order has no lines, it returns the literal text
        ''' "Record Not Found" instead.
        ''' </summary>
        Public Function GetProduct4OrdDetail(ByVal SupplierCode As String, ByVal OrderNumber As Integer) As System.String
            Dim dataCmd As System.Data.Common.DbCommand
            Dim reader As System.Data.Common.DbDataReader
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetProduct4OrdDetail"
                    .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                    ' The order number goes to the procedure as an Integer, not as text.
                    .Parameters.Add(Me.CreateParameter("OrderNumber", OrderNumber))
                End With

                reader = dataCmd.ExecuteReader
                ' Empty results are caught before any element is built, so an empty OrderDetail
                ' root is never returned.
                If reader.HasRows = True Then
                    Dim product As System.Xml.XmlElement
                    Dim OdDetail As System.Xml.XmlDocument
                    OdDetail = New System.Xml.XmlDocument
                    OdDetail.LoadXml("<OrderDetail></OrderDetail>")
                    While reader.Read = True
                        product = OdDetail.CreateElement("Product")
                        ' GetOrdinal fails on an unknown column name, so every column read here
                        ' must be in the result. ProductName and ProductCode are left out when
                        ' null.
                        If reader.IsDBNull(reader.GetOrdinal("ProductName")) = False Then product.SetAttribute("ProductName", CStr(reader.GetValue(reader.GetOrdinal("ProductName"))))
                        If reader.IsDBNull(reader.GetOrdinal("ProductCode")) = False Then product.SetAttribute("ProductCode", CStr(reader.GetValue(reader.GetOrdinal("ProductCode"))))
                        ' The four amounts are always written, and empty when null. Example:
                        ' Quantity 5, MRP null, RetailerPrice 40 and ApproxValue 200 give
                        ' Quantity="5" MRP="" RetailerPrice="40" ApproxValue="200". The values are
                        ' copied as returned, and nothing is computed here.
                        If reader.IsDBNull(reader.GetOrdinal("Quantity")) = False Then product.SetAttribute("Quantity", CStr(reader.GetValue(reader.GetOrdinal("Quantity")))) Else product.SetAttribute("Quantity", "")
                        ' CStr uses the current culture, so a decimal such as 40.5 may come out as
                        ' "40,5" under some regional settings.
                        If reader.IsDBNull(reader.GetOrdinal("MRP")) = False Then product.SetAttribute("MRP", CStr(reader.GetValue(reader.GetOrdinal("MRP")))) Else product.SetAttribute("MRP", "")
                        If reader.IsDBNull(reader.GetOrdinal("RetailerPrice")) = False Then product.SetAttribute("RetailerPrice", CStr(reader.GetValue(reader.GetOrdinal("RetailerPrice")))) Else product.SetAttribute("RetailerPrice", "")
                        If reader.IsDBNull(reader.GetOrdinal("ApproxValue")) = False Then product.SetAttribute("ApproxValue", CStr(reader.GetValue(reader.GetOrdinal("ApproxValue")))) Else product.SetAttribute("ApproxValue", "")
                        OdDetail.DocumentElement.AppendChild(product)
                    End While
                    ' Attribute values are escaped when the XML is written out, so product names
                    ' with quotes or ampersands still give well-formed text.
                    GetProduct4OrdDetail = OdDetail.OuterXml
                Else
                    GetProduct4OrdDetail = "Record Not Found"
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If reader IsNot Nothing Then reader.Close()
                If dataCmd IsNot Nothing Then dataCmd.Dispose()
            End Try
        End Function


    End Class
End Namespace
