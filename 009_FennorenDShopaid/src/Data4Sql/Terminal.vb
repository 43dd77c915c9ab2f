#Region " Imports "

Imports System.Data.SqlClient
Imports System.Data

#End Region

Namespace Data4Sql
''' <summary>
''' Loads Terminal rows through SQL Server on top of GenericTerminal and zeroes LastBillNo in
''' NumberSeries4Terminal. The condition constructor takes no lock flag and accepts one matching row
''' only, throwing the not-found or overflow exception with the condition otherwise. ResetTerminals
''' is shared, needs no instance, and writes to NumberSeries4Terminal rather than to the Terminal
''' table, on the caller's connection and optional transaction.
''' </summary>
<Serializable()> _
Public Class Terminal
    Inherits GenericTerminal

#Region " Constructors "

    Public Sub New(ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
    End Sub

    Public Sub New(ByVal Condition As String, _
     ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction)
        ActionCommand = New SqlCommand()
        Try
            ' The override ignores its argument and queries by Condition, so Nothing is passed;
            ' errors leave the constructor.
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As TerminalNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As TerminalOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Methods "

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CommandText As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Com As New SqlCommand(CommandText, Connection)
            Com.Transaction = Transaction
            Dim RecReader As SqlDataReader = Com.ExecuteReader
            ' Zero rows lead to the not-found exception; one row is copied by the base; a second
            ' row triggers the overflow exception.
            If RecReader.HasRows Then
                RecReader.Read()
                MyBase.SetFieldValuesToFieldMembers(RecReader)
                If RecReader.Read Then
                    RecReader.Close()
                    Com.Dispose()
                    Throw New TerminalOverflowException(Condition) '#Don't change the parameter
                Else
                    RecReader.Close()
                    Com.Dispose()
                    Return
                End If
            Else
                RecReader.Close()
                Com.Dispose()
                Throw New TerminalNotFoundException(Condition) '#Don't change the parameter
            End If
        Catch NotFoundEx As TerminalNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As TerminalOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Function ResetTerminals(ByVal TempCon As System.Data.IDbConnection, _
        Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim CheckCommand As SqlCommand = Nothing
        Try
            CheckCommand = New SqlCommand
            With CheckCommand
                .Connection = TempCon
                ' The transaction is only assigned when one is given, so without it the command
                ' has no transaction set.
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                ' No WHERE clause: every row in NumberSeries4Terminal gets LastBillNo 0, e.g.
                ' three rows holding 12, 40 and 7 all become 0.
                .CommandText = "Update NumberSeries4Terminal set LastBillNo=0"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            CheckCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' CheckCommand starts as Nothing so this check holds even if construction failed.
            If CheckCommand IsNot Nothing Then CheckCommand.Dispose()
        End Try
    End Function
#End Region

End Class
End Namespace
