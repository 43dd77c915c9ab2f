Imports System.Data.SqlClient


<Serializable()> _
Public Class L_Batch
Inherits Genericl_batch

''' <summary>
''' Binds to a connection and an optional transaction without loading any batch row.
''' </summary>
Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL
End Sub


''' <summary>
''' Loads the one row matching Condition and raises L_BatchNotFoundException for no match or
''' L_BatchOverflowException for several.
''' </summary>
Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL

    Try
        SetFieldValuesToFieldMembers(Nothing)
    Catch errNotFound As L_BatchNotFoundException
        Throw errNotFound
    Catch errCode As L_BatchOverflowException
        Throw errCode
    Catch ex As Exception
        Throw ex
    End Try

End Sub

''' <summary>
''' The Reader argument is unused. This override opens its own reader inside Transaction.
''' </summary>
Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Dim tempCom As SqlCommand, Sql As String, tempReader As SqlClient.SqlDataReader

    Try
        ' Condition is inserted after WHERE as raw SQL, so it must form a complete predicate.
        Sql = "SELECT * FROM " & Table & " WHERE " & Condition
        tempCom = New SqlClient.SqlCommand(Sql, Connection)
        tempCom.Transaction = Transaction
        tempReader = tempCom.ExecuteReader
        If tempReader.HasRows = True Then
            tempReader.Read()
            MyBase.SetFieldValuesToFieldMembers(tempReader)
            ' After the first row was mapped by the base, a second row triggers the overflow
            ' exception.
            If tempReader.Read = True Then
                tempReader.Close()
                tempCom.Dispose()
                Throw New L_BatchOverflowException(Condition)
            Else
                tempReader.Close()
                tempCom.Dispose()
            End If
        Else
            tempReader.Close()
            tempCom.Dispose()
            Throw New L_BatchNotFoundException(Condition)
        End If
    Catch errNotFound As L_BatchNotFoundException
        Throw errNotFound
    Catch OverFlow As L_BatchOverflowException
        Throw OverFlow
    Catch ex As Exception
        Throw ex
    Finally
        If tempReader IsNot Nothing AndAlso tempReader.IsClosed = False Then
            tempReader.Close()
        End If
        If tempCom IsNot Nothing Then
            tempCom.Dispose()
        End If
    End Try

End Sub


''' <summary>
''' Returns the highest Batchcode in L_Batches, or 0 when the table is empty, because MAX yields
''' NULL and intTemp keeps its default.
''' </summary>
Public Shared Function GetLastBatchCode(ByVal TempCon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction) As Long
    Dim tempCom As SqlCommand, Reader As SqlClient.SqlDataReader, intTemp As Integer
    Try
        tempCom = New SqlCommand
        With tempCom
            .Connection = CType(TempCon, SqlConnection)
            .Transaction = CType(TempTrans, SqlTransaction)
            ' UPDLOCK keeps an update lock on the scanned rows until TempTrans ends, so another
            ' transaction running this same query waits until this one commits or rolls back.
            .CommandText = "Select Max(Batchcode) from L_Batches with (updlock)"
            .CommandType = CommandType.Text
            ' A timeout of 0 lets the command wait indefinitely, including while it is blocked
            ' behind another holder of the update lock.
            .CommandTimeout = 0
        End With
        Reader = tempCom.ExecuteReader
        If Reader.Read = True Then
            ' The NULL check covers an empty table. For example, with batch codes 7 and 12 the
            ' result is 12, and with no rows it is 0.
            If Not IsDBNull(Reader.Item(0)) Then
                intTemp = Reader.Item(0)
            End If
        End If

        Reader.Close()
        ' The value passes through the Integer intTemp before being returned as Long, so a maximum
        ' outside the Int32 range fails on conversion.
        GetLastBatchCode = intTemp

    Catch ex As Exception
        Throw ex
    Finally
        If Reader IsNot Nothing AndAlso Reader.IsClosed = False Then
            Reader.Close()
        End If
        If tempCom IsNot Nothing Then
            tempCom.Dispose()
        End If
    End Try
End Function

End Class
