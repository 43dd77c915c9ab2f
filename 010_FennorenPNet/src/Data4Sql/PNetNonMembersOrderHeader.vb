Imports Fennoren.X.Data.Db
Namespace Data4Sql
    <Serializable()> _
    Partial Public Class PNetNonMembersOrderHeader
        Inherits GenericPNetNonMembersOrderHeader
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
            Catch knfExcp As PNetNonMembersOrderHeaderNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetNonMembersOrderHeaderOverflowException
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
        ' <exceptions cref="PNetNonMembersOrderHeaderOverflowException">When the condition to the
        ' constructor retrieves more than one row of data.</exception>
        ' <exceptions cref="PNetNonMembersOrderHeaderNotFoundException">When the condition to the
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
                    Try
                        myDR.Read() ' The pointer needs to be brought to the first record.
                        ' The members hold the first row even if the overflow check below then throws.
                        MyBase.SetFieldValuesToFieldMembers(myDR)
                    Catch
                        myDR.Close()
                        myCmd.Dispose()
                        Throw
                    End Try

                    'Now, check the overflow condition: if there is more than one
                    'row of information retrieved for the given condition.
                    If myDR.Read Then
                        'Whoops!  Overflow.  Two or more rows retrieved.
                        myDR.Close()
                        myCmd.Dispose()
                        Throw New PNetNonMembersOrderHeaderOverflowException(Me.Condition)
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
                    Throw New PNetNonMembersOrderHeaderNotFoundException(Me.Condition)
                End If

            Catch knfExcp As PNetNonMembersOrderHeaderNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetNonMembersOrderHeaderOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                Throw sysExcp
            End Try


        End Sub

        ''' <summary>
        ''' Lists a supplier's orders from non-members between the two dates as XML: one Order
        ''' element per row under an OrderHeader root. With no rows it returns the literal text
        ''' "Record Not Found", so a caller must check for that string before parsing.
        ''' </summary>
        Public Function GetCustomer4NonMembersOrdHead(ByVal SupplierCode As String, ByVal fromDate As Date, ByVal toDate As Date) As System.String
            Dim dataCmd As System.Data.Common.DbCommand
            Dim reader As System.Data.Common.DbDataReader
            Try
                dataCmd = Me.CreateCommand()
                With dataCmd
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetCustomer4NonMembersOrdHead"
                    ' Each name given here has to match a parameter the stored procedure declares.
                    .Parameters.Add(Me.CreateParameter("SupplierCode", SupplierCode))
                    .Parameters.Add(Me.CreateParameter("fromDate", fromDate))
                    .Parameters.Add(Me.CreateParameter("toDate", toDate))
                End With

                reader = dataCmd.ExecuteReader
                ' Empty results are caught before any element is built, so an empty OrderHeader
                ' root is never returned.
                If reader.HasRows = True Then
                    Dim order As System.Xml.XmlElement
                    Dim Odhead As System.Xml.XmlDocument
                    Odhead = New System.Xml.XmlDocument
                    Odhead.LoadXml("<OrderHeader></OrderHeader>")
                    While reader.Read = True
                        order = Odhead.CreateElement("Order")
                        ' GetOrdinal fails on an unknown column name, so the procedure must return
                        ' every column read here, even when its value is null.
                        If reader.IsDBNull(reader.GetOrdinal("CustomerName")) = False Then order.SetAttribute("CustomerName", CStr(reader.GetValue(reader.GetOrdinal("CustomerName"))))
                        ' Non-member rows carry no customer code. The attribute is always written
                        ' empty, so each element has the same attributes as in the member listing.
                        order.SetAttribute("CustomerCode", "")
                        If reader.IsDBNull(reader.GetOrdinal("OrderNumber")) = False Then order.SetAttribute("OrderNumber", CStr(reader.GetValue(reader.GetOrdinal("OrderNumber"))))
                        ' CStr formats dates and numbers with the current culture, so the text of
                        ' OrderDate and TotalValue follows the running thread's regional settings.
                        If reader.IsDBNull(reader.GetOrdinal("OrderDate")) = False Then order.SetAttribute("OrderDate", CStr(reader.GetValue(reader.GetOrdinal("OrderDate"))))
                        If reader.IsDBNull(reader.GetOrdinal("NoOfItem")) = False Then order.SetAttribute("NoOfItem", CStr(reader.GetValue(reader.GetOrdinal("NoOfItem"))))
                        ' A null total still gives an empty TotalValue attribute, while the other
                        ' null columns leave their attribute out. Example: CustomerName "A",
                        ' OrderNumber 12, NoOfItem 3, with a null date and total, gives <Order
                        ' CustomerName="A" CustomerCode="" OrderNumber="12" NoOfItem="3"
                        ' TotalValue="" />.
                        If reader.IsDBNull(reader.GetOrdinal("TotalValue")) = False Then order.SetAttribute("TotalValue", CStr(reader.GetValue(reader.GetOrdinal("TotalValue")))) Else order.SetAttribute("TotalValue", "")
                        Odhead.DocumentElement.AppendChild(order)
                    End While
                    ' Attribute values are escaped when the XML is written out, so names with
                    ' quotes or ampersands still give well-formed text.
                    GetCustomer4NonMembersOrdHead = Odhead.OuterXml
                Else
                    GetCustomer4NonMembersOrdHead = "Record Not Found"
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If dataCmd IsNot Nothing Then dataCmd.Dispose()
                If reader IsNot Nothing Then reader.Close()
            End Try
        End Function
    End Class
End Namespace
