' Loads a single universal product row and runs product-related lookups through stored procedures.
' Constructors that take a Condition pass it to the base class and then load the matching row
' straight away. An instance built that way either holds the row's data or is never created. Every
' lookup builds a fresh command bound to the shared Connection and Transaction, so it runs inside
' whatever transaction the object was given. Results come back as a filled DataSet or DataTable, a
' single string, or an XML string built from the first result row.
Imports System.Data
Imports System.Data.Common

Namespace Data4Sql
    ''' <summary>
    ''' Holds one product's fields, filled through the inherited SetFieldValuesToFieldMembers, and
    ''' issues every query on the connection and transaction handed to its constructor.
    ''' </summary>
    <Serializable()> _
    Public Class UniversalProduct
        Inherits GenericUniversalProduct

#Region " Constructors "

        ''' <summary>
        ''' Passes Nothing as the transaction and otherwise behaves like the two-argument overload
        ''' below.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Neither condition-less constructor reads a row; they only assign ActionCommand a new
        ''' command from CreateCommand.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' The shorter Condition overloads all chain to the full constructor, using Nothing for an
        ''' omitted transaction, False for IsLockRequired and DBRowLockType.NoLock.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Hands the condition and lock settings to the base, creates ActionCommand, then loads the
        ''' row at once. A condition matching no row raises UniversalProductNotFoundException out of
        ''' the constructor, and one matching several rows raises UniversalProductOverflowException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()
            Try
                ' Nothing is passed because the override below ignores its Reader argument and
                ' opens its own reader.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As UniversalProductNotFoundException
                Throw ex
            Catch ex As UniversalProductOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Runs the select built by CreateSelectQuery and requires exactly one row. Zero rows
        ''' throws NotFound. One row is handed, already positioned, to the base overload, which
        ''' copies its columns into members. A second successful Read throws Overflow. Both
        ''' exceptions carry Condition so the caller can see which filter failed.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With
                Dim Reader1 As DbDataReader = Command.ExecuteReader()
                If Reader1.HasRows Then
                    ' Moves to the first row so the base overload receives a reader positioned on
                    ' it.
                    Reader1.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(Reader1)
                    Catch
                        Reader1.Close()
                        Command.Dispose()
                        Throw
                    End Try
                    ' A second row means the condition is not unique. For example, two rows for
                    ' the same filter throw Overflow even though the members were already filled
                    ' from the first row.
                    If Reader1.Read() Then
                        Reader1.Close()
                        Command.Dispose()
                        Throw New UniversalProductOverflowException(Condition)
                    Else
                        Reader1.Close()
                        Command.Dispose()
                    End If
                Else
                    ' With no rows nothing is copied into the members.
                    Reader1.Close()
                    Command.Dispose()
                    Throw New UniversalProductNotFoundException(Condition)
                End If
            Catch ex As UniversalProductNotFoundException
                Throw ex
            Catch ex As UniversalProductOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Chooses one of three stored procedures by exact match on SupplierType. "All" sends the
        ''' product code and STCode, and "My Prefered Suppliers" sends the product code and
        ''' CustomerCode. Any other text, Nothing included, falls to the district-wise procedure
        ''' with DistrictCode. Arguments the chosen branch does not use are ignored.
        ''' </summary>
        Public Function GetSuppliersType(ByVal DistrictCode As Integer, ByVal SupplierType As String, ByVal CustomerCode As String, ByVal STCode As Object) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                If SupplierType = "All" Then
                    Command.CommandText = "ssp_GetAllSuppliers"
                    Command.Parameters.Add(CreateParameter("upCode", Me.ProductCode))
                    Command.Parameters.Add(CreateParameter("StateCode", STCode))
                ElseIf SupplierType = "My Prefered Suppliers" Then
                    Command.CommandText = "ssp_GetPreferedSuppliers"
                    Command.Parameters.Add(CreateParameter("upCode", Me.ProductCode))
                    Command.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                Else
                    Command.CommandText = "ssp_GetDistrictWiseSuppliers"
                    Command.Parameters.Add(CreateParameter("upCode", Me.ProductCode))
                    Command.Parameters.Add(CreateParameter("districtCode", DistrictCode))
                End If
                ' Fill executes the command and loads every result set the procedure returns into
                ' the DataSet as separate tables.
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Suppliers for this instance's ProductCode within CityCode. Filling a DataTable keeps
        ''' only the first result set, and an empty result gives a table with no rows.
        ''' </summary>
        Public Function GetSuppliers(ByVal CityCode As Integer) As DataTable
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Dt As DataTable
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetSuppliers4UProduct"
                Command.Parameters.Add(CreateParameter("upCode", Me.ProductCode))
                Command.Parameters.Add(CreateParameter("cityCode", CityCode))
                Adapter = CreateAdapter(Command)
                Dt = New DataTable()
                Adapter.Fill(Dt)
                Return Dt
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Dt.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Unlike GetSuppliers, the product code comes from the ProdCode argument rather than from
        ''' this instance, so no loaded row is needed.
        ''' </summary>
        Public Function GetDrugs(ByVal ProdCode As Integer) As DataTable
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Dt As DataTable
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetDrugs4UProduct"
                Command.Parameters.Add(CreateParameter("upCode", ProdCode))
                Adapter = CreateAdapter(Command)
                Dt = New DataTable()
                Adapter.Fill(Dt)
                Return Dt
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Dt.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Returns the DivisionName column of the first row. It returns Nothing when the procedure
        ''' yields no rows or the column is null, and any further rows are ignored.
        ''' </summary>
        Public Function GetDivision4OrderPOFile(ByVal UniversalProductCode As Integer) As String
            Dim Command As DbCommand
            Dim Reader As DbDataReader
            Dim Ret As String
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetDivision4OrderPOFile"
                Command.Parameters.Add(CreateParameter("UniversalProductCode", UniversalProductCode))
                Reader = Command.ExecuteReader()
                If (Reader.HasRows) Then
                    Reader.Read()
                    If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then
                        Ret = Reader.GetValue(Reader.GetOrdinal("DivisionName"))
                    End If
                End If
                Return Ret
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                ' The reader is closed only if ExecuteReader got far enough to assign it.
                If Reader IsNot Nothing Then Reader.Close()
            End Try
        End Function

        ''' <summary>
        ''' Keyed by the UniversalProductCode argument, not by this instance's ProductCode; every
        ''' result set becomes a table.
        ''' </summary>
        Public Function GetSupplier4Order(ByVal UniversalProductCode As Integer) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetSupplier4Order"
                Command.Parameters.Add(CreateParameter("UniversalProductCode", UniversalProductCode))
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Passes drug code, strength and Type straight through, so filtering and matching rules
        ''' live entirely in the procedure.
        ''' </summary>
        Public Function GetEquivalentProducts4Drugs(ByVal DCode As String, ByVal DStrength As String, ByVal Type As Integer) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetEquivalentProducts4Drugs"
                Command.Parameters.Add(CreateParameter("DCode", DCode))
                Command.Parameters.Add(CreateParameter("DStrength", DStrength))
                Command.Parameters.Add(CreateParameter("Type", Type))
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Same pattern as the drug variant, keyed by a product code and Type instead of a drug
        ''' code and strength.
        ''' </summary>
        Public Function GetEquivalentProducts(ByVal PCode As Integer, ByVal Type As Integer) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetEquivalentProducts"
                Command.Parameters.Add(CreateParameter("PCode", PCode))
                Command.Parameters.Add(CreateParameter("Type", Type))
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' The value travels under the parameter name Count, not DCount.
        ''' </summary>
        Public Function GetEquivalenceProducts(ByVal DCount As Integer) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetEquivalenceProducts"
                Command.Parameters.Add(CreateParameter("Count", DCount))
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Returns all rows of ssp_GetPrefSupplier4Order for the product and customer.
        ''' GetPriorityPrefSupplier4Order below reduces the related result to one row.
        ''' </summary>
        Public Function GetPrefSupplier4Order(ByVal UniversalProductCode As Integer, ByVal CustomerCode As String) As DataSet
            Dim Adapter As DbDataAdapter
            Dim Command As DbCommand
            Dim Ds As DataSet
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetPrefSupplier4Order"
                Command.Parameters.Add(CreateParameter("UniversalProductCode", UniversalProductCode))
                Command.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                Adapter = CreateAdapter(Command)
                Ds = New DataSet()
                Adapter.Fill(Ds)
                Return Ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                Adapter.Dispose()
                Ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Serialises only the first row into the form &lt;Suppliers&gt;&lt;Supplier
        ''' .../&gt;&lt;/Suppliers&gt;, with one attribute per column. With no rows it returns the
        ''' plain text "Record Not Found", so callers must test for that string before treating the
        ''' result as XML.
        ''' </summary>
        Public Function GetPriorityPrefSupplier4Order(ByVal UniversalProductCode As Integer, ByVal CustomerCode As String) As String
            Dim Command As DbCommand
            Dim Reader As DbDataReader
            Dim Ret As String
            Dim Xd As xml.XmlDocument
            Dim Xe As xml.XmlElement
            Try
                Command = CreateCommand()
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "ssp_GetPriorityPrefSupplier4Order"
                Command.Parameters.Add(CreateParameter("UniversalProductCode", UniversalProductCode))
                Command.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                Reader = Command.ExecuteReader()
                If (Reader.HasRows) Then
                    Xd = New xml.XmlDocument()
                    Xd.LoadXml("<Suppliers></Suppliers>")
                    Reader.Read()
                    Xe = Xd.CreateElement("Supplier")
                    ' A null column becomes an empty attribute instead of being left out, so the
                    ' element carries all five attributes. For example, SupplierCode 12 with a
                    ' null Offer gives SupplierCode="12" Offer="".
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierName")) Then
                        Xe.SetAttribute("SupplierName", Reader.GetValue(Reader.GetOrdinal("SupplierName")))
                    Else
                        Xe.SetAttribute("SupplierName", "")
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                        Xe.SetAttribute("SupplierCode", Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
                    Else
                        Xe.SetAttribute("SupplierCode", "")
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("Offer")) Then
                        Xe.SetAttribute("Offer", Reader.GetValue(Reader.GetOrdinal("Offer")))
                    Else
                        Xe.SetAttribute("Offer", "")
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                        Xe.SetAttribute("MRP", Reader.GetValue(Reader.GetOrdinal("MRP")))
                    Else
                        Xe.SetAttribute("MRP", "")
                    End If
                    If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then
                        Xe.SetAttribute("RetailerPrice", Reader.GetValue(Reader.GetOrdinal("RetailerPrice")))
                    Else
                        Xe.SetAttribute("RetailerPrice", "")
                    End If
                    ' The single Supplier element goes under the root; rows after the first are
                    ' never read.
                    Xd.DocumentElement.AppendChild(Xe)
                    Ret = Xd.OuterXml
                Else
                    Ret = "Record Not Found"
                End If
                Return Ret
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                If Reader IsNot Nothing Then Reader.Close()
            End Try
        End Function

    End Class
End Namespace
