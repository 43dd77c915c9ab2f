Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server subclass of GenericMPoSplitHeader that reads one record into its fields from a
    ''' Condition and can delete or truncate rows of MPoSplitHeader.
    ''' </summary>
    <Serializable()> Public Class MPoSplitHeader
        Inherits GenericMPoSplitHeader


        '-----------------------------------------------------------------------------------------------------------------------
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SqlServer
        End Sub
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ' Set after MyBase.New so these SQL Server choices replace the values held by the
            ' inherited members.
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SqlServer
            Try
                ' Nothing is passed because the Reader parameter goes unused; on return the fields
                ' hold the single matching row, otherwise a not-found or overflow exception ends
                ' construction.
                SetFieldValuesToFieldMembers(Nothing)

            Catch exNotFound As MPoSplitHeaderNotFoundException
                Throw exNotFound
            Catch exOverflow As MPoSplitHeaderOverflowException
                Throw exOverflow
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        '-----------------------------------------------------------------------------------------------------------------------
        ' Function  : SetFieldValuesToFieldMembers
        '
        ' Purpose   : 1)Gets the values of record to be fetched from the database
        '               into the object fields.
        '               This function overrides the SetFieldValuesToFieldMembers() 
        '               function of the parent class.
        '
        ' Parameters: Reader as IDataReader
        ''-----------------------------------------------------------------------------------------------------------------------
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Dim cmdSelect As SqlCommand
            Dim drSelect As SqlDataReader
            Dim sqlText As String
            Try
                sqlText = "SELECT * FROM " & Table & _
                            " WHERE " & Condition
                cmdSelect = New SqlCommand(sqlText, Connection)
                ' The select runs inside the stored transaction, so rows written earlier in that
                ' transaction are visible to it.
                cmdSelect.Transaction = Transaction
                drSelect = cmdSelect.ExecuteReader
                If drSelect.HasRows Then
                    drSelect.Read()
                    ' Reads the first row into the fields before the uniqueness check, so on
                    ' overflow the fields already hold that row's values.
                    MyBase.SetFieldValuesToFieldMembers(drSelect)
                    If drSelect.Read = True Then
                        drSelect.Close()
                        cmdSelect.Dispose()
                        Throw New MPoSplitHeaderOverflowException(Condition)
                    End If
                    drSelect.Close()
                    cmdSelect.Dispose()
                Else
                    drSelect.Close()
                    ' Zero rows: the reader and command are released before the not-found
                    ' exception, which receives the Condition that matched nothing.
                    cmdSelect.Dispose()
                    Throw New MPoSplitHeaderNotFoundException(Condition)
                End If

            Catch exNotFound As MPoSplitHeaderNotFoundException
                Throw exNotFound
            Catch exOverflow As MPoSplitHeaderOverflowException
                Throw exOverflow
            Catch ex As Exception
                Throw ex
            Finally
                ' The finally block releases the reader and command again on every exit, which
                ' also covers failures in ExecuteReader or in the base read.
                If Not drSelect Is Nothing Then drSelect.Close()
                If Not cmdSelect Is Nothing Then cmdSelect.Dispose()
            End Try
        End Sub

        '----------------------------------------------------------------------------------------------------------------------
        ' Function		:	DeleteAll
        ' Parameter		:	Criteria - string
        ' Outputs 		:	returns integer
        '----------------------------------------------------------------------------------------------------------------------
        Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            Dim TempActionCommand As SqlCommand
            Try
                TempActionCommand = New SqlCommand
                With TempActionCommand
                    .Connection = TempCon
                    ' A supplied TempTrans places the statement in that transaction, so a later
                    ' rollback also undoes a truncate.
                    .Transaction = TempTrans
                    ' A CommandTimeout of 0 means the statement may run with no time limit.
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    If Criteria Is Nothing Then
                        .CommandText = "Truncate Table MPoSplitHeader"
                    Else
                        .CommandText = "delete from MPoSplitHeader where " & Criteria
                    End If
                End With
                Return TempActionCommand.ExecuteNonQuery

            Catch ex As Exception

                Throw ex
            Finally
                ' Disposes the command whether the statement succeeds or throws, leaving the
                ' connection open for the caller.
                If Not TempActionCommand Is Nothing Then TempActionCommand.Dispose()
            End Try
        End Function


    End Class

End Namespace
