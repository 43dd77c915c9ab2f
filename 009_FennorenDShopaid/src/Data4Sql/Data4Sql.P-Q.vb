Imports Fennoren
Imports System.Data.SqlClient


Namespace Data4Sql
#Region "ProformaBillPayments"
''' <summary>
''' SQL Server version of the record class built on GenericProformaBillPayments. One constructor
''' prepares an empty instance; the other loads exactly one existing row chosen by a WHERE
''' condition, using the connection and optional transaction the caller supplies.
''' </summary>
<Serializable()> Public Class ProformaBillPayments
    Inherits GenericProformaBillPayments
    ''' <summary>
    ''' Creates an instance without querying the database. It only wires up a SqlCommand as the
    ''' action command and marks the connection type as SQL, so later base-class operations go
    ''' through SqlClient.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Loading constructor. The base constructor stores Condition, Connection, Transaction and
    ''' IsLockRequired first, because the read below builds its query from those members. The call
    ''' then ends in one of three ways: the object is populated from one row, a NotFound exception
    ''' is raised for zero rows, or an Overflow exception is raised for more than one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As ProformaBillPaymentsNotFoundException
            Throw ex1
        Catch ex2 As ProformaBillPaymentsOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    ''' <summary>
    ''' Runs SELECT * against Table, filtered by the raw Condition text, and requires exactly one
    ''' matching row. For example, Condition "BillNo = 12" produces "SELECT * FROM " plus the value
    ''' of Table plus " WHERE BillNo = 12". Condition is inserted verbatim, so it must be a
    ''' complete, valid SQL predicate.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            ' The transaction has to be attached here. SqlClient refuses to execute a command on a
            ' connection that has a pending local transaction unless the command is enlisted in
            ' that transaction.
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            ' HasRows tells an empty result apart from a populated one before the reader is
            ' advanced. Read then positions the reader on the first row, which the base method
            ' copies into the field members.
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' A second successful Read means the condition matched more than one row. The
                ' first row's values have already been copied into the members by that point, so
                ' an instance that hits Overflow still holds data from one of the matches.
                If TheSqlDataReader.Read Then
                    ' The reader is closed before throwing. SqlClient normally allows only one
                    ' open reader per connection, so leaving it open would block later commands on
                    ' the shared connection.
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New ProformaBillPaymentsOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                ' Zero rows raises NotFound with the condition text, so the caller can see which
                ' filter failed.
                Throw New ProformaBillPaymentsNotFoundException(Me.Condition)
            End If
        Catch ex1 As ProformaBillPaymentsNotFoundException
            Throw ex1
        Catch ex2 As ProformaBillPaymentsOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "ProformaProductSaleInformation"
''' <summary>
''' SQL Server version of the record class built on GenericProformaProductSaleInformation. It uses
''' the same two-constructor pattern as ProformaBillPayments: an empty instance, or a load that must
''' match exactly one row.
''' </summary>
<Serializable()> Public Class ProformaProductSaleInformation
    Inherits GenericProformaProductSaleInformation
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Loads one row immediately. Zero matches raises
    ''' ProformaProductSaleInformationNotFoundException and several matches raise
    ''' ProformaProductSaleInformationOverflowException; any other error, such as a SQL syntax error
    ''' in Condition, reaches the caller as-is.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As ProformaProductSaleInformationNotFoundException
            Throw ex1
        Catch ex2 As ProformaProductSaleInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    ''' <summary>
    ''' Builds the query from Table and Condition, reads on the caller's connection and transaction,
    ''' and copies the first row through the base method. The Reader parameter is not used.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' Reading a second row is how duplicates are detected; the members already hold
                ' the first row when the overflow exception is raised.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New ProformaProductSaleInformationOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                ' Cleanup runs on this branch too, so the connection is free for other commands
                ' before NotFound propagates.
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                Throw New ProformaProductSaleInformationNotFoundException(Me.Condition)
            End If
        Catch ex1 As ProformaProductSaleInformationNotFoundException
            Throw ex1
        Catch ex2 As ProformaProductSaleInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "ProformaSaleInformation"
