' Gives SQL Server access to the organisation records kept in the server's master database, plus
' two shared lookups used while logging in. As with the other record classes, the Condition
' constructor loads a single row through the overridden loader. IsExists reports whether any
' organisation is registered. GetCommmonDb returns the database rows for organisations whose Mode
' is 2.
Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
<System.Serializable()> _
Public Class sysOrg
    Inherits GenericSysOrg
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Reads the matching row immediately, so a missing or duplicated match surfaces as an
    ''' exception from New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As sysOrgNotFoundException
            Throw ex1
        Catch ex2 As sysOrgOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs its own select on Table with Condition, ignoring Reader. No row raises the not-found
    ''' exception, and a second row raises the overflow exception after the fields already hold the
    ''' first row's values.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim ActionStatement As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim ActionCommand As New System.Data.SqlClient.SqlCommand(ActionStatement, Connection)
            ActionCommand.Transaction = Transaction
            Dim Reader1 As System.Data.SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                If Reader1.Read Then
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw New sysOrgOverflowException(Condition)
                End If
                Reader1.Close()
                ActionCommand.Dispose()
            Else
                Reader1.Close()
                ActionCommand.Dispose()
                Throw New sysOrgNotFoundException(Condition)
            End If
        Catch ex1 As sysOrgNotFoundException
            Throw ex1
        Catch ex2 As sysOrgOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'Zone:Screen:FRMSYSTEM_LOGIN:Process:Loading
    Shared Function IsExists(ByVal TransCon As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Boolean
        'Return True if the Organization exists otherwise false

        Try
            Dim CommandText As String
            ' The table is checked for existence before it is counted, so a server without it
            ' yields 0 rather than a query error.
            CommandText = "if Exists(select * from Master.dbo.sysobjects where type='u' and id=object_Id('Master.dbo.sysOrg')) "
            CommandText &= " if (select count(*) from Master.dbo.sysorg) >0"
            CommandText &= " " & vbTab & vbTab & "select 1 as status"
            CommandText &= " else "
            CommandText &= " select 0 as status"
            CommandText &= " else"
            CommandText &= " select 0 as status"
            'Function to check whether the sysOrg table is created in the master or not'
            Dim TranCom As New System.Data.SqlClient.SqlCommand

            With TranCom
                .Connection = TransCon
                If Not Trans Is Nothing Then .Transaction = Trans
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                .CommandText = CommandText
            End With

            Dim Exists As Boolean
            ' The scalar 1 or 0 converts to True or False. Any exception in this method also
            ' returns False.
            Exists = TranCom.ExecuteScalar

            Return Exists

        Catch ex As Exception
            Return False
        End Try
    End Function
    'Zone:Screen:FRMSYSTEM_LOGIN:Process:Loading
    Shared Function GetCommmonDb(ByVal OrgCode As Integer, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As System.Data.DataSet

        Try

            Dim Command As New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandTimeout = 0
                .CommandType = CommandType.Text
            End With

            Dim CommandText As String
            ' OrgCode only decides whether rows come back. The select lists every Mode 2
            ' organisation whose data row has a null or empty ToPeriod, ordered by orgCode.
            CommandText = "if exists(select * from Master.dbo.sysOrg where OrgCode=" & OrgCode & " and Mode=2)" & vbCrLf
            CommandText &= " select Master.dbo.sysOrgData.Db ,Master.dbo.sysorg.orgCode, Master.dbo.sysorg.OrgAbbr" & vbCrLf
            CommandText &= " from Master.dbo.sysorg" & vbCrLf
            CommandText &= " inner join Master.dbo.sysOrgData " & vbCrLf
            CommandText &= " on Master.dbo.sysorg.orgCode=Master.dbo.sysOrgData.orgCode " & vbCrLf
            CommandText &= " and isnull(Master.dbo.sysorgData.ToPeriod,'')='' " & vbCrLf
            CommandText &= " and Master.dbo.sysorg.Mode=2 order by Master.dbo.sysorg.orgCode" & vbCrLf
            CommandText &= " else" & vbCrLf
            ' The false branch returns a single-column result with no rows, so the caller gets an
            ' empty result instead of an error.
            CommandText &= " select 0 as status where 1=0"

            Dim DSDB As New DataSet
            DSDB = Util1.GetDataSet4Query(CommandText, TempCon, TempTrans)
            Return DSDB

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
End Namespace
