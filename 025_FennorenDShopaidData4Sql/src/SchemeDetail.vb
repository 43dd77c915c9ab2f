Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server form of the generic scheme category record. One constructor only prepares an empty
''' object. The other loads the single row selected by Condition and throws a typed exception when
''' zero or several rows match.
''' </summary>
<Serializable()> _
 Public Class SchemeCategoryDetail
    Inherits GenericSchemeCategoryDetail

    ''' <summary>
    ''' Prepares the object without touching the database. The inherited ActionCommand and
    ''' ConnectionType are set to their SQL Server forms.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection _
                 , Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The base constructor runs first, as Visual Basic requires, so Condition, Connection and
    ''' Transaction are available when the load below reads them.
    ''' </summary>
    Sub New(ByVal Condition As String _
             , ByVal Connection As IDbConnection _
             , Optional ByVal Transaction As IDbTransaction = Nothing _
             , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override opens its own reader. Any failure, including
            ' the not-found and overflow cases, leaves New, so the caller never receives a
            ' half-loaded object.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SchemeCategoryDetailNotFoundException
            Throw ex
        Catch ex As SchemeCategoryDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs SELECT * on Table filtered by Condition and needs exactly one row. Zero rows raise the
    ''' not-found exception, the first row goes to the base override, and a second row raises the
    ''' overflow exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        ' This local hides the inherited ActionCommand, so the command created and disposed here
        ' is separate from the one assigned in the constructor.
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            ' Condition is appended as SQL text. For example, Condition Code = 5 gives SELECT *
            ' FROM, then the Table value, then WHERE Code = 5.
            Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            ActionCommand = New SqlCommand(Query, Connection)
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction, so it is copied here. With Nothing, the
            ' query runs outside any transaction.
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                ' HasRows only reports that rows exist. This Read moves onto the first row so the
                ' base override sees its values.
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' A second successful Read means Condition matched more than one row. With two
                ' matching rows, row one is already handed to the base override before the
                ' overflow exception is thrown.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SchemeCategoryDetailOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                Throw New SchemeCategoryDetailNotFoundException(Condition)
            End If
        Catch ex As SchemeCategoryDetailNotFoundException
            ' The typed exceptions are rethrown on their own so callers can tell a missing record
            ' from an ambiguous Condition. Other errors, such as invalid SQL in the Condition
            ' text, are passed on too.
            Throw ex
        Catch ex As SchemeCategoryDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' TempReader stays Nothing if ExecuteReader failed, so it is checked first. A reader
            ' already closed on the normal paths is skipped.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' Same single-row loading pattern as SchemeCategoryDetail, applied to the generic scheme detail
''' record and raising the scheme detail exceptions.
''' </summary>
<Serializable()> _
Public Class SchemeDetail
    Inherits GenericSchemeDetail

    ''' <summary>
    ''' Builds an unloaded object bound to the given connection and optional transaction; no query
    ''' is run.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection _
             , Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Sub New(ByVal Condition As String _
             , ByVal Connection As IDbConnection _
             , Optional ByVal Transaction As IDbTransaction = Nothing _
             , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Loads immediately. When this call throws, the exception reaches the caller of New.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SchemeDetailNotFoundException
            Throw ex
        Catch ex As SchemeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Returns normally only when Condition selects exactly one row of Table. The row is read
    ''' through a fresh SqlDataReader opened on Connection.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            ActionCommand = New SqlCommand(Query, Connection)
            ' Enlists the command in the caller's transaction, so the read sees that transaction's
            ' own changes and is allowed on a connection that has one pending.
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                ' The reader, positioned on the first row, is handed to the base override. This
                ' must happen before the next Read, which moves off that row.
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' Zero rows already went to the not-found branch, so True here means at least two
                ' rows matched.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SchemeDetailOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                ' No row matched. The Condition text is passed to the exception constructor.
                Throw New SchemeDetailNotFoundException(Condition)
            End If
        Catch ex As SchemeDetailNotFoundException
            Throw ex
        Catch ex As SchemeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup for paths that skip the explicit Close and Dispose calls, for example when
            ' ExecuteReader throws on a malformed Condition.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub
End Class

''' <summary>
''' SQL Server form of the generic scheme header record. It is loaded by Condition with the same
''' exactly-one-row rule and its own not-found and overflow exceptions.
''' </summary>
<Serializable()> _
Public Class SchemeHeader
    Inherits GenericSchemeHeader

    ''' <summary>
    ''' Creates an empty header tied to Connection and Transaction; nothing is read.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection _
              , Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' A Condition matching no header raises SchemeHeaderNotFoundException out of New. One matching
    ''' several headers raises SchemeHeaderOverflowException.
    ''' </summary>
    Sub New(ByVal Condition As String _
             , ByVal Connection As IDbConnection _
             , Optional ByVal Transaction As IDbTransaction = Nothing _
             , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SchemeHeaderNotFoundException
            Throw ex
        Catch ex As SchemeHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Trace for one matching header: HasRows is True, the first Read positions the row and the
    ''' base override receives it. The second Read returns False and the method exits normally.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            ActionCommand = New SqlCommand(Query, Connection)
            ActionCommand.Transaction = Transaction
            ' ExecuteReader needs Connection to be open already. This method never opens or closes
            ' the connection, it only uses it.
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SchemeHeaderOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                Throw New SchemeHeaderNotFoundException(Condition)
            End If
        Catch ex As SchemeHeaderNotFoundException
            Throw ex
        Catch ex As SchemeHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing the reader frees the connection for the next command. Without multiple
            ' active result sets, a SqlConnection allows only one open reader at a time.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub
End Class


''' <summary>
''' SQL Server form of the generic cheque record. Besides the single-row load, it can take update
''' locks on the selected rows and offers a shared DeleteAll over the SCheques table.
''' </summary>
<Serializable()> _
Public Class SCheque
    Inherits GenericSCheque

    Sub New(ByVal Connection As IDbConnection _
            , Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' When IsLockRequired is True, the load takes update locks. These last past the statement only
    ''' if a Transaction is supplied; in autocommit mode they end with the statement.
    ''' </summary>
    Sub New(ByVal Condition As String _
        , ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing _
        , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Because the load happens inside New, a locked read is already in place when the
            ' caller gets the object back.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SChequeNotFoundException
            Throw ex
        Catch ex As SChequeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            ' For example, IsLockRequired True, Table T and Condition ID = 7 give SELECT * FROM T
            ' WITH (UPDLOCK) WHERE ID = 7. The update locks stop other transactions from taking
            ' update or exclusive locks on those rows until this transaction ends.
            If IsLockRequired = True Then
                Query = "SELECT * FROM " _
                        & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            End If
            ActionCommand = New SqlCommand(Query, Connection)
            ' Needed both for SqlClient to accept the command and for the UPDLOCK hint to last
            ' until the caller commits or rolls back.
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' More than one matching cheque is treated as an error rather than a choice of the
                ' first one.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SChequeOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                ' Zero matching cheques: the caller gets SChequeNotFoundException instead of an
                ' object with unset fields.
                Throw New SChequeNotFoundException(Condition)
            End If
        Catch ex As SChequeNotFoundException
            Throw ex
        Catch ex As SChequeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes from SCheques on the caller's connection and transaction. With Criteria left as
    ''' Nothing, every row is removed. Otherwise Criteria becomes the WHERE text, e.g. ID = 3 gives
    ''' Delete From SCheques where ID = 3.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim Str As String
        Dim Cmd As SqlCommand

        Try
            Str = "Delete From SCheques"
            If Criteria Is Nothing = False Then Str &= " where " & Criteria
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = Str
                .CommandType = CommandType.Text
                ' A CommandTimeout of zero lets the delete run without a time limit.
                .CommandTimeout = 0
            End With
            ' The affected-row count is discarded, so deleting no rows does not raise an error.
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

''' <summary>
''' SQL Server form of the generic credit/debit note record. It has the same optional UPDLOCK load
''' as SCheque and a DeleteAll over the SCreditDebitNote table.
''' </summary>
<Serializable()> _
Public Class SCreditDebitNote
    Inherits GenericSCreditDebitNote

    Sub New(ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the note selected by Condition. IsLockRequired decides whether the query adds the
    ''' UPDLOCK hint.
    ''' </summary>
    Sub New(ByVal Condition As String _
        , ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing _
        , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' A constructor that returns normally has found exactly one matching row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SCreditDebitNoteNotFoundException
            Throw ex
        Catch ex As SCreditDebitNoteOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            ' Only the FROM clause changes with the lock flag. The WHERE text is identical in both
            ' branches, so Condition alone decides which rows are read.
            If IsLockRequired = True Then
                Query = "SELECT * FROM " _
                        & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            End If
            ActionCommand = New SqlCommand(Query, Connection)
            ' Without a Transaction, the UPDLOCK hint is released when the statement ends. A
            ' locking load therefore protects a later update only if the caller passes the
            ' transaction that will perform it.
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' A second row means Condition is not unique here. The overflow exception comes
                ' after the first row was given to the base override.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SCreditDebitNoteOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                Throw New SCreditDebitNoteNotFoundException(Condition)
            End If
        Catch ex As SCreditDebitNoteNotFoundException
            Throw ex
        Catch ex As SCreditDebitNoteOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as SCheque.DeleteAll but for the SCreditDebitNote table. The trailing space in the base
    ''' text plus the one before where only doubles the whitespace.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim Str As String
        Dim Cmd As SqlCommand
        Try
            Str = "Delete From SCreditDebitNote "
            If Criteria Is Nothing = False Then Str = Str & " where " & Criteria
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = Str
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' Runs inside TempTrans when one is given, so the deletion is undone if the caller
            ' rolls that transaction back.
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class


''' <summary>
''' SQL Server form of the generic season record. It is loaded by Condition under the
''' exactly-one-row rule, with an optional UPDLOCK hint.
''' </summary>
<Serializable()> _
Public Class Season
    Inherits GenericSeason

    Sub New(ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The not-found and overflow cases of the load surface from New as SeasonNotFoundException and
    ''' SeasonOverflowException.
    ''' </summary>
    Sub New(ByVal Condition As String _
            , ByVal Connection As IDbConnection _
            , Optional ByVal Transaction As IDbTransaction = Nothing _
            , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SeasonNotFoundException
            Throw ex
        Catch ex As SeasonOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Opens its own SqlDataReader and reads at most two rows to decide between success, not-found
    ''' and overflow. The connection is left open for the caller.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            If IsLockRequired = True Then
                Query = "SELECT * FROM " _
                        & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            End If
            ActionCommand = New SqlCommand(Query, Connection)
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' Only two Read calls are made. With five matching rows, the overflow exception is
                ' raised after the second Read.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SeasonOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                Throw New SeasonNotFoundException(Condition)
            End If
        Catch ex As SeasonNotFoundException
            Throw ex
        Catch ex As SeasonOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' SQL Server form of the generic series setting record. It uses the same one-row rule and optional
''' UPDLOCK as Season.
''' </summary>
<Serializable()> _
Public Class SeriesSetting
    Inherits GenericSeriesSetting

    Sub New(ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Passing IsLockRequired True with a Transaction keeps the selected row update-locked for that
    ''' transaction. Two callers doing read-then-change on it therefore run one after the other.
    ''' </summary>
    Sub New(ByVal Condition As String _
            , ByVal Connection As IDbConnection _
            , Optional ByVal Transaction As IDbTransaction = Nothing _
            , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SeriesSettingNotFoundException
            Throw ex
        Catch ex As SeriesSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same query, row checks and cleanup as the other lock-aware classes, raising the
    ''' SeriesSetting exceptions. The reader is closed before any exception leaves the method.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            ' The hint sits between the table name and WHERE, the position SQL Server requires for
            ' a table hint.
            If IsLockRequired = True Then
                Query = "SELECT * FROM " _
                        & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            End If
            ActionCommand = New SqlCommand(Query, Connection)
            ActionCommand.Transaction = Transaction
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SeriesSettingOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                Throw New SeriesSettingNotFoundException(Condition)
            End If
        Catch ex As SeriesSettingNotFoundException
            Throw ex
        Catch ex As SeriesSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub


End Class


''' <summary>
''' SQL Server form of the generic SeriesSetting4Division record, with the same single-row,
''' optionally locked load as SeriesSetting.
''' </summary>
<Serializable()> _
Public Class SeriesSetting4Division
    Inherits GenericSeriesSetting4Division

    Sub New(ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The object exists only if Condition matches exactly one row.
    ''' </summary>
    Sub New(ByVal Condition As String _
        , ByVal Connection As IDbConnection _
        , Optional ByVal Transaction As IDbTransaction = Nothing _
        , Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SeriesSetting4DivisionNotFoundException
            Throw ex
        Catch ex As SeriesSetting4DivisionOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Query building, transaction enlistment, row counting and cleanup follow the same order as
    ''' the other classes; only the table and exception types differ.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Query As String
        Dim ActionCommand As SqlCommand
        Dim TempReader As SqlDataReader
        Try
            If IsLockRequired = True Then
                Query = "SELECT * FROM " _
                        & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " _
                        & Table & " WHERE " & Condition
            End If
            ActionCommand = New SqlCommand(Query, Connection)
            ActionCommand.Transaction = Transaction
            ' ExecuteReader runs under Transaction, so with UPDLOCK the selected rows stay locked
            ' until that transaction commits or rolls back.
            TempReader = ActionCommand.ExecuteReader
            If TempReader.HasRows = True Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' True here means more than one matching row, raising
                ' SeriesSetting4DivisionOverflowException after the first row was passed to the
                ' base override.
                If TempReader.Read() = True Then
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Throw New SeriesSetting4DivisionOverflowException(Condition)
                Else
                    TempReader.Close()
                    ActionCommand.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                ActionCommand.Dispose()
                ' HasRows was False, so the base override is never called and the not-found
                ' exception is raised.
                Throw New SeriesSetting4DivisionNotFoundException(Condition)
            End If
        Catch ex As SeriesSetting4DivisionNotFoundException
            Throw ex
        Catch ex As SeriesSetting4DivisionOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup for an exception from ExecuteReader or the base override, where the explicit
            ' Close and Dispose calls were never reached.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then
                TempReader.Close()
            End If
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

End Class
