Imports Fennoren
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Enums
Imports Fennoren.DShopaidExceptions

''' <summary>
''' Binds the generic report option to SQL Server by supplying a SqlCommand as ActionCommand and the
''' MSSQL connection type. It loads a single row selected by a condition, and its shared helpers
''' count, read or delete rows in the ReportOptions table directly.
''' </summary>
<Serializable()> _
Public Class ReportOption
    Inherits GenericReportOption

    ''' <summary>
    ''' Builds an empty instance without reading the database. ActionCommand is set to a new
    ''' SqlCommand so that the base class's command-based operations run against SQL Server.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Loads the record during construction. The base constructor runs first so that Table,
    ''' Condition, Connection, Transaction and IsLockRequired are set before
    ''' SetFieldValuesToFieldMembers reads them. Construction fails with
    ''' ReportOptionNotFoundException when no row matches and with ReportOptionOverflowException
    ''' when more than one row does.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override runs its own query and never reads its Reader
            ' argument.
            SetFieldValuesToFieldMembers(Nothing)

        Catch nfex As ReportOptionNotFoundException
            ' Each caught type is thrown again, so callers can still catch the specific not-found
            ' and overflow types.
            Throw nfex

        Catch ofex As ReportOptionOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Ignores Reader and runs its own SELECT built from Table and Condition. Condition is inserted
    ''' as it stands after WHERE, so it must be a complete SQL predicate such as ReportId=5. The
    ''' lookup must yield exactly one row. That row goes to the base override to fill the fields;
    ''' zero rows raise the not-found exception and a second row raises the overflow exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            ' UPDLOCK makes SQL Server hold update locks on the rows read. The locks last until
            ' the enclosing transaction ends, so they outlive the statement only when Transaction
            ' is set.
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            cmd = New SqlCommand(sSQL, Connection)
            ' When Transaction is Nothing the command runs without a transaction, which SqlCommand
            ' accepts only if the connection has no pending transaction.
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                ' HasRows guarantees that this first Read succeeds, which positions the reader on
                ' the row the base copies into the fields.
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                ' A second successful Read means Condition matched more than one row. By the time
                ' the overflow exception is thrown, the fields already hold the first row's
                ' values.
                If rdr.Read() Then
                    ' The reader and command are closed before each throw. The Finally block
                    ' checks IsClosed before closing again, and disposing a command twice has no
                    ' further effect.
                    rdr.Close()
                    cmd.Dispose()

                    Throw New ReportOptionOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()

                Throw New ReportOptionNotFoundException(Condition)
            End If

        Catch nfex As ReportOptionNotFoundException
            Throw nfex

        Catch ofex As ReportOptionOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        Finally
            ' Finally runs on every path, including exceptions from ExecuteReader or from the base
            ' mapping, where the explicit cleanup above is skipped. rdr is still Nothing if
            ' ExecuteReader threw.
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of ReportOptions rows for ReportId rather than a flag: 0 means none
    ''' exist. For example, ReportId 12 gives "Select count(*) from ReportOptions where
    ''' ReportId=12". TempCon must be an open SqlConnection, because it is assigned to
    ''' SqlCommand.Connection and ExecuteScalar needs an open connection.
    ''' </summary>
    Public Shared Function IsReportOptionExist(ByVal ReportId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
        Dim tempInteger As Integer = 0
        Try
            Dim sSQLForDelete As String
            sSQLForDelete = "Select count(*) from ReportOptions where ReportId=" & ReportId
            Dim dsAddress As DataSet = Nothing
            Dim command As SqlCommand = New SqlCommand()
            command.Connection = (TempCon)
            If Not TempTrans Is Nothing Then
                command.Transaction = TempTrans
            End If
            ' A CommandTimeout of 0 lets the command wait without a time limit.
            command.CommandTimeout = 0
            command.CommandType = CommandType.Text
            command.CommandTimeout = 0
            command.CommandText = sSQLForDelete
            ' COUNT(*) always returns one integer row, so CInt never receives DBNull here.
            tempInteger = CInt(command.ExecuteScalar)

        Catch ex As Exception
            Throw ex

        End Try
        Return tempInteger
    End Function
    ''' <summary>
    ''' Returns every ReportOptions row in the first table of a new DataSet. Fill opens a closed
    ''' connection itself and closes it afterwards. An empty ReportOptions table yields a DataSet
    ''' whose table has no rows.
    ''' </summary>
    Public Shared Function GetAllReportOptions(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        Dim tempDataSet As DataSet
        Try
            Dim sSQLForDelete As String
            sSQLForDelete = "Select * from ReportOptions"
            Dim dsAddress As DataSet = Nothing
            Dim command As SqlCommand = New SqlCommand()
            command.Connection = (TempCon)
            If Not TempTrans Is Nothing Then
                command.Transaction = TempTrans
            End If
            command.CommandTimeout = 0
            command.CommandType = CommandType.Text
            command.CommandTimeout = 0
            command.CommandText = sSQLForDelete
            Dim adapter As SqlDataAdapter = New SqlDataAdapter()
            adapter.SelectCommand = command
            dsAddress = New DataSet()
            adapter.Fill(dsAddress)
            tempDataSet = dsAddress
        Catch ex As Exception
            Throw ex

        End Try
        Return tempDataSet
    End Function


    ''' <summary>
    ''' When Criteria is Nothing, the whole table is truncated; otherwise Criteria is appended
    ''' unchanged as the WHERE clause. The result is the count from ExecuteNonQuery. For a DELETE
    ''' this is the number of rows removed, so Criteria "ReportId=5" matching two rows returns 2.
    ''' TRUNCATE reports no row count, so that branch returns -1.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim cmd As SqlCommand
        Dim iRowCount As Integer
        Try
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            ' Assigning Nothing leaves the command outside any transaction.
            cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            Dim sSQL As String
            If Criteria Is Nothing Then
                sSQL = "Truncate Table ReportOptions"
            Else
                sSQL = "delete from ReportOptions where " & Criteria
            End If
            cmd.CommandText = sSQL
            Return cmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function
End Class

''' <summary>
''' SQL Server binding for print-info records. It follows the same single-row load as ReportOption
''' and adds a shared lookup that reads through the dvw_ReportPrintInfo view instead of the table.
''' </summary>
<Serializable()> _
Public Class ReportPrintInfo
    Inherits GenericReportPrintInfo

    ''' <summary>
    ''' Creates an empty instance without a database read; only the command type and connection type
    ''' are set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Loads immediately. A missing row raises ReportPrintInfoNotFoundException and a duplicate
    ''' raises ReportPrintInfoOverflowException out of the constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch nfex As ReportPrintInfoNotFoundException
            Throw nfex

        Catch ofex As ReportPrintInfoOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Follows the same one-row rule as ReportOption. Condition must be a complete SQL predicate,
    ''' and UPDLOCK is added when IsLockRequired is set.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            cmd = New SqlCommand(sSQL, Connection)
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                If rdr.Read() Then
                    rdr.Close()
                    cmd.Dispose()

                    Throw New ReportPrintInfoOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()

                Throw New ReportPrintInfoNotFoundException(Condition)
            End If

        Catch nfex As ReportPrintInfoNotFoundException
            Throw nfex

        Catch ofex As ReportPrintInfoOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        Finally
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads ReportId, PrintId, PrintName and SetAsDefault for one report and print pair into a new
    ''' DataSet. For example, ReportId 3 and PrintId 7 run "...from
    ''' dvw_ReportPrintInfo&lt;tab&gt;where ReportId=3 and PrintId=7". No match gives a table with
    ''' those columns but no rows.
    ''' </summary>
    Public Shared Function GetReportPrintInto(ByVal ReportId As Integer, ByVal PrintId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        Dim tempDataSet As DataSet
        Try
            Dim sSQLForReportSelect As String
            ' The vbTab character only separates the view name from WHERE; SQL Server treats it as
            ' whitespace.
            sSQLForReportSelect = "select ReportId,PrintId,PrintName,SetAsDefault from dvw_ReportPrintInfo" & vbTab & "where ReportId=" & ReportId & " and PrintId=" & PrintId
            Dim dsReport As DataSet = Nothing
            Dim commandReportAllfield As SqlCommand = New SqlCommand()
            commandReportAllfield.Connection = (TempCon)
            ' The transaction is attached only when one is supplied, so the lookup can also run on
            ' a connection with no transaction.
            If Not TempTrans Is Nothing Then
                commandReportAllfield.Transaction = TempTrans
            End If
            commandReportAllfield.CommandTimeout = 0
            commandReportAllfield.CommandType = CommandType.Text
            commandReportAllfield.CommandText = sSQLForReportSelect
            Dim adapterReportAllField As SqlDataAdapter = New SqlDataAdapter()
            adapterReportAllField.SelectCommand = commandReportAllfield
            dsReport = New DataSet()
            adapterReportAllField.Fill(dsReport)
            tempDataSet = dsReport
        Catch ex As Exception
            Throw ex

        End Try
        Return tempDataSet
    End Function
End Class

''' <summary>
''' SQL Server binding for customized print-info records. When no customized row matches, the
''' loading constructor falls back to the plain ReportPrintInfo table. A shared routine maintains
''' the default-print flags across both tables.
''' </summary>
<Serializable()> _
Public Class ReportPrintInfoCustomized
    Inherits GenericReportPrintInfoCustomized

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' First tries the table set by the base. If that raises not-found, Table is switched to
    ''' "ReportPrintInfo" and the same Condition is loaded again. Overflow or other errors from the
    ''' first attempt are rethrown through the general Catch. Errors other than not-found during the
    ''' retry pass straight out of the constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ReportPrintInfoCustomizedNotFoundException
            Dim customOriginal As ReportPrintInfoCustomizedNotFoundException = ex

            Try
                ' Table keeps the value "ReportPrintInfo" after the fallback, so anything that
                ' reads Table later sees that table rather than the customized one.
                Table = "ReportPrintInfo"
                SetFieldValuesToFieldMembers(Nothing)
            Catch finalEx As ReportPrintInfoCustomizedNotFoundException
                ' A miss in the fallback table still surfaces as
                ' ReportPrintInfoCustomizedNotFoundException, carrying the same Condition.
                Throw finalEx
            End Try
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    '''	This function will load the data from the database into the members of the class.
    '''	This function also contains code to handle concurrency.
    ''' </summary>
    ''' <param name="Reader"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Zero matching rows raise ReportPrintInfoCustomizedNotFoundException, which the
        ' constructor uses to trigger its fallback. Two or more rows raise the overflow type after
        ' the first row has already been copied into the fields.
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            cmd = New SqlCommand(sSQL, Connection)
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                If rdr.Read() Then
                    rdr.Close()
                    cmd.Dispose()

                    Throw New ReportPrintInfoCustomizedOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()
                Throw New ReportPrintInfoCustomizedNotFoundException(Condition)
            End If

        Catch nfex As ReportPrintInfoCustomizedNotFoundException
            Throw nfex

        Catch ofex As ReportPrintInfoCustomizedOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        Finally
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 clears default flags for a report and print pair. Any other mode sets that pair as
    ''' default in ReportPrintInfo unless the view already flags it. Integers are concatenated into
    ''' the SQL text; only FormCode is sent as a parameter. All statements share the same command
    ''' and the optional transaction.
    ''' </summary>
    Public Shared Sub UpdateSetAsDefaultValue(ByVal mode As Short, ByVal ReportId As Integer, ByVal PrintId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal FormCode As String = Nothing, Optional ByVal FormMaster As Integer = 0)
        Dim cmd As SqlCommand
        Try
            Dim sSQL As String
            Try
                cmd = New SqlCommand()
                cmd.Connection = TempCon
                If Not TempTrans Is Nothing Then
                    cmd.Transaction = TempTrans
                End If
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.Text
                ' Without a FormCode, both tables lose the general SetAsDefault flag for the pair.
                ' With a FormCode, only the form-specific flag in the customized table is cleared.
                If mode = 1 Then
                    If FormCode Is Nothing Then
                        '---Fix for Report default Starts : 2017-03-11
                        sSQL = "Update ReportPrintInfo set SetAsDefault=0 where ReportId=" & ReportId & " and PrintId=" & PrintId
                        cmd.CommandText = sSQL
                        ' The ReportPrintInfo update runs here. CommandText is then replaced, and
                        ' the customized update runs at the shared ExecuteNonQuery below.
                        cmd.ExecuteNonQuery()
                        sSQL = "Update ReportPrintInfoCustomized set SetAsDefault=0 where ReportId=" & ReportId & " and PrintId=" & PrintId
                        '---Fix for Report default Ends
                    Else
                        ' Clears SetAsSpecificDefault only on the customized row that also matches
                        ' FormatMasters and FormatCode. For example, ReportId 4, PrintId 2,
                        ' FormMaster 9 and FormCode "X" touch only rows with all four values.
                        sSQL = "Update ReportPrintInfoCustomized set SetAsSpecificDefault=0 where ReportId=" & ReportId & " and PrintId=" & PrintId & " and FormatMasters=" & FormMaster & " and FormatCode=@FormCode"
                        cmd.Parameters.AddWithValue("@FormCode", FormCode)
                    End If
                    cmd.CommandText = sSQL
                    cmd.ExecuteNonQuery()
                Else   ' --If Mode is not 1 then check at least any print is set as default print if not then set specified print as default
                    ' The check reads the view, while the update writes ReportPrintInfo. It tests
                    ' only this same ReportId and PrintId for SetAsDefault<>0. For example, if the
                    ' view shows SetAsDefault 0 for ReportId 4 and PrintId 2, the ReportPrintInfo
                    ' row becomes 1; if the view already shows a nonzero value, nothing changes.
                    sSQL = "if not exists(select Top 1 ReportId from dvw_ReportPrintInfo where ReportId=" & ReportId & " and PrintId=" & PrintId & " and SetAsDefault<>0) Update ReportPrintInfo set SetAsDefault=1 where ReportId=" & ReportId & " and PrintId=" & PrintId
                    cmd.CommandText = sSQL
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            ' The outer Finally disposes the command even when the inner Catch rethrows. cmd is
            ' Nothing only if the SqlCommand constructor itself failed.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class

''' <summary>
''' SQL Server binding for print-link records. It uses the same construction pattern and
''' exactly-one-row load as the other classes in this file.
''' </summary>
<Serializable()> _
Public Class ReportPrintLink
    Inherits GenericReportPrintLink

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads immediately. ReportPrintLinkNotFoundException or ReportPrintLinkOverflowException
    ''' leaves the constructor when Condition matches zero rows or several rows.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch nfex As ReportPrintLinkNotFoundException
            Throw nfex

        Catch ofex As ReportPrintLinkOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Condition is inserted as raw WHERE text. The first row fills the fields through the base
    ''' override, and a second row raises overflow after the fields are already filled.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            cmd = New SqlCommand(sSQL, Connection)
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                If rdr.Read() Then
                    rdr.Close()
                    cmd.Dispose()

                    Throw New ReportPrintLinkOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()

                Throw New ReportPrintLinkNotFoundException(Condition)
            End If

        Catch nfex As ReportPrintLinkNotFoundException
            Throw nfex

        Catch ofex As ReportPrintLinkOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        Finally
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub
End Class

''' <summary>
''' SQL Server binding for print-design records. It loads exactly one row selected by a raw SQL
''' condition and honours IsLockRequired with UPDLOCK.
''' </summary>
<Serializable()> _
Public Class reportsprintdesign
    Inherits Genericreportsprintdesign


    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Loads immediately. The not-found and overflow exceptions for this type leave the constructor
    ''' when the row count is not exactly one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch nfex As reportsprintdesignNotFoundException
            Throw nfex

        Catch ofex As reportsprintdesignOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Has no Finally block: the reader and command are closed only by the Close and Dispose calls
    ''' written in each branch.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            cmd = New SqlCommand(sSQL, Connection)
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                If rdr.Read() Then
                    rdr.Close()
                    cmd.Dispose()

                    Throw New reportsprintdesignOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()

                Throw New reportsprintdesignNotFoundException(Condition)
            End If

        Catch nfex As reportsprintdesignNotFoundException
            Throw nfex

        Catch ofex As reportsprintdesignOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class

''' <summary>
''' SQL Server binding for customized print-design records. It uses the same single-row load as the
''' other classes but never adds a lock hint.
''' </summary>
<Serializable()> _
Public Class reportsprintdesignCustomized
    Inherits GenericreportsprintdesignCustomized

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Loads immediately. IsLockRequired is passed to the base, but this class's query never reads
    ''' it.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch nfex As reportsprintdesignCustomizedNotFoundException
            Throw nfex

        Catch ofex As reportsprintdesignCustomizedOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Always selects without UPDLOCK, whatever IsLockRequired holds. Zero rows raise
    ''' reportsprintdesignCustomizedNotFoundException, and a second row raises the overflow type
    ''' after the first row has filled the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sSQL As String
        Dim rdr As SqlDataReader

        Try
            sSQL = "SELECT * FROM " & Table & " WHERE " & Condition
            cmd = New SqlCommand(sSQL, Connection)
            cmd.Transaction = Transaction
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                If rdr.Read() Then
                    rdr.Close()
                    cmd.Dispose()

                    Throw New reportsprintdesignCustomizedOverflowException(Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()

                Throw New reportsprintdesignCustomizedNotFoundException(Condition)
            End If

        Catch nfex As reportsprintdesignCustomizedNotFoundException
            Throw nfex

        Catch ofex As reportsprintdesignCustomizedOverflowException
            Throw ofex

        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
