Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' Order attribute master record for SQL Server, plus a shared helper that reports the highest
''' master id. ProductGroup.Add uses that helper to link copied attributes to the master it just
''' created.
''' </summary>
<Serializable()> Public Class ProductOrderAttributeMaster
    Inherits GenericProductOrderAttributeMaster

#Region "ProductOrderAttributeMaster Class Contructors"

    Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Constructing with a condition loads that row at once: zero rows raise
    ''' ProductOrderAttributeMasterNotFoundException and two or more raise
    ''' ProductOrderAttributeMasterOverflowException. ProductGroup.Add relies on this when it builds
    ''' one with OrderAttributeId set to the parent code.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nf As ProductOrderAttributeMasterNotFoundException
            Throw nf
        Catch ovf As ProductOrderAttributeMasterOverflowException
            Throw ovf
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim cmdTemp As SqlCommand
        Dim strCommandText As String
        Dim dr As SqlDataReader
        Try
            ' The lock hint is applied only when requested; without it the row is read with the
            ' session's default locking.
            If Me.IsLockRequired Then
                strCommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strCommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            cmdTemp = New SqlCommand(strCommandText, Connection)
            cmdTemp.Transaction = Me.Transaction
            dr = cmdTemp.ExecuteReader
            If (dr.HasRows) Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)

                ' If a second row exists the condition was not unique; the first row is already
                ' loaded when the exception is thrown.
                If (dr.Read()) Then
                    dr.Close()
                    cmdTemp.Dispose()
                    Throw New ProductOrderAttributeMasterOverflowException(Condition)
                End If

                dr.Close()
                cmdTemp.Dispose()
            Else
                dr.Close()
                cmdTemp.Dispose()
                Throw New ProductOrderAttributeMasterNotFoundException(Condition)
            End If
        Catch nf As ProductOrderAttributeMasterNotFoundException
            Throw nf
        Catch ovf As ProductOrderAttributeMasterOverflowException
            Throw ovf
        Catch ex As System.Exception
            Throw ex
        Finally
            If dr IsNot Nothing AndAlso (dr.IsClosed = False) Then
                dr.Close()
            End If
            If cmdTemp IsNot Nothing Then
                cmdTemp.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest OrderAttributeId across the whole table, not filtered by enterprise, and
    ''' 0 when the table is empty because isnull replaces the NULL from Max. For example, ids 4, 7
    ''' and 9 give 9. Pass the caller's transaction so rows added earlier in it are counted.
    ''' </summary>
    Public Shared Function GetlastProductOrderAttribMasterCode(ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Dim cmdGetlastMasterCode As SqlCommand
        Dim iLastProductCode As Integer = 0

        Try
            cmdGetlastMasterCode = New SqlCommand
            cmdGetlastMasterCode.Connection = Con
            If Trans IsNot Nothing Then
                cmdGetlastMasterCode.Transaction = Trans
            End If
            cmdGetlastMasterCode.CommandText = "select isnull(Max(OrderAttributeId),0) as LastId from ProductOrderAttributeMaster"
            cmdGetlastMasterCode.CommandType = CommandType.Text
            ' A timeout of 0 means the command waits without limit.
            cmdGetlastMasterCode.CommandTimeout = 0
            ' ExecuteScalar returns the single LastId value, which CInt turns into the Integer
            ' result.
            iLastProductCode = CInt(cmdGetlastMasterCode.ExecuteScalar)
        Catch ex As Exception
            Throw ex
        End Try
        Return iLastProductCode
    End Function
End Class