''' <summary>
''' SQL Server version of the record class built on GenericProformaSaleInformation, following the
''' same single-row load pattern as the other classes in this namespace.
''' </summary>
<Serializable()> Public Class ProformaSaleInformation
    Inherits GenericProformaSaleInformation
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Constructing with a condition performs the database read straight away, so the connection
    ''' must already be open and usable at this point.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As ProformaSaleInformationNotFoundException
            Throw ex1
        Catch ex2 As ProformaSaleInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' The WHERE clause is whatever Condition holds. An empty Condition leaves a bare
            ' WHERE, which SQL Server rejects as a syntax error rather than returning all rows.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' The exactly-one rule is enforced here: a second row turns the load into
                ' ProformaSaleInformationOverflowException after the first row has been applied.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New ProformaSaleInformationOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                ' No match becomes ProformaSaleInformationNotFoundException, which the constructor
                ' lets through to the caller.
                Throw New ProformaSaleInformationNotFoundException(Me.Condition)
            End If
        Catch ex1 As ProformaSaleInformationNotFoundException
            Throw ex1
        Catch ex2 As ProformaSaleInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "ProformaSalesCreditDebitInfo"
''' <summary>
''' SQL Server version of the record class built on GenericProformaSalesCreditDebitInfo, with the
''' same empty and load-one-row constructors.
''' </summary>
<Serializable()> Public Class ProformaSalesCreditDebitInfo
    Inherits GenericProformaSalesCreditDebitInfo
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Loads immediately. The typed NotFound and Overflow exceptions let callers tell a missing
    ''' record from an ambiguous condition.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As ProformaSalesCreditDebitInfoNotFoundException
            Throw ex1
        Catch ex2 As ProformaSalesCreditDebitInfoOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' Table comes from the base class, so the same query text targets whichever table the
            ' base class configured for this record type.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' The first row is copied before this check, so an overflow still leaves the
                ' instance populated from the first row the server returned.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New ProformaSalesCreditDebitInfoOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                Throw New ProformaSalesCreditDebitInfoNotFoundException(Me.Condition)
            End If
        Catch ex1 As ProformaSalesCreditDebitInfoNotFoundException
            Throw ex1
        Catch ex2 As ProformaSalesCreditDebitInfoOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "PurchaseBasedRateMaster"
