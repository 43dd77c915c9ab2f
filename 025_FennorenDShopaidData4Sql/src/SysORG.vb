' Gives the sysOrg record SQL Server loading and two shared queries against the server's Master
' database. The conditional constructor reads exactly one row by a caller-supplied condition,
' optionally under update locks, and raises not-found or overflow exceptions otherwise. IsExists
' reports whether Master.dbo.sysOrg exists as a user table and holds any rows. It turns every
' failure into False. GetCommmonDb lists open database entries for organisations in mode 2, but
' only when the given organisation code is itself in mode 2.
#Region " Imports "

Imports System.Data.SqlClient

Imports Fennoren.Win.Shopaid.Data


#End Region

<Serializable()>
Public Class sysOrg
    Inherits GenericSysOrg
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override opens its own reader from Condition, so Nothing is passed for the
            ' reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As sysOrgNotFoundException
            Throw ex
        Catch ex As sysOrgOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim cmd As SqlCommand
        Dim strSQL As String
        Dim SR As SqlDataReader
        Try

            If IsLockRequired Then
                ' UPDLOCK keeps the selected rows locked against other writers until the caller's
                ' transaction ends.
                strSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            End If
            cmd = New SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            SR = cmd.ExecuteReader

            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' The first row is mapped before this check. A second row makes the read ambiguous
                ' and raises the overflow exception.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New sysOrgOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New sysOrgNotFoundException(Condition)
            End If
        Catch ex As sysOrgNotFoundException
            Throw ex
        Catch ex As sysOrgOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes a reader and disposes a command left open by an exception; this also runs
            ' after the explicit closes.
            If SR IsNot Nothing AndAlso Not SR.IsClosed Then SR.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    Public Shared Function IsExists(ByVal TransCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim strSQL As String
        Dim val As Boolean
        Try
            ' The outer test checks that the table exists as a user table before counting. A
            ' missing table therefore yields status 0 instead of a server error.
            strSQL = "if Exists(select * from Master.dbo.sysobjects where type='u' and id=object_Id('Master.dbo.sysOrg')) "
            strSQL = strSQL & " if (select count(*) from Master.dbo.sysorg) >0"
            strSQL = strSQL & " " & vbTab & vbTab & "select 1 as status"
            strSQL = strSQL & " else "
            strSQL = strSQL & " select 0 as status"
            strSQL = strSQL & " else"
            strSQL = strSQL & " select 0 as status"
            cmd = New SqlClient.SqlCommand
            cmd.Connection = TransCon
            If Trans IsNot Nothing Then
                cmd.Transaction = Trans
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = strSQL
            ' The scalar is 1 or 0 and converts to True or False on assignment to the Boolean.
            val = cmd.ExecuteScalar
            Return val
        Catch ex As Exception
            ' Any failure, such as a closed connection or missing rights on Master, is reported as
            ' False rather than raised.
            Return False
        End Try
    End Function

    Public Shared Function GetCommmonDb(ByVal OrgCode As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        Dim cmd As SqlClient.SqlCommand
        Dim strSql As String
        Try
            cmd = New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then
                cmd.Transaction = TempTrans
            End If
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            ' OrgCode is an Integer, so concatenating it cannot break the statement text. It only
            ' decides whether the list is returned. The list holds every mode 2 organisation, not
            ' just this one.
            strSql = "if exists(select * from Master.dbo.sysOrg where OrgCode=" & OrgCode & " and Mode=2)" & vbCrLf
            strSql = strSql & " select Master.dbo.sysOrgData.Db ,Master.dbo.sysorg.orgCode, Master.dbo.sysorg.OrgAbbr" & vbCrLf
            strSql = strSql & " from Master.dbo.sysorg" & vbCrLf
            strSql = strSql & " inner join Master.dbo.sysOrgData " & vbCrLf
            strSql = strSql & " on Master.dbo.sysorg.orgCode=Master.dbo.sysOrgData.orgCode " & vbCrLf
            ' Keeps only sysOrgData rows whose ToPeriod is null or empty. An organisation with
            ' several such rows appears once for each.
            strSql = strSql & " and isnull(Master.dbo.sysorgData.ToPeriod,'')='' " & vbCrLf
            strSql = strSql & " and Master.dbo.sysorg.Mode=2 order by Master.dbo.sysorg.orgCode" & vbCrLf
            strSql = strSql & " else" & vbCrLf
            ' The else branch returns an empty result with a status column, so callers get a
            ' result set with no rows rather than none at all.
            strSql = strSql & " select 0 as status where 1=0"
            Return Fennoren.Util1.GetDataSet4Query(strSql, TempCon, TempTrans)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
