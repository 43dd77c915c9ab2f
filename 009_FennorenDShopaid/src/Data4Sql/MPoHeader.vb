Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server subclass of GenericMPoHeader that loads one row by Condition and can report the
    ''' highest PONumber in MPOHeader under an update lock.
    ''' </summary>
    <Serializable()> Public Class MPoHeader
        Inherits GenericMPoHeader


        '-----------------------------------------------------------------------------------------------------------------------
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SqlServer
        End Sub
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SqlServer
            Try
                ' Fills the fields from the database immediately; the exceptions for zero or
                ' several matching rows propagate out of the constructor.
                SetFieldValuesToFieldMembers(Nothing)

            Catch exNotFound As MPoHeaderNotFoundException
                Throw exNotFound
            Catch exOverflow As MPoHeaderOverflowException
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
                ' Assigning the transaction lets the select see the caller's uncommitted changes
                ' and meets SqlClient's rule that a command on a connection with an open
                ' transaction must carry that transaction.
                cmdSelect.Transaction = Transaction
                drSelect = cmdSelect.ExecuteReader
                If drSelect.HasRows Then
                    drSelect.Read()
                    ' The base method copies the current row's columns into the fields, so the
                    ' first Read must come before it.
                    MyBase.SetFieldValuesToFieldMembers(drSelect)
                    If drSelect.Read = True Then
                        drSelect.Close()
                        cmdSelect.Dispose()
                        Throw New MPoHeaderOverflowException(Condition)
                    End If
                    drSelect.Close()
                    cmdSelect.Dispose()
                Else
                    drSelect.Close()
                    cmdSelect.Dispose()
                    Throw New MPoHeaderNotFoundException(Condition)
                End If

            Catch exNotFound As MPoHeaderNotFoundException
                Throw exNotFound
            Catch exOverflow As MPoHeaderOverflowException
                Throw exOverflow
            Catch ex As Exception
                Throw ex
            Finally
                ' Closes the reader only if a branch above left it open, and disposes the command
                ' on every exit path, including an exception from ExecuteReader.
                If drSelect IsNot Nothing AndAlso Not drSelect.IsClosed Then drSelect.Close()
                If cmdSelect IsNot Nothing Then cmdSelect.Dispose()
            End Try
        End Sub


#Region "DecrementStock"
        '----------------------------------------------------------------------------------------------------------------------
        ' Function		:	GetLastNumber
        ' Inputs		:	Transaction	-	DataBase Transaction to be used
        ' Outputs 		:	returns Long
        '----------------------------------------------------------------------------------------------------------------------
        Public Shared Function GetLastNumber(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
            Dim TempActionCommand As SqlCommand
            Dim ReturnNumber As Integer
            Try
                TempActionCommand = New SqlCommand
                With TempActionCommand
                    .Connection = TempCon
                    .Transaction = TempTrans
                    ' WITH (UPDLOCK) keeps update locks on what was read until TempTrans ends, so
                    ' another transaction running the same query waits; without a transaction the
                    ' lock lasts only for the statement.
                    .CommandText = "Select isnull(Max(PONumber),0) from MPOHeader with (updlock)"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                ' The scalar is stored in an Integer before it widens to the Long return value, so
                ' the maximum must lie within the Integer range.
                ReturnNumber = TempActionCommand.ExecuteScalar()

                GetLastNumber = ReturnNumber
            Catch ex As Exception
                Throw ex
            End Try
        End Function
#End Region

    End Class

End Namespace