''' <summary>
''' SQL Server version of the record class built on GenericPurchaseBasedRateMaster, using the same
''' single-row load pattern.
''' </summary>
<Serializable()> Public Class PurchaseBasedRateMaster
    Inherits GenericPurchaseBasedRateMaster
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' The query uses the transaction passed here, so a load inside a transaction sees that
    ''' transaction's uncommitted changes.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As PurchaseBasedRateMasterNotFoundException
            Throw ex1
        Catch ex2 As PurchaseBasedRateMasterOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' The query is assembled the same way as in the other classes: Table then Condition,
            ' with no parameters.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' Duplicate detection: a second row raises
                ' PurchaseBasedRateMasterOverflowException after the reader and command are
                ' released.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New PurchaseBasedRateMasterOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                ' Zero rows yields PurchaseBasedRateMasterNotFoundException carrying the
                ' condition.
                Throw New PurchaseBasedRateMasterNotFoundException(Me.Condition)
            End If
        Catch ex1 As PurchaseBasedRateMasterNotFoundException
            Throw ex1
        Catch ex2 As PurchaseBasedRateMasterOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "PurchaseCreditDebitInfo"
''' <summary>
''' SQL Server version of the record class built on GenericPurchaseCreditDebitInfo. Its loading
''' constructor can fall back to a history table, and a shared helper deletes rows by criteria.
''' </summary>
<Serializable()> Public Class PurchaseCreditDebitInfo
    Inherits GenericPurchaseCreditDebitInfo
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' When SearchHistory is True and the normal table has no match, the read is retried once
    ''' against the table name prefixed with "h_". For example, if Table is
    ''' "PurchaseCreditDebitInfo", the retry queries "h_PurchaseCreditDebitInfo". Overflow from
    ''' either attempt and all other errors still reach the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As PurchaseCreditDebitInfoNotFoundException
            ' This inner Try only handles the NotFound case from the first attempt. An Overflow
            ' raised by the retry escapes directly, because a Catch clause does not catch
            ' exceptions thrown inside a sibling Catch block.
            Try
                If SearchHistory = True Then
                    ' Table is changed on the instance itself and is not restored. After a
                    ' successful fallback, any later base-class operation that uses Table on this
                    ' object works against the history table.
                    Me.Table = "h_" & Me.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    ' Without SearchHistory, a missing row is reported exactly as in the other
                    ' record classes.
                    Throw ex1
                End If
            Catch ex2 As PurchaseCreditDebitInfoNotFoundException
                Throw ex2
            End Try
        Catch ex3 As PurchaseCreditDebitInfoOverflowException
            Throw ex3
        Catch ex4 As Exception
            Throw ex4
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' Reads whichever table Table currently names, which is the "h_" table during the
            ' history retry.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' A second row raises PurchaseCreditDebitInfoOverflowException. On the history
                ' retry, this happens inside the constructor's Catch block and propagates straight
                ' to the caller.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New PurchaseCreditDebitInfoOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                Throw New PurchaseCreditDebitInfoNotFoundException(Me.Condition)
            End If
        Catch ex1 As PurchaseCreditDebitInfoNotFoundException
            Throw ex1
        Catch ex2 As PurchaseCreditDebitInfoOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

    ''' <summary>
    ''' Shared delete of every PurchaseCreditDebitInfo row matching Criteria, run on the caller's
    ''' connection and transaction. The caller keeps ownership: the connection is not opened or
    ''' closed here, and nothing is committed.
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' The table name is fixed in the text, so this never touches the "h_" history
                ' table even when an instance was loaded from it. Criteria follows WHERE verbatim
                ' and must be a complete predicate.
                .CommandText = "Delete From PurchaseCreditDebitInfo where " & Criteria
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 means SqlClient waits indefinitely, so a large delete is
                ' not cut off by the default 30-second timeout.
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
#End Region

