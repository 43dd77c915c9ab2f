Namespace Data4Sql
<Serializable()> _
Public Class MonthEndExpiryBatch
    Inherits GenericMonthEndExpiryBatch
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        ''Comments:That no set field values to field members is needed.
    End Sub
    ''' <summary>
    ''' Throws MonthEndExpiryBatchNotFoundException when no row matches and
    ''' MonthEndExpiryBatchOverflowException when several do. Condition is a raw SQL predicate
    ''' placed after WHERE.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ''Begin:The below is necessary because  SQL Server's connection can
        ''countain only one active dataReader per connection.
        ConnectionType = DBConnectionType.SQLServer
        Try
            ' Nothing is passed because the override reads through its own SqlDataReader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch MENBNFE As MonthEndExpiryBatchNotFoundException
            Throw MENBNFE
        Catch MENBOE As MonthEndExpiryBatchOverflowException
            Throw MENBOE
        Catch E As Exception
            Throw E
        End Try
        ''End
    End Sub
    ''' <summary>
    ''' Runs SELECT * on Table under Condition within Me.Transaction, copies the first row through
    ''' the base class, and uses a second Read to detect more than one match. The reader is closed
    ''' and the command disposed before returning and before raising either exception, so the
    ''' connection is left free for later commands.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlString As String = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            Dim SqlCommand1 As New SqlClient.SqlCommand(SqlString, Connection)
            SqlCommand1.Transaction = Me.Transaction
            Dim LocalReader As SqlClient.SqlDataReader = SqlCommand1.ExecuteReader
            If LocalReader.HasRows Then
                ' HasRows does not advance the reader, so this Read places it on the first row.
                LocalReader.Read()
                MyBase.SetFieldValuesToFieldMembers(LocalReader)
                If LocalReader.Read Then
                    ''Problem
                    LocalReader.Close()
                    SqlCommand1.Dispose()
                    Throw New MonthEndExpiryBatchOverflowException(Condition)
                End If
                LocalReader.Close()
                SqlCommand1.Dispose()
                Exit Sub
            Else
                ''Problem.
                LocalReader.Close()
                SqlCommand1.Dispose()
                Throw New MonthEndExpiryBatchNotFoundException(Condition)
            End If
        Catch MENBNFE As MonthEndExpiryBatchNotFoundException
            Throw MENBNFE
        Catch MENBOE As MonthEndExpiryBatchOverflowException
            Throw MENBOE
        Catch E As Exception
            Throw E
        End Try
    End Sub
End Class
End Namespace
