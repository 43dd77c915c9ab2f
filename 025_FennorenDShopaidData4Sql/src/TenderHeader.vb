Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid
<Serializable()>
Public Class Tenderheader
    Inherits GenericTenderHeader
    ''' <summary>
    ''' Creates an unloaded tender header for SQL Server using the supplied connection and optional
    ''' transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Looks up the header by Condition during construction and fails with
    ''' TenderheaderNotFoundException or TenderheaderOverflowException unless exactly one row
    ''' matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TenderheaderNotFoundException
            Throw ex
        Catch ex1 As TenderheaderOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ActionCommand As SqlClient.SqlCommand
        Dim SQLString As String
        ' This version has no Finally, so every branch closes the reader and disposes the command
        ' itself before leaving.
        Try
            SQLString = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            ActionCommand = New SqlClient.SqlCommand(SQLString, Me.Connection)
            ActionCommand.Transaction = Me.Transaction
            Dim reader1 As SqlDataReader = ActionCommand.ExecuteReader

            If (reader1.HasRows) Then
                reader1.Read()
                ' The inner handler releases the reader and command when the base copy fails, then
                ' rethrows with plain Throw.
                Try
                    MyBase.SetFieldValuesToFieldMembers(reader1)
                Catch
                    reader1.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                ' A further readable row means Condition matched more than one header, e.g. two
                ' headers sharing the same value in the filtered column.
                If (reader1.Read()) Then
                    reader1.Close()
                    ActionCommand.Dispose()
                    Throw New TenderheaderOverflowException(Me.Condition)
                Else
                    reader1.Close()
                    ActionCommand.Dispose()
                End If
            Else
                reader1.Close()
                ActionCommand.Dispose()
                Throw New TenderheaderNotFoundException(Me.Condition)
            End If
        Catch ex As TenderheaderNotFoundException
            Throw ex
        Catch ex1 As TenderheaderOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest DocumentNo in TenderHeader, or 0 when the table is empty, read within
    ''' the caller's transaction.
    ''' </summary>
    Public Shared Function GetLastDocumentNo(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim ActionCommand As SqlClient.SqlCommand = Nothing
        Try
            'Get top voucher No 
            ActionCommand = New SqlClient.SqlCommand
            With ActionCommand
                .Connection = TempCon
                .Transaction = TempTrans
                ' With updlock inside TempTrans, a second transaction running the same query waits
                ' until the first finishes, so both cannot read the same maximum and derive the
                ' same next number.
                .CommandText = "Select Max(DocumentNo) from TenderHeader with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim LastDocNo As Integer
            Using Reader As SqlDataReader = ActionCommand.ExecuteReader
                ' MAX over no rows returns one NULL row; the IsDBNull test leaves LastDocNo at 0,
                ' while stored numbers 3, 7 and 12 give 12.
                If (Reader.Read AndAlso Not IsDBNull(Reader(0))) Then
                    LastDocNo = CInt(Reader(0))
                End If
                Reader.Close()
            End Using
            Return LastDocNo
        Catch ex As Exception
            Throw ex
        Finally
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Function
End Class
