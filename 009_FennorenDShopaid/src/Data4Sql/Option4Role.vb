Imports System.Data
Imports System.Data.SqlClient
Imports System.Exception

Namespace Data4Sql
    <Serializable()> _
    Public Class Option4Role : Inherits GenericOption4Role

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand()
            Me.ConnectionType = DBConnectionType.SQL
        End Sub

        ''' <summary>
        ''' Loads the one row selected by Condition while constructing. No match throws
        ''' Option4RoleNotFoundException, and several matches throw Option4RoleOverflowException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand()
            Me.ConnectionType = DBConnectionType.SQL
            Try
                ' The override opens its own reader, so Nothing is passed.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As Option4RoleNotFoundException
                Throw ex
            Catch ex As Option4RoleOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' The WHERE clause is exactly the Condition text, so it must be a valid predicate.
                Dim SearchQuery As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
                Dim SearchCmd As New SqlCommand(SearchQuery, Me.Connection)
                ' SqlClient will only execute the command if its transaction matches the one
                ' pending on the connection.
                SearchCmd.Transaction = Me.Transaction
                Dim SearchReader As SqlDataReader
                SearchReader = SearchCmd.ExecuteReader
                If SearchReader.HasRows Then
                    SearchReader.Read()
                    Try
                        ' Copies the columns of the row just read. On failure, the reader and
                        ' command are released, and the bare Throw passes on the original
                        ' exception unchanged.
                        MyBase.SetFieldValuesToFieldMembers(SearchReader)
                    Catch ex As Exception
                        SearchReader.Close()
                        SearchCmd.Dispose()
                        Throw
                    End Try
                    ' Reading a second row means the Condition was not unique. Overflow is raised
                    ' after the fields were set from the first row.
                    If SearchReader.Read Then ' to account for Option4Role overflow
                        SearchReader.Close()
                        SearchCmd.Dispose()
                        Throw New Option4RoleOverflowException(Me.Condition)
                    End If
                    ' The reader must be closed before the connection can run another command.
                    SearchReader.Close()
                    SearchCmd.Dispose()
                Else
                    SearchReader.Close()
                    SearchCmd.Dispose()
                    Throw New Option4RoleNotFoundException(Me.Condition)
                End If
            Catch ex As Option4RoleNotFoundException
                Throw ex
            Catch ex As Option4RoleOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
End Namespace
