Imports System.Data.SqlClient
Namespace Data4Sql

    ''' <summary>
    ''' SQL Server form of the role record. It has the usual single-row load by condition, plus
    ''' shared helpers that read the highest role id, test whether any user exists, and check a menu
    ''' id against the role of a named user.
    ''' </summary>
    <Serializable()> _
    Public Class Role

        Inherits GenericRole

        ''<summary>
        ''Constructor Setting the Defaults and otherinfo
        ''</summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
        End Sub

        ''<summary>
        ''Constructor, With Condition
        ''</summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
            Try
                ' Loads the matching role at construction. Not-found and overflow exceptions pass
                ' to the caller unchanged in type.
                SetFieldValuesToFieldMembers(Nothing)

            Catch nfex As RoleNotFoundException
                Throw nfex
            Catch oex As RoleOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Command As SqlClient.SqlCommand
                ' Condition is appended as SQL text, so "RoleId=4" reads SELECT * FROM <Table>
                ' WHERE RoleId=4.
                Dim CommandString As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Command = New SqlClient.SqlCommand(CommandString, Me.Connection)
                Command.Transaction = Me.Transaction
                Dim Reader2 As SqlClient.SqlDataReader = Command.ExecuteReader
                If Reader2.HasRows Then
                    Reader2.Read()
                    MyBase.SetFieldValuesToFieldMembers(Reader2)
                    ' A second row means the condition matched several roles, so construction
                    ' fails with the overflow exception.
                    If Reader2.Read Then
                        Reader2.Close()
                        Command.Dispose()
                        Throw New RoleOverflowException(Condition)
                    End If
                    Reader2.Close()
                    Command.Dispose()
                Else
                    Reader2.Close()
                    Command.Dispose()
                    Throw New RoleNotFoundException(Condition)
                End If
            Catch nfex As RoleNotFoundException
                Throw nfex
            Catch oex As RoleOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns MAX(RoleId), or 0 when Roles is empty, because MAX then yields NULL and RoleId
        ''' keeps its default. With ids 1, 2 and 5 the result is 5. The value passes through an
        ''' Integer before being widened to Long.
        ''' </summary>
        Shared Function GetLastRoleId(ByVal TempCon As IDbConnection, ByVal TempTrans As System.Data.IDbTransaction) As Long
            Try
                Dim com As New SqlCommand
                With com
                    .Connection = TempCon
                    .Transaction = TempTrans
                    ' The updlock hint takes update locks on the rows read. Inside TempTrans they
                    ' are held until that transaction ends, so another caller doing the same read
                    ' under its own transaction waits instead of seeing the same maximum.
                    .CommandText = "Select Max(RoleId) from Roles with (updlock)"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Dim RidReader As SqlDataReader

                Dim RoleId As Integer
                RidReader = com.ExecuteReader
                If RidReader.Read = True Then
                    ' The NULL check covers the empty-table case, where MAX still returns one row.
                    If IsDBNull(RidReader.Item(0)) = False Then
                        RoleId = RidReader.Item(0)
                    End If
                End If

                RidReader.Close()
                Return RoleId
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns True only when the Users table has at least one row. The command gets no
        ''' transaction.
        ''' </summary>
        Shared Function IsUserAvailable(ByVal TempCon As IDbConnection) As Boolean
            Try
                Dim IsUser As Boolean
                Dim com As New SqlCommand
                With com
                    .Connection = TempCon
                    .CommandText = "Select Count(*) from Users "

                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Dim UserReader As SqlDataReader
                UserReader = com.ExecuteReader
                If UserReader.Read Then
                    If IsDBNull(UserReader.Item(0)) = True Then
                        IsUser = False
                    ElseIf UserReader.Item(0) = 0 Then
                        IsUser = False
                    Else
                        IsUser = True
                    End If
                End If


                UserReader.Close()

                Return IsUser
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Check whether the Menu Id has permission in corresponding User Name
        ''' </summary>
        ''' <param name="nMenuId">the menuid</param>
        ''' <param name="sUserName">the corresponding User Name</param>
        ''' <returns>True if has permission ,False otherwise</returns>
        ''' <remarks></remarks>
        Shared Function IsMenuValid(ByVal nMenuId As Integer, ByVal sUserName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Boolean
            Try
                Dim validaCmd As SqlClient.SqlCommand
                Dim nStatus As Boolean

                ' The query returns 1 when the named user's role lists the menu id in
                ' GroupPermissions, and 0 otherwise. An unknown user name makes the subquery NULL,
                ' so the result is 0. The subquery expects at most one Users row per name.
                Dim strCommand As String = "if exists(select * from Roles where RoleId=(select RoleId from Users where Username=@UserName)"
                ' Both the list and the id are wrapped in commas so only whole ids match. With
                ' GroupPermissions "3,12,25", menu id 2 searches ",2," in ",3,12,25," and finds
                ' nothing, while menu id 12 finds ",12," and returns 1.
                strCommand &= " and CharIndex('," & nMenuId & ",',','+ cast(GroupPermissions as Varchar(8000)) +',',1)<>0)"
                strCommand &= " select 1 as status"
                strCommand &= " else"
                strCommand &= " select 0 as status"

                validaCmd = New SqlClient.SqlCommand
                With validaCmd
                    .Connection = TempCon
                    If TempTrans IsNot Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    .CommandText = strCommand
                    ' The user name goes in as a parameter. A Nothing name is sent as an empty
                    ' string.
                    .Parameters.AddWithValue("@UserName", If(sUserName, String.Empty))
                End With

                ' The scalar 1 or 0 is converted to Boolean on assignment: 1 becomes True and 0
                ' becomes False.
                nStatus = validaCmd.ExecuteScalar

                Return nStatus
            Catch ex As Exception
                Throw ex
            End Try
        End Function


    End Class

End Namespace
