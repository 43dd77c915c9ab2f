Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
''' <summary>
''' Binds the generated CBank record to SQL Server. The first constructor gives an empty record; the
''' second loads exactly one row matching a SQL condition and otherwise throws
''' CBankNotFoundException or CBankOverflowException. Callers can catch the not-found case to start
''' a new record, as UpdateTaxMaster does with Tax.
''' </summary>
<Serializable()> _
Public Class CBank
    Inherits GenericCBank
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs first. The SqlCommand and MSSQL connection type are then set
        ' for the base class's later database work.
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The Condition, Connection and Transaction given here are what the load below reads back
        ' through the base class, so they must be usable before the constructor ends.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        ' Passing Nothing is enough because this class's override opens its own reader. The catch
        ' blocks hand the lookup exceptions to the caller, and since New then throws, the caller
        ' receives no half-loaded object.
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As CBank.CBankNotFoundException
            Throw nfex
        Catch oex As CBank.CBankOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Replaces the base load. It runs its own SELECT, then hands the positioned reader to the base
    ''' implementation, which copies the row's columns into the fields. The Reader argument is
    ''' ignored.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Condition is pasted in as raw WHERE text, so the caller must supply quoted values:
            ' Condition "Code = 'C1'" gives SELECT * FROM <Table> WHERE Code = 'C1'.
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            ' Setting the transaction lets the query run on a connection that already has one
            ' open, and lets it see rows written earlier in that transaction.
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            ' Exactly one matching row is required. Zero rows throws the not-found exception. A
            ' second row throws the overflow exception, after the first row has already been
            ' copied into the fields.
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                If Dr.Read() = True Then
                    ' The reader and command are closed on every path before a throw, so the
                    ' connection is free for the next command. SqlClient allows one open reader
                    ' per connection unless multiple active result sets are enabled.
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New CBankOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New CBankNotFoundException(Condition)
            End If
        Catch ex As CBankNotFoundException
            Throw ex
        Catch ex As CBankOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

''' <summary>
''' Same one-row load contract as CBank, raising CChequeNotFoundException or
''' CChequeOverflowException. It adds a shared DeleteAll for bulk removal inside a caller's
''' transaction.
''' </summary>
<Serializable()> _
Public Class CCheque
    Inherits GenericCCheque
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition is kept for the load below; IsLockRequired is only passed on to the base
        ' class.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As CCheque.CChequeNotFoundException
            Throw nfex
        Catch oex As CCheque.CChequeOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The query text is built from Table and the raw Condition, so quoting of values is
            ' the caller's job.
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                ' A second row after the first means the condition is not unique and raises
                ' CChequeOverflowException, even though the fields were already filled.
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New CChequeOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New CChequeNotFoundException(Condition)
            End If
        Catch ex As CChequeNotFoundException
            Throw ex
        Catch ex As CChequeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#Region "methods"
    ''' <summary>
    ''' Deletes from the fixed table name CCheques, not from Table, inside the given transaction.
    ''' With Criteria Nothing every row is removed; otherwise Criteria becomes a raw WHERE clause,
    ''' so "ChequeNo = 5" gives Delete From CCheques where ChequeNo = 5.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Try
            Dim SqlCmd As String = "Delete From CCheques"
            If Criteria IsNot Nothing Then
                SqlCmd &= " where " & Criteria
            End If
            Dim Cmd As New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = SqlCmd
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 means the delete runs with no time limit instead of the
                ' default.
                .CommandTimeout = 0
            End With

            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class

''' <summary>
''' Same load contract for CCreditDebitNote, with its own not-found and overflow exceptions and a
''' DeleteAll on the CCreditDebitNote table.
''' </summary>
<Serializable()> _
Public Class CCreditDebitNote
    Inherits GenericCCreditDebitNote
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Runs the load at once, so a credit or debit note built with a condition is always
            ' filled from exactly one row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As CCreditDebitNote.CCreditDebitNoteNotFoundException
            Throw nfex
        Catch oex As CCreditDebitNote.CCreditDebitNoteOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New CCreditDebitNoteOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New CCreditDebitNoteNotFoundException(Condition)
            End If
        Catch ex As CCreditDebitNoteNotFoundException
            Throw ex
        Catch ex As CCreditDebitNoteOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#Region "methods"
    ''' <summary>
    ''' Works like CCheque.DeleteAll, but on CCreditDebitNote. The table name is written into the
    ''' text rather than taken from Table, so a rename of the table must also be made here.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Try
            Dim SqlCmd As String = "Delete From CCreditDebitNote"
            If Criteria IsNot Nothing Then
                SqlCmd &= " where " & Criteria
            End If
            Dim Cmd As New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = SqlCmd
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class

''' <summary>
''' Same one-row load contract for ChangedOptionDetail, with ChangedOptionDetailNotFoundException
''' when nothing matches and ChangedOptionDetailOverflowException when several rows do.
''' </summary>
<Serializable()> _
Public Class ChangedOptionDetail
    Inherits GenericChangedOptionDetail
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As ChangedOptionDetail.ChangedOptionDetailNotFoundException
            Throw nfex
        Catch oex As ChangedOptionDetail.ChangedOptionDetailOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The SELECT returns every column, and the base implementation maps them into the
            ' fields.
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New ChangedOptionDetailOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                ' The reader is closed even when empty, before the not-found exception leaves the
                ' method, so the shared connection can run the caller's next command.
                Dr.Close()
                Cmd.Dispose()
                Throw New ChangedOptionDetailNotFoundException(Condition)
            End If
        Catch ex As ChangedOptionDetailNotFoundException
            Throw ex
        Catch ex As ChangedOptionDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class

