Imports Fennoren.DShopaid.Data4Generic
Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server form of GenericFileType that loads the single row matching a WHERE condition.
    ''' </summary>
    <System.Serializable()> _
    Public Class FileType
        Inherits GenericFileType

#Region "SubNew"
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.SqlClientConnection
        End Sub

        ''' <summary>
        ''' Loads immediately, so the object exists only if exactly one row matched; otherwise
        ''' FileTypeNotFoundException or FileTypeOverflowException is raised.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.SqlClientConnection
            Try
                ' The override runs its own query, so no reader is supplied.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch e1 As FileTypeNotFoundException
                Throw e1
            Catch e2 As FileTypeOverflowException
                Throw e2
            Catch e As Exception
                Throw e
            End Try
        End Sub
#End Region

#Region "Function for Assignning values"
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' The condition is appended as raw SQL; "Id = 3" yields "SELECT * FROM " + Table +
                ' " WHERE Id = 3".
                Dim commandText As String = "SELECT * FROM " & Me.Table & " WHERE " & Condition
                Dim salComm As SqlCommand = New SqlCommand(commandText, Me.Connection)
                ' SqlClient requires the command to carry a transaction that is pending on its
                ' connection.
                salComm.Transaction = Me.Transaction
                Dim dR As SqlDataReader = salComm.ExecuteReader()
                If dR.HasRows Then
                    dR.Read()
                    ' If the base copy fails, the reader is closed and the command disposed before
                    ' the same exception is rethrown with its stack intact.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(DirectCast(dR, IDataReader))
                    Catch
                        dR.Close()
                        salComm.Dispose()
                        Throw
                    End Try
                    ' A second row means the condition is not unique, and the overflow comes after
                    ' the fields were set from the first row.
                    If dR.Read() Then
                        dR.Close()
                        salComm.Dispose()
                        Throw New FileTypeOverflowException(Condition)
                    Else
                        dR.Close()
                        salComm.Dispose()
                    End If
                Else
                    dR.Close()
                    salComm.Dispose()
                    Throw New FileTypeNotFoundException(Condition)
                End If
            Catch e1 As FileTypeNotFoundException
                Throw e1
            Catch e2 As FileTypeOverflowException
                Throw e2
            Catch e As Exception
                Throw e
            End Try
        End Sub
#End Region

    End Class
End Namespace
