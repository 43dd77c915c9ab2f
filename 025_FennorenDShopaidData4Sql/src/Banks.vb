Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server form of the bank record. The constructors attach SqlClient objects, and the override
''' below fills the instance from exactly one row chosen by a caller-supplied condition.
''' </summary>
<Serializable()> Public Class Bank
    Inherits Fennoren.DShopaid.GenericBank

    ''' <summary>
    ''' Builds an empty instance tied to the connection and optional transaction, without running
    ''' any query.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Assigned after MyBase.New returns, so the command object and connection type are set
        ' before the lookup in the other constructor runs.
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the matching row during construction. Zero matches or several matches make the
    ''' constructor throw, so the caller never receives a partly loaded object.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its parameter and opens its own
            ' reader from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Fennoren.DShopaid.BankNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.BankOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query, requires exactly one result row and has the base class read that row. The
    ''' not-found and overflow exceptions carry the condition text.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlCommand
        Dim SQL As String
        Dim r As SqlDataReader
        Try
            ' UPDLOCK takes update locks on the rows it reads and holds them until the surrounding
            ' transaction ends, so another session asking for the same lock waits. With no
            ' transaction, the locks last only for this statement.
            If IsLockRequired Then
                SQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                ' Condition goes in verbatim after WHERE, so it must be a complete SQL predicate.
                SQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            ' The casts require a SqlConnection and, when given, a SqlTransaction. A missing
            ' transaction casts to Nothing, and the command then runs outside any transaction.
            command = New SqlCommand(SQL, CType(Connection, SqlConnection))
            command.Transaction = CType(Transaction, SqlTransaction)
            ' ExecuteReader needs the connection to be open already, because nothing here opens
            ' it.
            r = command.ExecuteReader
            If r.HasRows Then
                r.Read()
                MyBase.SetFieldValuesToFieldMembers(r)
                ' A second successful Read means more than one row matched. With three matches,
                ' the first row has already gone to the base class before the overflow exception
                ' is thrown.
                If r.Read() Then
                    r.Close()
                    command.Dispose()
                    Throw New BankOverflowException(Condition)
                Else
                    r.Close()
                    command.Dispose()
                End If
            Else
                r.Close()
                command.Dispose()
                ' With zero rows, the members keep whatever the base constructor set, and the
                ' not-found exception is raised.
                Throw New BankNotFoundException(Condition)
            End If
        Catch ex As Fennoren.DShopaid.BankNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.BankOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' On normal exits the reader is already closed, so the IsClosed test skips it. This
            ' block matters when ExecuteReader or the base call throws.
            If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            If command IsNot Nothing Then command.Dispose()
        End Try
    End Sub
End Class

''' <summary>
''' Bank challan print information loaded the same way, with its own not-found and overflow
''' exceptions.
''' </summary>
<Serializable()> Public Class BankChallanPrintInfo
    Inherits Fennoren.DShopaid.GenericBankChallanPrintInfo

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Fennoren.DShopaid.BankChallanPrintInfoNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.BankChallanPrintInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlCommand
        Dim SQL As String
        Dim r As SqlDataReader
        Try
            If IsLockRequired Then
                SQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            command = New SqlCommand(SQL, CType(Connection, SqlConnection))
            command.Transaction = CType(Transaction, SqlTransaction)
            r = command.ExecuteReader
            ' HasRows is tested before Read so that an empty result can be told apart from a
            ' present row.
            If r.HasRows Then
                r.Read()
                MyBase.SetFieldValuesToFieldMembers(r)
                If r.Read() Then
                    r.Close()
                    command.Dispose()
                    Throw New BankChallanPrintInfoOverflowException(Condition)
                Else
                    r.Close()
                    command.Dispose()
                End If
            Else
                r.Close()
                command.Dispose()
                Throw New BankChallanPrintInfoNotFoundException(Condition)
            End If
        Catch ex As Fennoren.DShopaid.BankChallanPrintInfoNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.BankChallanPrintInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            If command IsNot Nothing Then command.Dispose()
        End Try
    End Sub

End Class
