#Region " Imports "

Imports System.Data.SqlClient
Imports System.Data

#End Region

Namespace Data4Sql
''' <summary>
''' Gives TempPOSplitHeader its SQL Server data access over GenericTempPoSplitHeader. The condition
''' constructor loads exactly one row or throws a not-found or overflow exception built from the
''' condition, closing reader and command on each of those paths. Two shared helpers work on the
''' caller's connection and optional transaction without an instance: DeleteAll clears all or
''' filtered rows, and CheckExists runs a caller-written query and turns its single value into an
''' Integer.
''' </summary>
<Serializable()> _
Public Class TempPoSplitHeader
    Inherits GenericTempPoSplitHeader

#Region " Constructors "

    Public Sub New(ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.ODBCConnection
    End Sub

    Public Sub New(ByVal Condition As String, _
     ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing, _
     Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.ODBCConnection

        Try
            ' Passing Nothing is fine since the override opens its own reader from Condition; its
            ' exceptions surface from this constructor.
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As TempPoSplitHeaderNotFoundException

            Throw NotFoundEx
        Catch OverflowEx As TempPoSplitHeaderOverflowException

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

            ' An empty result skips straight to the not-found exception without touching the
            ' fields.
            If RecReader.HasRows Then
                RecReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(RecReader)
                Catch
                    ' Closing here matters because none of the outer catch blocks release the
                    ' reader or command.
                    RecReader.Close()
                    Com.Dispose()
                    Throw
                End Try
                ' A successful second Read shows the condition is not unique even though row one
                ' was already copied.
                If RecReader.Read Then
                    RecReader.Close()
                    Com.Dispose()
                    Throw New TempPoSplitHeaderOverflowException(Condition) '#Don't change the parameter
                Else
                    RecReader.Close()
                    Com.Dispose()
                    Return
                End If
            Else
                RecReader.Close()
                Com.Dispose()
                Throw New TempPoSplitHeaderNotFoundException(Condition) '#Don't change the parameter
            End If

        Catch NotFoundEx As TempPoSplitHeaderNotFoundException

            Throw NotFoundEx
        Catch OverflowEx As TempPoSplitHeaderOverflowException

            Throw OverflowEx
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    Public Shared Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, _
    Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, _
    Optional ByVal Criteria As String = Nothing) As Integer
        Dim DelCommand As SqlCommand
        Try
            DelCommand = New SqlCommand
            With DelCommand
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                ' Without criteria the table is truncated and -1 comes back; with criteria only
                ' matching rows go and their count is returned.
                If Criteria Is Nothing Then
                    .CommandText = ("Truncate Table TempPOSplitHeader")
                Else
                    .CommandText = "delete from TempPOSplitHeader where " & Criteria
                End If
            End With
            Return DelCommand.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        Finally
            If Not DelCommand Is Nothing Then
                DelCommand.Dispose()
            End If
        End Try
    End Function

    Public Shared Function CheckExists(ByVal TempCon As System.Data.IDbConnection, _
 Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, _
 Optional ByVal Criteria As String = Nothing) As Integer
        Dim CheckCommand As SqlCommand
        Try
            CheckCommand = New SqlCommand
            With CheckCommand
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                ' Criteria here is the entire statement, not a WHERE clause, so the caller writes
                ' the whole query.
                .CommandText = Criteria

            End With
            ' ExecuteScalar yields the first column of the first row: a COUNT(*) query matching 4
            ' rows returns 4, and a query with no rows gives Nothing, which CInt turns into 0.
            Return CInt(CheckCommand.ExecuteScalar())
        Catch ex As Exception
            Throw ex
        Finally
            ' Disposal runs on success and failure alike; the command is Nothing only if its
            ' creation threw.
            If Not CheckCommand Is Nothing Then
                CheckCommand.Dispose()
            End If
        End Try
    End Function


#End Region

End Class
End Namespace
