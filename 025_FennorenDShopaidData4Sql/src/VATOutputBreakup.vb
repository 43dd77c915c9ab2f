Imports Fennoren.DShopaid.Data

Imports Fennoren.DShopaidExceptions.Data

''' <summary>
''' Gives the generic base class a SQL Server implementation. It loads one row by condition, with
''' optional update locking, and adds a shared bulk delete that works on the VATOutputBreakup table
''' by name.
''' </summary>
<Serializable()> Public Class VATOutputBreakup
    Inherits GenericVATOutputBreakup

#Region "Constructors"
    ''' <summary>
    ''' Creates an instance without querying the database. Only the base constructor and the SQL
    ''' Server command and connection type are set up.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL


    End Sub
    ''' <summary>
    ''' Loads the row matching Condition while constructing. If the row is missing or duplicated,
    ''' the exception passes to the caller and no instance is created.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)    'this will initalize the local variables and proeprties
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override runs its own query and never reads this
            ' argument.
            SetFieldValuesToFieldMembers(Nothing)

        Catch ex As VATOutputBreakupNotFoundException
            Throw ex
        Catch ex As VATOutputBreakupOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region 'constructpors
#Region "BaseClass overridables"

    ''' <summary>
    ''' This override ignores Reader and queries Table with Condition itself. It passes the reader,
    ''' positioned on the first row, to the base class version, then requires that no second row
    ''' exists.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Cmd As System.Data.SqlClient.SqlCommand
        Dim SqlString As String
        Dim ORdr As System.Data.SqlClient.SqlDataReader
        Try
            ' When IsLockRequired is True, the query becomes, for example, SELECT * FROM <Table>
            ' WITH (UPDLOCK) WHERE Id = 5. SQL Server then holds update locks on the rows read
            ' until the surrounding transaction ends.
            If IsLockRequired = True Then
                SqlString = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SqlString = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            ' The SqlCommand constructor takes a SqlConnection, so Connection must really be a
            ' SqlClient connection at run time, or the conversion fails.
            Cmd = New System.Data.SqlClient.SqlCommand(SqlString, Connection)
            ' The transaction is attached so the command runs inside it; a command on a connection
            ' with a pending local transaction must carry it.
            Cmd.Transaction = Transaction
            ORdr = Cmd.ExecuteReader
            If ORdr.HasRows = True Then
                ORdr.Read()
                MyBase.SetFieldValuesToFieldMembers(ORdr)
                ' A true result here means a second row matched. The overflow exception carries
                ' Condition, even though the base class has already received the first row.
                If ORdr.Read = True Then
                    ORdr.Close()
                    Cmd.Dispose()
                    Throw New VATOutputBreakupOverflowException(Condition)
                End If
                ORdr.Close()
                Cmd.Dispose()
            Else
                ORdr.Close()
                Cmd.Dispose()
                ' An empty result throws the not-found exception, with Condition, for the caller.
                Throw New VATOutputBreakupNotFoundException(Condition)
            End If

        Catch ex As VATOutputBreakupNotFoundException
            Throw ex
        Catch ex As VATOutputBreakupOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            ' This cleanup also covers failures in ExecuteReader or in the base class call, where
            ' the explicit Close and Dispose above were never reached.
            If ORdr IsNot Nothing AndAlso ORdr.IsClosed = False Then
                ORdr.Close()
            End If
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Shared and Shadows, so it hides any base DeleteAll with this name. Because it has no
    ''' instance, it names the VATOutputBreakup table directly instead of using Table. It returns
    ''' the number of rows deleted.
    ''' </summary>
    Public Shared Shadows Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim SqlString As String
        Dim CmdTemp As System.Data.SqlClient.SqlCommand
        Dim NoOfRowsDeleted As Integer
        Try
            CmdTemp = New System.Data.SqlClient.SqlCommand
            CmdTemp.Connection = TempCon
            CmdTemp.Transaction = TempTrans
            ' A CommandTimeout of 0 lets the delete run with no time limit.
            CmdTemp.CommandTimeout = 0
            CmdTemp.CommandType = CommandType.Text
            ' With Criteria Nothing, every row in the table is deleted. Otherwise Criteria follows
            ' WHERE; for example, "Id > 10" deletes only those rows, and if three match, 3 is
            ' returned.
            If Criteria Is Nothing Then
                SqlString = "delete from VATOutputBreakup"
            Else
                SqlString = "delete from VATOutputBreakup where " & Criteria

            End If
            CmdTemp.CommandText = SqlString
            ' ExecuteNonQuery returns the count of rows the DELETE affected, and that count
            ' becomes the return value.
            NoOfRowsDeleted = CmdTemp.ExecuteNonQuery

            Return NoOfRowsDeleted
        Catch ex As Exception
            Throw ex
        Finally
            ' The command is disposed whether the delete succeeded or threw.
            If CmdTemp Is Nothing = False Then
                CmdTemp.Dispose()
                CmdTemp = Nothing
            End If
        End Try
    End Function
#End Region

End Class
