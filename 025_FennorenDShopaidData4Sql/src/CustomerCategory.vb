Imports System.data.SqlClient
Imports System.xml

''' <summary>
''' SQL Server form of the inherited CustomerCategory record, with the same single-row load as the
''' other record types here plus a shared lookup of the highest category code.
''' </summary>
<Serializable()> _
Public Class CustomerCategory
    Inherits GenericCustomerCategory

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        Try
            ' The override ignores its argument and queries by Condition itself; a missing or
            ' duplicate match surfaces from here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ce As CustomerCategoryNotFoundException
            Throw ce
        Catch co As CustomerCategoryOverflowException
            Throw co
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SqlCmdText As String
        Dim Reader0 As SqlClient.SqlDataReader

        Try
            If IsLockRequired Then
                ' UPDLOCK holds an update lock on the selected row until the transaction finishes.
                SqlCmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SqlCmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            Command = New SqlClient.SqlCommand(SqlCmdText, Connection)
            Command.Transaction = Transaction
            Reader0 = Command.ExecuteReader()

            If Reader0.HasRows Then
                Reader0.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader0)

                ' True here means Condition matched more than one row; the base fill has already
                ' run on the first when the overflow exception is raised.
                If Reader0.Read Then
                    Reader0.Close()
                    Command.Dispose()
                    Throw New CustomerCategoryOverflowException(Condition)
                End If

                Reader0.Close()
                Command.Dispose()
            Else
                Reader0.Close()
                Command.Dispose()
                Throw New CustomerCategoryNotFoundException(Condition)
            End If
        Catch cne As CustomerCategoryNotFoundException
            Throw cne
        Catch deo As CustomerCategoryOverflowException
            Throw deo
        Catch ex As Exception
            Throw ex
        Finally
            If Reader0 IsNot Nothing AndAlso Not Reader0.IsClosed Then
                Reader0.Close()
            End If
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the largest CategoryCode in CustomerCategory, or 0 when the table is empty; Trans is
    ''' attached only when supplied, and the timeout of 0 removes the time limit.
    ''' </summary>
    Public Overloads Shared Function GetLastCategoryCode(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim cmd As SqlCommand
        Dim CategoryCode As Integer = 0
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = Con
                If Trans IsNot Nothing Then .Transaction = Trans
                ' MAX over no rows yields NULL and ISNULL turns it into 0; for codes 3, 7 and 12
                ' the result is 12.
                .CommandText = "select isnull(Max(CategoryCode),0) as LastId from CustomerCategory"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' ExecuteScalar returns an Object that is converted implicitly to Integer on
                ' assignment.
                CategoryCode = .ExecuteScalar()
            End With
        Catch ex As Exception
            Throw ex
        End Try
        Return CategoryCode
    End Function
End Class
