Option Strict On
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.Data
''' <summary>
''' SQL Server entity for pending payments. Both constructors switch ActionCommand to a SqlCommand
''' and ConnectionType to MSSQL. The Condition constructor loads exactly one row or fails. The
''' shared CreateTrans and DeleteAll helpers act on the fixed table names CPendingPayments and
''' H_CPendingPayments, not on Me.Table, so they work without an instance.
''' </summary>
<Serializable()> Public Class CPendingPayment
    Inherits Genericcpendingpayment

#Region "Public constructor method"
    ''' <summary>
    ''' Builds an empty entity without touching the database. ActionCommand and ConnectionType are
    ''' set only after MyBase.New returns, so the base constructor runs before these MSSQL values
    ''' are in place.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the entity at once. Condition is pasted verbatim after WHERE, so it must be a complete
    ''' SQL predicate. IsLockRequired = True chooses the UPDLOCK read. If the query matches no row
    ''' or more than one, the matching exception escapes and no object is returned.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override below never reads its Reader argument; it
            ' opens its own reader. Me.Connection must already be open for that to work, since
            ' ExecuteReader raises InvalidOperationException on a closed connection.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CPendingPaymentNotFoundException
            Throw ex1
        Catch ex2 As CPendingPaymentOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region

#Region "The Redefined conditional loading method for the entity 'CPendingPayment' as defined by the user template in the config file"
    ''' <summary>
    ''' Runs SELECT * on Me.Table filtered by MyBase.Condition. It hands the reader, positioned on
    ''' the first row, to the base implementation. It then insists that the result has exactly one
    ''' row: zero rows gives NotFound and two or more gives Overflow.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lcmd As SqlCommand
        Dim lstr_Table As String
        Dim lSDR As SqlDataReader
        Try
            ' WITH (UPDLOCK) makes SQL Server take update locks on the rows read. Inside a
            ' transaction these are held until it commits or rolls back, so a second session
            ' asking for the same update lock waits until then.
            If Me.IsLockRequired Then
                lstr_Table = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                ' For example, Condition "X = 1" produces "SELECT * FROM " & Me.Table & " WHERE X
                ' = 1". No brackets or quoting are added around either part.
                lstr_Table = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            ' DirectCast raises InvalidCastException if Me.Connection is not a SqlConnection, so
            ' this class only works over SqlClient connections.
            lcmd = New SqlClient.SqlCommand(lstr_Table, DirectCast(Me.Connection, SqlClient.SqlConnection))
            ' A Nothing transaction casts to Nothing and the query runs outside any transaction.
            ' If the connection has an open local transaction, SqlClient rejects a command whose
            ' Transaction is not set to it, so callers must pass that transaction.
            lcmd.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lcmd.ExecuteReader
            ' HasRows separates the empty result from the rest before any Read, so an empty result
            ' never reaches the base loader.
            If lSDR.HasRows Then
                lSDR.Read()
                ' The base loader receives the reader already on row one. The override only
                ' decides which row is current and how many rows are allowed.
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                ' A second successful Read means the condition matched more than one row. The
                ' members have already been filled from the first row when Overflow is thrown.
                If lSDR.Read() Then
                    lSDR.Close()
                    lcmd.Dispose()
                    Throw New CPendingPaymentOverflowException(MyBase.Condition)
                Else

                    lSDR.Close()
                    lcmd.Dispose()
                End If
            Else
                lSDR.Close()
                lcmd.Dispose()
                ' The condition matched nothing. The reader and command are released before the
                ' exception is raised.
                Throw New CPendingPaymentNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CPendingPaymentNotFoundException
            Throw ex1
        Catch ex2 As CPendingPaymentOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' On the normal paths the reader is already closed, so this Close only runs when
            ' ExecuteReader or the base loader threw first. If the failure came before the command
            ' existed, lcmd is still Nothing and is skipped.
            If lSDR IsNot Nothing AndAlso Not lSDR.IsClosed Then
                lSDR.Close()
            End If
            If lcmd IsNot Nothing Then
                lcmd.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "The static method for creating new transaction which creates a HistoricalData copy of the Data Transfer Object "
    ''' <summary>
    ''' Copies every current row of CPendingPayments into H_CPendingPayments and puts
    ''' MonthofStatistics in front of each row as an extra first column. The INSERT has no column
    ''' list and the SELECT uses *, so values map by position. H_CPendingPayments must have that
    ''' leading column followed by the same columns, in the same order, as CPendingPayments.
    ''' </summary>
    Public Shared Function CreateTrans(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Object
        Dim lstrCmd As String
        Dim Tempcmd As SqlCommand = Nothing
        ' The month is formatted as yyyyMMdd with InvariantCulture, giving an eight-digit
        ' year-month-day string that does not depend on the thread culture. Only the date part is
        ' written, and it is inserted as a quoted string literal.
        Try
            'created command
            lstrCmd = "insert into H_CPendingPayments" & _
                      " select" & _
                      " '" & MonthofStatistics.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'" & _
                      ",* from CPendingPayments"
            Tempcmd = New SqlCommand() 'Creating Command Object
            With Tempcmd 'Assigning the values to the Command Object
                .Connection = DirectCast(TempCon, SqlClient.SqlConnection)
                ' The transaction is attached only when one is given, so the copy can run inside
                ' the caller's transaction and be rolled back with it.
                If TempTrans IsNot Nothing Then
                    .Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
                End If
                .CommandText = lstrCmd
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 means SqlCommand waits with no time limit, so a large
                ' table copy is not cut off.
                .CommandTimeout = 0
            End With
            ' The count of affected rows is discarded and no return value is assigned, so callers
            ' always receive Nothing. Failures show up only as exceptions.
            Tempcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Tempcmd IsNot Nothing Then Tempcmd.Dispose()
        End Try
    End Function

#End Region

#Region " Delete All Rows "
    ''' <summary>
    ''' Deletes rows from CPendingPayments, either all of them or those matching Criteria. The
    ''' delete runs on the given connection and transaction.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim lstrCmd As String
        Dim Tempcmd As SqlCommand = Nothing
        Try
            'created command
            lstrCmd = "Delete From CPendingPayments "
            ' With Criteria left as Nothing, no WHERE clause is added and every row in the table
            ' is deleted. Otherwise Criteria is pasted verbatim as the predicate, like Condition
            ' in the loader.
            If Criteria IsNot Nothing Then
                lstrCmd = lstrCmd & " where " & Criteria
            End If
            Tempcmd = New SqlCommand()
            With Tempcmd 'Assigning the values to the Command Object
                .Connection = DirectCast(Tempcon, SqlClient.SqlConnection)
                ' TempTrans is required by the signature, but Nothing still casts to Nothing and
                ' the delete then runs outside a transaction.
                .Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
                .CommandText = lstrCmd
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' As in CreateTrans, the timeout is unlimited and the affected-row count is not
            ' reported back.
            Tempcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Tempcmd IsNot Nothing Then Tempcmd.Dispose()
        End Try
    End Sub
#End Region


End Class
#Region "The Entity object class which derives from the base class and implements the user template"
''' <summary>
''' Entity for pending cheques awaiting approval. It uses the same MSSQL setup and exactly-one-row
''' conditional load as CPendingPayment but raises its own NotFound and Overflow types, and has no
''' archive or bulk-delete helpers.
''' </summary>
<Serializable()> Public Class CPendingChequesforApproval
    Inherits GenericCPendingChequesforApproval
#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads immediately from Condition, optionally under UPDLOCK. Construction fails with
    ''' CPendingChequesforApprovalNotFoundException or OverflowException when the match is not
    ''' exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The Reader argument is ignored by the override, which queries Me.Table itself over
            ' the supplied connection and transaction.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CPendingChequesforApprovalNotFoundException
            Throw ex1
        Catch ex2 As CPendingChequesforApprovalOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
#End Region

#Region "The Redefined conditional loading method for the entity 'CPendingChequesforApproval' as defined by the user template in the config file"
    ''' <summary>
    ''' Same single-row rule as the other entities: the first row goes to the base loader, an empty
    ''' result throws NotFound, and a second row throws Overflow after the fields are already set.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader
            ' Checking HasRows first keeps the NotFound path free of any Read call.
            If lSDR.HasRows Then
                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                ' When Read returns True here, the condition matched two or more rows.
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CPendingChequesforApprovalOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If
            Else
                lSDR.Close()
                lsql.Dispose()
                Throw New CPendingChequesforApprovalNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CPendingChequesforApprovalNotFoundException
            Throw ex1
        Catch ex2 As CPendingChequesforApprovalOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' Releases the reader and command on the paths where an exception came before the
            ' explicit Close and Dispose calls.
            If lSDR IsNot Nothing AndAlso Not lSDR.IsClosed Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
#End Region

#Region "The Entity object class which derives from the base class and implments the user template"
''' <summary>
''' Entity for credit card log rows. It shares the MSSQL construction and exactly-one-row load used
''' throughout, with CreditCardLog-specific exceptions.
''' </summary>
<Serializable()> Public Class CreditCardLog
    Inherits GenericCreditCardLog

#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Passing IsLockRequired = True reads the row with UPDLOCK. This only keeps the lock past the
    ''' read when Transaction is an active transaction on the same connection.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CreditCardLogNotFoundException
            Throw ex1
        Catch ex2 As CreditCardLogOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region

#Region "The Redefined conditional loading method for the entity 'CreditCardLog' as defined by the user template in the config file"
    ''' <summary>
    ''' Builds the SELECT from Me.Table and MyBase.Condition, executes it on the entity's connection
    ''' and transaction, and accepts only a single-row result.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader
            ' Zero rows falls to the Else branch and raises CreditCardLogNotFoundException
            ' carrying the condition text.
            If lSDR.HasRows Then
                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                ' A second row raises CreditCardLogOverflowException with the same condition text,
                ' so the caller can tell a non-unique condition apart from a missing row.
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CreditCardLogOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If
            Else
                lSDR.Close()
                lsql.Dispose()
                Throw New CreditCardLogNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CreditCardLogNotFoundException
            Throw ex1
        Catch ex2 As CreditCardLogOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' The IsClosed test stops the reader being closed again when the normal path already
            ' closed it.
            If lSDR IsNot Nothing AndAlso Not lSDR.IsClosed Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
#End Region

#Region "The Entity object class which derives from the base class and implements the user template"
''' <summary>
''' Entity for credit/debit master rows, built and loaded the same way as the other entities, with
''' CreditDebitMaster exceptions.
''' </summary>
<Serializable()> Public Class CreditDebitMaster
    Inherits GenericCreditDebitMaster
#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The Condition constructor both configures the command type and performs the load, so a
    ''' successfully constructed object always holds the fields of exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CreditDebitMasterNotFoundException
            Throw ex1
        Catch ex2 As CreditDebitMasterOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region


#Region "The Redefined conditional loading method for the entity 'CreditDebitMaster' as defined by the user template in the config file"
    ''' <summary>
    ''' Conditional load for CreditDebitMaster: one matching row fills the members, and zero or
    ''' several rows throw.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader
            ' The first Read after HasRows is not checked because HasRows already guarantees at
            ' least one row.
            If lSDR.HasRows Then
                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CreditDebitMasterOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If
            Else
                lSDR.Close()
                lsql.Dispose()
                Throw New CreditDebitMasterNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CreditDebitMasterNotFoundException
            Throw ex1
        Catch ex2 As CreditDebitMasterOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' IsClosed = False behaves the same as Not IsClosed in the other classes.
            If lSDR IsNot Nothing AndAlso lSDR.IsClosed = False Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
#End Region

#Region "The Entity object class which derives from the base class and implments the user template"
''' <summary>
''' Entity for credit/debit note rows, with the same constructors, MSSQL command setup and
''' single-row load rule as the classes above.
''' </summary>
<Serializable()> Public Class CreditDebitNote
    Inherits GenericCreditDebitNote
#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Condition is not validated; any SQL error in it surfaces as a SqlException from
    ''' ExecuteReader and is passed on through the generic catch.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CreditDebitNoteNotFoundException
            Throw ex1
        Catch ex2 As CreditDebitNoteOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region

#Region "The Redefined conditional loading method for the entity 'CreditDebitNote' as defined by the user template in the config file"
    ''' <summary>
    ''' Conditional load for CreditDebitNote that enforces exactly one row for the given condition.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader
            If lSDR.HasRows Then
                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                ' The extra Read only looks for the existence of a second row; its values are
                ' never copied.
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CreditDebitNoteOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If
            Else
                lSDR.Close()
                lsql.Dispose()
                Throw New CreditDebitNoteNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CreditDebitNoteNotFoundException
            Throw ex1
        Catch ex2 As CreditDebitNoteOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            If lSDR IsNot Nothing AndAlso lSDR.IsClosed = False Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
#End Region

#Region "The Entity object class which derives from the base class and implements the user template"

''' <summary>
''' Entity for currency denominations, using the shared MSSQL construction and single-row load, with
''' CurrencyDenomination exceptions.
''' </summary>
<Serializable()> Public Class CurrencyDenomination
    Inherits GenericCurrencyDenomination

#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' After MyBase.New stores Condition, Connection, Transaction and the lock flag, the override
    ''' reads them back through Me and MyBase.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CurrencyDenominationNotFoundException
            Throw ex1
        Catch ex2 As CurrencyDenominationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region

#Region "The Redefined conditional loading method for the entity 'CurrencyDenomination' as defined by the user template in the config file"
    ''' <summary>
    ''' Loads a single CurrencyDenomination row. For example, a condition matching two rows fills
    ''' the members from the first and then throws Overflow.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader

            If lSDR.HasRows Then

                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)

                ' True here means at least two rows matched.
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CurrencyDenominationOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If

            Else
                lSDR.Close()
                lsql.Dispose()
                ' An empty result is reported with the condition text so the failing filter can be
                ' seen in the exception.
                Throw New CurrencyDenominationNotFoundException(MyBase.Condition)
            End If

        Catch ex1 As CurrencyDenominationNotFoundException
            Throw ex1

        Catch ex2 As CurrencyDenominationOverflowException
            Throw ex2

        Catch ex3 As Exception

            Throw ex3

        Finally
            If lSDR IsNot Nothing AndAlso lSDR.IsClosed = False Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
