Imports System.Data.SqlClient


<Serializable()> _
Public Class L_Numberseries4Terminal
Inherits GenericL_Numberseries4Terminal

''' <summary>
''' Creates an instance bound to a connection and an optional transaction without running any query.
''' </summary>
Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL
End Sub


''' <summary>
''' Loads exactly the row matching Condition. Zero rows raise the not-found exception and two or
''' more raise the overflow exception.
''' </summary>
Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand()
    ConnectionType = Fennoren.DBConnectionType.MSSQL

    Try
        SetFieldValuesToFieldMembers(Nothing)
    Catch errNotFound As L_Numberseries4TerminalNotFoundException
        Throw errNotFound
    Catch errCode As L_Numberseries4TerminalOverflowException
        Throw errCode
    Catch ex As Exception
        Throw ex
    End Try

End Sub

''' <summary>
''' The Reader argument is ignored, and a new SqlCommand on Connection within Transaction supplies
''' the row.
''' </summary>
Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Dim tempCom As SqlCommand, Sql As String, tempReader As SqlClient.SqlDataReader

    Try
        ' Condition is placed after WHERE exactly as given and must be a complete predicate.
        Sql = "SELECT * FROM " & Table & " WHERE " & Condition
        tempCom = New SqlClient.SqlCommand(Sql, Connection)
        tempCom.Transaction = Transaction
        tempReader = tempCom.ExecuteReader
        If tempReader.HasRows = True Then
            tempReader.Read()
            ' The base maps the first returned row onto the field members.
            MyBase.SetFieldValuesToFieldMembers(tempReader)
            ' A second row means the condition is not unique, and the overflow is thrown after the
            ' members were filled.
            If tempReader.Read = True Then
                tempReader.Close()
                tempCom.Dispose()
                Throw New L_Numberseries4TerminalOverflowException(Condition)
            Else
                tempReader.Close()
                tempCom.Dispose()
            End If
        Else
            tempReader.Close()
            tempCom.Dispose()
            Throw New L_Numberseries4TerminalNotFoundException(Condition)
        End If
    Catch errNotFound As L_Numberseries4TerminalNotFoundException
        Throw errNotFound
    Catch OverFlow As L_Numberseries4TerminalOverflowException
        Throw OverFlow
    Catch ex As Exception
        Throw ex
    End Try

End Sub

#Region "Last No"

''' <summary>
''' Returns the largest LastBillNo among rows matching Condition, taking an update lock inside
''' TempTrans. The result is 0 when no rows match.
''' </summary>
Public Shared Function GetLastCode(ByVal TempCon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Condition As String) As Long
    Try

        Dim tempCom As SqlCommand, intTemp As Long, Reader As SqlClient.SqlDataReader

        tempCom = New SqlCommand
        With tempCom
            .Connection = CType(TempCon, SqlConnection)
            .Transaction = CType(TempTrans, SqlTransaction)
            ' UPDLOCK holds the rows read until TempTrans ends, so a second transaction issuing
            ' this same query waits for the first to finish. Condition must be a complete
            ' predicate.
            .CommandText = "Select Max(LastBillNo) from L_NumberSeries4Terminal with (updlock) where " & Condition
            .CommandType = CommandType.Text
            ' With a timeout of 0 the command waits indefinitely, including while it is blocked on
            ' the update lock.
            .CommandTimeout = 0
        End With
        Try
            Reader = tempCom.ExecuteReader
            If Reader.Read = True Then
                ' MAX returns NULL when nothing matches, which leaves intTemp at 0. For example,
                ' matching rows with 15 and 42 give 42.
                If Not IsDBNull(Reader.Item(0)) Then
                    intTemp = Reader.Item(0)
                End If
            End If
        Finally
            ' The reader is closed and the command disposed before the value is returned or any
            ' read error propagates.
            If Reader IsNot Nothing Then Reader.Close()
            tempCom.Dispose()
        End Try
        GetLastCode = intTemp

    Catch ex As Exception
        Throw ex
    End Try

End Function

''' <summary>
''' Same maximum as the overload above, but it uses no transaction and no UPDLOCK, so no lock is
''' held after the statement.
''' </summary>
Public Shared Function GetLastCode(ByVal TempCon As System.Data.IDbConnection, ByVal Condition As String) As Long
    Try

        Dim tempCom As SqlCommand, intTemp As Long, Reader As SqlClient.SqlDataReader

        tempCom = New SqlCommand
        With tempCom
            .Connection = CType(TempCon, SqlConnection)

            ' Without a transaction or lock hint, a concurrent writer may change LastBillNo right
            ' after this value is read.
            .CommandText = "Select Max(LastBillNo) from L_NumberSeries4Terminal where " & Condition
            .CommandType = CommandType.Text
            .CommandTimeout = 0
        End With
        Try
            Reader = tempCom.ExecuteReader
            If Reader.Read = True Then
                If Not IsDBNull(Reader.Item(0)) Then
                    intTemp = Reader.Item(0)
                End If
            End If
        Finally
            If Reader IsNot Nothing Then Reader.Close()
            tempCom.Dispose()
        End Try
        ' Returns 0 when no row matches or every matching LastBillNo is NULL.
        GetLastCode = intTemp

    Catch ex As Exception
        Throw ex
    End Try

End Function

#End Region


End Class
