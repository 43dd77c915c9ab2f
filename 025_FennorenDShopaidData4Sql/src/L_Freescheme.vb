Imports System.Data.SqlClient


<Serializable()> _
Public Class L_Freescheme
Inherits GenericL_Freescheme

''' <summary>
''' Attaches the object to a connection and an optional transaction without reading a row.
''' </summary>
Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL
End Sub


''' <summary>
''' Loads the single matching row, so callers must handle L_FreeschemeNotFoundException and
''' L_FreeschemeOverflowException.
''' </summary>
Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL

    Try
        SetFieldValuesToFieldMembers(Nothing)
    Catch errNotFound As L_FreeschemeNotFoundException
        Throw errNotFound
    Catch errCode As L_FreeschemeOverflowException
        Throw errCode
    Catch ex As Exception
        Throw ex
    End Try

End Sub

''' <summary>
''' Reader is unused. The row comes from a separate query run inside Transaction.
''' </summary>
Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Dim tempCom As SqlCommand = Nothing, Sql As String, tempReader As SqlClient.SqlDataReader = Nothing

    Try
        ' Condition is concatenated raw after WHERE, and an empty or partial predicate makes the
        ' SQL invalid.
        Sql = "SELECT * FROM " & Table & " WHERE " & Condition
        tempCom = New SqlClient.SqlCommand(Sql, Connection)
        tempCom.Transaction = Transaction
        tempReader = tempCom.ExecuteReader
        If tempReader.HasRows = True Then
            tempReader.Read()
            ' The base copies the first row into the field members before uniqueness is checked.
            MyBase.SetFieldValuesToFieldMembers(tempReader)
            ' Two or more matches end here with the overflow exception, and the members already
            ' hold the first row's data.
            If tempReader.Read = True Then
                tempReader.Close()
                tempCom.Dispose()
                Throw New L_FreeschemeOverflowException(Condition)
            Else
                tempReader.Close()
                tempCom.Dispose()
            End If
        Else
            tempReader.Close()
            tempCom.Dispose()
            Throw New L_FreeschemeNotFoundException(Condition)
        End If
    Catch errNotFound As L_FreeschemeNotFoundException
        Throw errNotFound
    Catch OverFlow As L_FreeschemeOverflowException
        Throw OverFlow
    Catch ex As Exception
        Throw ex
    Finally
        ' Both variables start as Nothing, and the IsClosed test skips a reader that was already
        ' closed on the normal paths above.
        If tempReader IsNot Nothing AndAlso Not tempReader.IsClosed Then tempReader.Close()
        If tempCom IsNot Nothing Then tempCom.Dispose()
    End Try

End Sub

End Class