#End Region
#Region "The Entity object class which derives from the base class and implments the user template"
''' <summary>
''' Entity for currency rows, built and loaded exactly like the other entities, with
''' CurrencyNotFoundException and CurrencyOverflowException.
''' </summary>
<Serializable()> Public Class Currency
    Inherits GenericCurrency

#Region "Public constructor method"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The Condition constructor loads at once and leaves no partially built object behind on
    ''' NotFound or Overflow, because the exception escapes New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As CurrencyNotFoundException
            Throw ex1
        Catch ex2 As CurrencyOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

#End Region

#Region "The Redefined conditional loading method for the entity 'Currency' as defined by the user template in the config file"
    ''' <summary>
    ''' Conditional load for Currency: SELECT * with an optional UPDLOCK, and exactly one result row
    ''' is required.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim lstrCmd As String
        Dim lsql As SqlCommand
        Dim lSDR As SqlDataReader
        Try
            If Me.IsLockRequired Then
                lstrCmd = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                lstrCmd = "SELECT * FROM " & Me.Table & " WHERE " & MyBase.Condition
            End If
            lsql = New SqlCommand(lstrCmd, DirectCast(Me.Connection, SqlClient.SqlConnection))
            lsql.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            lSDR = lsql.ExecuteReader
            If lSDR.HasRows Then
                lSDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lSDR)
                ' A second row means the condition is not unique, so CurrencyOverflowException is
                ' raised after the first row's values are already applied.
                If lSDR.Read() Then
                    lSDR.Close()
                    lsql.Dispose()
                    Throw New CurrencyOverflowException(MyBase.Condition)
                Else
                    lSDR.Close()
                    lsql.Dispose()
                End If
            Else
                lSDR.Close()
                lsql.Dispose()
                ' No row matched, so CurrencyNotFoundException is raised once the reader and
                ' command are released.
                Throw New CurrencyNotFoundException(MyBase.Condition)
            End If
        Catch ex1 As CurrencyNotFoundException
            Throw ex1
        Catch ex2 As CurrencyOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' This cleanup covers failures in ExecuteReader or the base loader, where the explicit
            ' Close calls above were never reached.
            If lSDR IsNot Nothing AndAlso Not lSDR.IsClosed Then
                lSDR.Close()
            End If
            If lsql IsNot Nothing Then
                lsql.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
#End Region
