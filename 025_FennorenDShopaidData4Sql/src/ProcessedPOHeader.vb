Option Explicit On
Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions.DatabaseOperationExceptions

<Serializable()> _
Public Class ProcessedPOHeader
    Inherits GenericProcessedPOHeader

#Region "Constructors"
    ''' <summary>
    ''' Unloaded header object; the SqlCommand and MSSQL setting direct the base class's later
    ''' actions to SQL Server.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single header row that meets Condition as the object is built; zero or several
    ''' matches end construction with an exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Specific header exceptions are caught before the general one so each is rethrown
            ' under its own type.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProcessedPOHeaderNotFoundException
            Throw ex
        Catch ex As ProcessedPOHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim TempCom As SqlCommand
        Dim str As String
        Dim reader1 As SqlDataReader
        Try
            ' When locking, UPDLOCK keeps other sessions from taking update locks on the matched
            ' header until the transaction ends.
            If MyBase.IsLockRequired Then
                str = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                str = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            ' The connection and transaction must be SqlClient objects; DirectCast throws for any
            ' other IDbConnection implementation.
            TempCom = New SqlCommand(str, DirectCast(MyBase.Connection, SqlConnection))
            TempCom.Transaction = DirectCast(MyBase.Transaction, SqlTransaction)
            reader1 = TempCom.ExecuteReader()
            If reader1.HasRows Then
                reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(reader1)
                ' Finding a second row raises ProcessedPOHeaderOverflowException, even though the
                ' fields already hold the first row's values.
                If reader1.Read() Then
                    reader1.Close()
                    TempCom.Dispose()
                    Throw New ProcessedPOHeaderOverflowException(MyBase.Condition)
                Else
                    reader1.Close()
                    TempCom.Dispose()
                End If
            Else
                reader1.Close()
                TempCom.Dispose()
                Throw New ProcessedPOHeaderNotFoundException(MyBase.Condition)
            End If
        Catch LExc As ProcessedPOHeaderNotFoundException
            Throw LExc
        Catch ex As ProcessedPOHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader only if an exception left it open, then disposes the command on
            ' every path.
            If reader1 IsNot Nothing AndAlso reader1.IsClosed = False Then
                reader1.Close()
            End If
            If TempCom IsNot Nothing Then
                TempCom.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Despite its parameter name, Criteria is the whole SQL statement, not a WHERE clause; a
    ''' typical call passes a SELECT COUNT(*) query whose single value is returned.
    ''' </summary>
    Public Shared Function CheckExists(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim TempCom As SqlCommand
        Try
            TempCom = New SqlCommand()
            TempCom.Connection = CType(TempCon, SqlConnection)
            TempCom.Transaction = CType(TempTrans, SqlTransaction)
            ' 0 means no command timeout, so the check waits for however long the query runs.
            TempCom.CommandTimeout = 0
            TempCom.CommandType = CommandType.Text
            TempCom.CommandText = Criteria
            ' ExecuteScalar gives the first column of the first row, e.g. 3 for a COUNT(*)
            ' matching three headers; no rows yields Nothing, which CType turns into 0, while a
            ' NULL value (DBNull) makes the conversion throw.
            Return CType(TempCom.ExecuteScalar, Integer)
        Catch ex As Exception
            Throw ex
        Finally
            If (Not (TempCom) Is Nothing) Then
                ' Disposal runs after success or failure; the caller keeps ownership of the
                ' connection and transaction.
                TempCom.Dispose()
            End If
        End Try
    End Function
End Class