#Region "PurchaseModifiedInformation"
''' <summary>
''' SQL Server version of the record class built on GenericPurchasemodifiedinformation, with the
''' same empty and load-one-row constructors.
''' </summary>
<Serializable()> Public Class PurchaseModifiedInformation
    Inherits GenericPurchasemodifiedinformation
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Loads immediately and reports a missing or ambiguous match through the
    ''' PurchaseModifiedInformation exception types.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As PurchaseModifiedInformationNotFoundException
            Throw ex1
        Catch ex2 As PurchaseModifiedInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' Same query construction as the sibling classes: SELECT * from Table, filtered by the
            ' verbatim Condition.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' The read must match exactly one row; a second row triggers the overflow
                ' exception after the fields have already been filled from the first.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New PurchaseModifiedInformationOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                Throw New PurchaseModifiedInformationNotFoundException(Me.Condition)
            End If
        Catch ex1 As PurchaseModifiedInformationNotFoundException
            Throw ex1
        Catch ex2 As PurchaseModifiedInformationOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region

#Region "PurchaseTrans"
''' <summary>
''' SQL Server version of the record class built on GenericPurchasetrans. Like
''' PurchaseCreditDebitInfo, it supports a history-table fallback and a shared delete, and it adds a
''' shared batch-existence check.
''' </summary>
<Serializable()> Public Class PurchaseTrans
    Inherits GenericPurchasetrans
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' With SearchHistory set, a NotFound from the main table triggers one more read against "h_"
    ''' plus Table. Without it, the NotFound is rethrown unchanged.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As PurchaseTransNotFoundException
            Try
                If SearchHistory = True Then
                    ' The prefix stays on Table after the constructor returns, so this instance
                    ' remains bound to the history table from then on.
                    Me.Table = "h_" & Me.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    Throw ex1
                End If
            Catch ex2 As PurchaseTransNotFoundException
                Throw ex2
            End Try
        Catch ex3 As PurchaseTransOverflowException
            Throw ex3
        Catch ex4 As Exception
            Throw ex4
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' During the history retry, this query reads the "h_" table because it uses the
            ' current value of Table.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' A second row raises PurchaseTransOverflowException, whether it comes from the
                ' main table or the history table.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New PurchaseTransOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                Throw New PurchaseTransNotFoundException(Me.Condition)
            End If
        Catch ex1 As PurchaseTransNotFoundException
            Throw ex1
        Catch ex2 As PurchaseTransOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every PurchaseTrans row matching Criteria within the caller's transaction, with no
    ''' timeout. Committing and closing the connection are left to the caller.
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' The table name is fixed here, so history rows are never included, whatever Table
                ' holds on any instance.
                .CommandText = "Delete From PurchaseTrans where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Asks the dvw_PurchaseTrans view whether any row exists with the given ProductCode,
    ''' TransactionValidity 0 and SeriesTransId 3. The server-side IF EXISTS returns a single value,
    ''' 1 or 0, which CBool turns into True or False.
    ''' </summary>
    Public Overloads Shared Function IsBatchExists(ByVal Pcode As Long, ByVal TempCon As IDbConnection) As Boolean
        Dim Cmd As SqlCommand = Nothing
        Try
            Cmd = New SqlCommand
            Cmd.Connection = TempCon
            ' Pcode is a Long, so it is appended as plain digits. For example, Pcode 1001 ends the
            ' inner SELECT with "ProductCode=1001)".
            Cmd.CommandText = "if exists (select top 1 ProductCode from dvw_PurchaseTrans where dvw_PurchaseTrans.TransactionValidity=0 and dvw_PurchaseTrans.SeriesTransId=3 and dvw_PurchaseTrans.ProductCode=" & Pcode & ") select 1 as status else select 0 as status"
            Cmd.CommandType = CommandType.Text
            Cmd.CommandTimeout = 0
            ' No Transaction is assigned to this command, so TempCon must not have a pending local
            ' transaction; SqlClient would refuse to run the command otherwise.
            Return CBool(Cmd.ExecuteScalar())
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on both success and failure, so the command is released after the scalar is
            ' returned or the error is raised.
            Cmd.Dispose()
        End Try
    End Function

End Class
#End Region

#Region "QuotationDetail"
''' <summary>
''' SQL Server version of the record class built on GenericQuotationDetail, following the same
''' single-row load pattern as the rest of this namespace.
''' </summary>
<Serializable()> Public Class QuotationDetail
    Inherits GenericQuotationDetail
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
    End Sub
    ''' <summary>
    ''' Loads immediately. QuotationDetailNotFoundException means zero matches, and
    ''' QuotationDetailOverflowException means more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLConnection
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As QuotationDetailNotFoundException
            Throw ex1
        Catch ex2 As QuotationDetailOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CommandString As String
        Dim TheSqlCommand As SqlCommand
        Dim TheSqlDataReader As SqlDataReader
        Try
            ' Same construction as the other loaders: Condition is appended to the WHERE clause
            ' unchanged.
            CommandString = "SELECT * FROM " & Table & " WHERE " & Condition
            TheSqlCommand = New SqlCommand(CommandString, Connection)
            TheSqlCommand.Transaction = Me.Transaction
            TheSqlDataReader = TheSqlCommand.ExecuteReader
            If TheSqlDataReader.HasRows = True Then
                TheSqlDataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TheSqlDataReader)
                ' A second row makes the load ambiguous; the reader and command are released
                ' before QuotationDetailOverflowException is raised.
                If TheSqlDataReader.Read Then
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                    Throw New QuotationDetailOverflowException(Me.Condition)
                Else
                    TheSqlDataReader.Close()
                    TheSqlCommand.Dispose()
                End If
            Else
                TheSqlDataReader.Close()
                TheSqlCommand.Dispose()
                ' Zero matches ends the load with QuotationDetailNotFoundException carrying the
                ' condition text.
                Throw New QuotationDetailNotFoundException(Me.Condition)
            End If
        Catch ex1 As QuotationDetailNotFoundException
            Throw ex1
        Catch ex2 As QuotationDetailOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
End Class
#End Region
End Namespace
