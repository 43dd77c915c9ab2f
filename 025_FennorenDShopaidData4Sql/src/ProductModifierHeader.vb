Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


''' <summary>
''' Modifier header record bound to SQL Server, loading one row by condition on request.
''' </summary>
<Serializable()> Public Class ProductModifierHeader
    Inherits GenericProductModifierHeader

#Region "ProductModifierHeader Class Contructors"

    Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The override below reads Condition, Connection, Transaction and IsLockRequired, which are
    ''' handed to the base constructor first. Loading then follows: zero rows raise
    ''' ProductModifierHeaderNotFoundException and several raise
    ''' ProductModifierHeaderOverflowException.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nf As ProductModifierHeaderNotFoundException
            Throw nf
        Catch ovf As ProductModifierHeaderOverflowException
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
            ' Only one row is wanted, yet the query returns every match so the row count can be
            ' checked below.
            strCommandText = "SELECT * FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Condition
            cmdTemp = New SqlCommand(strCommandText, Connection)
            cmdTemp.Transaction = Me.Transaction
            dr = cmdTemp.ExecuteReader
            ' HasRows separates the not-found case before any Read; the first Read positions the
            ' reader on the row the base method copies into the members.
            If (dr.HasRows) Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)

                ' Any further row turns the result into an overflow rather than silently keeping
                ' the first.
                If (dr.Read()) Then
                    dr.Close()
                    cmdTemp.Dispose()
                    Throw New ProductModifierHeaderOverflowException(Condition)
                End If

                dr.Close()
                cmdTemp.Dispose()
            Else
                dr.Close()
                cmdTemp.Dispose()
                Throw New ProductModifierHeaderNotFoundException(Condition)
            End If
        Catch nf As ProductModifierHeaderNotFoundException
            Throw nf
        Catch ovf As ProductModifierHeaderOverflowException
            Throw ovf
        Catch ex As System.Exception
            Throw ex
        Finally
            If (dr IsNot Nothing AndAlso dr.IsClosed = False) Then
                dr.Close()
            End If
            cmdTemp.Dispose()
        End Try
    End Sub

End Class