''' <summary>
''' Same one-row load contract for ChatInformation, with its own not-found and overflow exceptions.
''' </summary>
<Serializable()> _
Public Class ChatInformation
    Inherits GenericChatInformation
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Builds a ChatInformation loaded from the single row the condition selects; the load
        ' follows immediately.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As ChatInformation.ChatInformationNotFoundException
            Throw nfex
        Catch oex As ChatInformation.ChatInformationOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                ' Only the first matching row is copied; finding a second one raises
                ' ChatInformationOverflowException.
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New ChatInformationOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New ChatInformationNotFoundException(Condition)
            End If
        Catch ex As ChatInformationNotFoundException
            Throw ex
        Catch ex As ChatInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class

''' <summary>
''' Same one-row load contract for ChequeBookMaster, plus two shared query helpers that run on a
''' connection and transaction passed in by the caller.
''' </summary>
<Serializable()> _
Public Class ChequeBookMaster
    Inherits GenericChequeBookMaster
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As ChequeBookMaster.ChequeBookMasterNotFoundException
            Throw nfex
        Catch oex As ChequeBookMaster.ChequeBookMasterOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            ' HasRows decides between loading and the not-found exception before any Read is
            ' attempted.
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New ChequeBookMasterOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New ChequeBookMasterNotFoundException(Condition)
            End If
        Catch ex As ChequeBookMasterNotFoundException
            Throw ex
        Catch ex As ChequeBookMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns the highest ChequeBookId. On an empty table MAX yields NULL, the IsDBNull check
    ''' skips the assignment, and the result is 0.
    ''' </summary>
    Public Shared Function GetLastChequeBookId(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Try
            Dim Cmd As New SqlCommand
            With Cmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Max(ChequeBookId)from ChequeBookMaster"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim Dr As SqlDataReader = Cmd.ExecuteReader()
            ' The value is held as Integer and widened to Long on return, so the maximum read must
            ' fit in the Integer range.
            Dim ChequeBookId As Integer
            Try
                If Dr.Read = True Then
                    If IsDBNull(Dr(0)) = False Then
                        ChequeBookId = Dr(0)
                    End If
                End If
            Finally
                ' Finally closes the reader and disposes the command even when reading fails,
                ' freeing the connection for the caller's next command.
                Dr.Close()
                Cmd.Dispose()
            End Try
            Return ChequeBookId
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs Criteria as a complete SQL statement, not a WHERE clause, and returns the first column
    ''' of the first row converted to String. No row, or a NULL value, gives Nothing; for example
    ''' Select Max(ChequeBookId) from ChequeBookMaster on an empty table returns Nothing.
    ''' </summary>
    Public Shared Function GetResult(ByVal Criteria As String, ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As String
        Try

            Dim Cmd As New SqlCommand
            With Cmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim Dr As SqlDataReader = Cmd.ExecuteReader()
            Dim Result As String
            If Dr.Read = True Then
                If IsDBNull(Dr(0)) = False Then
                    Result = Dr(0)
                End If
            End If
            ' Closing the reader frees the connection for the next command on it.
            Dr.Close()
            Return Result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

''' <summary>
''' Same one-row load contract for ChequePrintTemplate, with its own not-found and overflow
''' exceptions.
''' </summary>
<Serializable()> _
Public Class ChequePrintTemplate
    Inherits GenericChequePrintTemplate
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        ' A missing or duplicated template surfaces here as the matching exception from the load.
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As ChequePrintTemplate.ChequePrintTemplateNotFoundException
            Throw nfex
        Catch oex As ChequePrintTemplate.ChequePrintTemplateOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                ' The second Read only checks for an extra match; the fields already hold the
                ' first row when ChequePrintTemplateOverflowException is thrown.
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New ChequePrintTemplateOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New ChequePrintTemplateNotFoundException(Condition)
            End If
        Catch ex As ChequePrintTemplateNotFoundException
            Throw ex
        Catch ex As ChequePrintTemplateOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class

''' <summary>
''' Same one-row load contract for ChequeWriting, with ChequeWritingNotFoundException and
''' ChequeWritingOverflowException.
''' </summary>
<Serializable()> _
Public Class ChequeWriting
    Inherits GenericChequeWriting
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        ' The constructor finishes only when exactly one ChequeWriting row matched the condition.
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As ChequeWriting.ChequeWritingNotFoundException
            Throw nfex
        Catch oex As ChequeWriting.ChequeWritingOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            ' The command joins the caller's transaction so it can run while that transaction is
            ' open on the connection.
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New ChequeWritingOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New ChequeWritingNotFoundException(Condition)
            End If
        Catch ex As ChequeWritingNotFoundException
            Throw ex
        Catch ex As ChequeWritingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class

''' <summary>
''' Same one-row load contract for City, with CityNotFoundException and CityOverflowException.
''' </summary>
<Serializable()> _
Public Class City
    Inherits GenericCity
    'This region implements your custom code
#Region "Custom Code"
    'Overload 1: meant for generating an empty object
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    'Overload 2: meant for generating filled object
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        ' Loads the city at construction, so a failed lookup stops the object from being created.
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nfex As City.CityNotFoundException
            Throw nfex
        Catch oex As City.CityOverflowException
            Throw oex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlCmd As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(SqlCmd, Connection)
            Cmd.Transaction = Transaction
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            ' With no matching row the not-found exception carries the Condition text for the
            ' caller to report.
            If Dr.HasRows() = True Then
                Dr.Read()
                MyBase.SetFieldValuesToFieldMembers(Dr)
                ' A second matching row raises CityOverflowException after the first row has been
                ' copied into the fields.
                If Dr.Read() = True Then
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New CityOverflowException(Condition)
                End If
                Dr.Close()
                Cmd.Dispose()
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New CityNotFoundException(Condition)
            End If
        Catch ex As CityNotFoundException
            Throw ex
        Catch ex As CityOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class
End Namespace
