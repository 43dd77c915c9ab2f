Imports Fennoren.DshopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Class Name     :   Role  
''' </summary>
<Serializable()> _
Public Class Role
    Inherits GenericRole

#Region " Constructors "

    ''' <summary> 
    ''' Initialises a New instance Of Role class.
    ''' </summary> 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' After the base constructor runs, the command object is replaced with a SqlCommand and
        ' the connection type is set to MSSQL, so this object works against SQL Server.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Initialises a New instance of Role class.
    ''' It will get the object from the database by applying the condition passed as parameter.
    ''' </summary>
    ''' <param name="Condition">The condition to be match to fetch a record</param>
    ''' <param name="Connection">The IDbConnection object used to open database connection</param>
    ''' <param name="Transaction">The IDbTransaction object used for transaction purpose</param>
    ''' <param name="IsLockRequired">To set UPDLOCK into action query for update operation</param>    
    ''' <exception cref="RoleNotFoundException">
    '''     Throws if no rows found with the condition
    ''' </exception>
    ''' <exception cref="RoleOverflowException">
    '''     Throws if more than one records found 
    ''' </exception>    
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' The condition, connection, transaction and lock flag go to the base first, because
        ' SetFieldValuesToFieldMembers reads Condition, Connection, Transaction and IsLockRequired
        ' back from this object.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader from Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As RoleNotFoundException
            Throw ex
        Catch ex As RoleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Loads the single row of Table that matches Condition into the field members. Condition is
    ''' joined into the query text, so it must be a valid WHERE expression. The first row is handed
    ''' to the base overload; a second row raises RoleOverflowException, which happens after the
    ''' fields are already filled. No rows raises RoleNotFoundException.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim SelectQry As String
        Dim SelectCmd As SqlClient.SqlCommand
        Dim RdrDatas As SqlClient.SqlDataReader
        Try
            ' UPDLOCK keeps update locks on the rows read until the transaction ends, so another
            ' transaction cannot change them before a later update; without a Transaction the lock
            ' ends with the statement.
            If IsLockRequired Then
                SelectQry = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SelectQry = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            SelectCmd = New SqlClient.SqlCommand(SelectQry, Connection)
            ' Transaction may be Nothing; SqlClient requires the command's transaction to match
            ' any pending transaction on the connection.
            SelectCmd.Transaction = Transaction
            RdrDatas = SelectCmd.ExecuteReader()
            If RdrDatas.HasRows = True Then
                ' Moves to the first row so the base can fill fields from it before the duplicate
                ' check.
                RdrDatas.Read()
                MyBase.SetFieldValuesToFieldMembers(RdrDatas)
                ' A second row means the condition is not unique; reader and command are closed
                ' before throwing.
                If RdrDatas.Read = True Then
                    RdrDatas.Close()
                    SelectCmd.Dispose()
                    Throw New RoleOverflowException(Condition)
                End If
                RdrDatas.Close()
                SelectCmd.Dispose()
            Else
                RdrDatas.Close()
                SelectCmd.Dispose()
                Throw New RoleNotFoundException(Condition)
            End If
        Catch ex As RoleNotFoundException
            Throw ex
        Catch ex As RoleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' The IsClosed check stops the reader from being closed twice on paths that already
            ' closed it.
            If RdrDatas IsNot Nothing AndAlso RdrDatas.IsClosed = False Then
                RdrDatas.Close()
            End If
            SelectCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest RoleId in Roles, or 0 when the table is empty, because MAX gives NULL
    ''' and LastRoleID keeps its default. With UPDLOCK inside TempTrans the value stays fixed until
    ''' that transaction ends.
    ''' </summary>
    Public Shared Function GetLastRoleId(ByVal TempCon As IdbConnection, ByVal TempTrans As IDbTransaction) As Long
        GetLastRoleId = Nothing
        Dim LastRoleID As Integer
        Dim CmdTemp As SqlClient.SqlCommand
        Try
            CmdTemp = New SqlClient.SqlCommand
            With CmdTemp
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Max(RoleId) from Roles with (updlock)"
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the query run with no time limit.
                .CommandTimeout = 0
            End With
            Dim Rdr As SqlClient.SqlDataReader
            Rdr = CmdTemp.ExecuteReader
            If Rdr.Read AndAlso Not IsDBNull(Rdr(0)) Then
                LastRoleID = CInt(Rdr(0))
            End If
            Rdr.Close()
            GetLastRoleId = LastRoleID
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reports whether Users has any row. No transaction is set, so the connection must not have a
    ''' pending transaction.
    ''' </summary>
    Public Shared Function IsUserAvailable(ByVal TempCon As IDbConnection) As Boolean
        IsUserAvailable = False
        Dim CmdTemp As SqlClient.SqlCommand
        Try
            CmdTemp = New SqlClient.SqlCommand
            With CmdTemp
                .Connection = TempCon
                .CommandText = "Select Count(*) from Users "
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim Rdr As SqlClient.SqlDataReader
            Rdr = CmdTemp.ExecuteReader
            If Rdr.Read Then
                If IsDBNull(Rdr(0)) Then
                    IsUserAvailable = False
                ElseIf Rdr(0) = 0 Then
                    IsUserAvailable = False
                Else
                    IsUserAvailable = True
                End If
            End If
            Rdr.Close()
            Return IsUserAvailable
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the user's role lists nMenuId in GroupPermissions, a comma-separated list.
    ''' Both sides are wrapped in commas before CharIndex, so id 3 matches ',3,' in ',1,3,12,' but
    ''' not the 3 inside ',13,'. The Users subquery must give at most one row for the name.
    ''' </summary>
    Public Shared Function IsMenuValid(ByVal nMenuId As Integer, ByVal sUserName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim CmdTemp As SqlClient.SqlCommand
        Dim sQuery As String
        Try
            sQuery = "if exists(select * from Roles where RoleId=(select RoleId from Users where Username=@UserName)"
            sQuery += " and CharIndex('," & nMenuId & ",',','+ cast(GroupPermissions as Varchar(8000)) +',',1)<>0)"
            sQuery += " select 1 as status"
            sQuery += " else"
            sQuery += " select 0 as status"
            CmdTemp = New SqlClient.SqlCommand
            CmdTemp.Connection = TempCon
            If TempTrans IsNot Nothing Then
                CmdTemp.Transaction = TempTrans
            End If
            CmdTemp.CommandTimeout = 0
            CmdTemp.CommandType = CommandType.Text
            CmdTemp.CommandText = sQuery
            ' A null user name becomes an empty string, so the parameter always has a value.
            CmdTemp.Parameters.AddWithValue("@UserName", If(sUserName, ""))
            ' The batch returns a status of 1 or 0, which CBool turns into True or False.
            Return CBool(CmdTemp.ExecuteScalar)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
