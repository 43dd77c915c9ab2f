''' <summary>
''' Reads one Option4System record through SqlClient, leaving the fields to the base type.
''' Constructing with a Condition performs the load immediately; the override discards its Reader
''' argument and runs SELECT * over Table with Condition appended as raw SQL after WHERE, on the
''' stored connection and transaction. IsLockRequired adds UPDLOCK, so the row stays update-locked
''' until that transaction ends; otherwise no hint is used. No matching row raises
''' Option4SystemNotFoundException, and more than one raises Option4SystemOverflowException once the
''' first row's values are already mapped. The Finally block closes the reader and disposes the
''' command on any early exception.
''' </summary>
<Serializable()> Public Class Option4System
    Inherits Fennoren.DShopaid.GenericOption4System

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Option4SystemNotFoundException
            Throw ex
        Catch ex As Option4SystemOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempSelectCmd As System.Data.SqlClient.SqlCommand
        Dim SelectStr As String
        Dim TempReader As System.Data.SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                SelectStr = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SelectStr = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempSelectCmd = New System.Data.SqlClient.SqlCommand(SelectStr, CType(Connection, System.Data.SqlClient.SqlConnection))
            TempSelectCmd.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            TempReader = TempSelectCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                If TempReader.Read Then
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Throw New Option4SystemOverflowException(Condition)
                Else
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempSelectCmd.Dispose()
                Throw New Option4SystemNotFoundException(Condition)
            End If
        Catch ex As Option4SystemNotFoundException
            Throw ex
        Catch ex As Option4SystemOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then TempReader.Close()
            If TempSelectCmd IsNot Nothing Then TempSelectCmd.Dispose()
        End Try
    End Sub
End Class
