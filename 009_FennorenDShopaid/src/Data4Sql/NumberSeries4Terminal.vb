Imports System.Data
Imports System.Data.SqlClient
Imports System.Exception

Namespace Data4Sql
    <Serializable()> _
    Public Class NumberSeries4Terminal : Inherits GenericNumberSeries4Terminal

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand()
            Me.ConnectionType = DBConnectionType.SQL
        End Sub

        ''' <summary>
        ''' The lookup runs during construction. IsLockRequired is kept on the object and decides
        ''' whether the read takes update locks.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand()
            Me.ConnectionType = DBConnectionType.SQL
            Try
                ' Nothing is passed because the override issues its own query.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As NumberSeries4TerminalNotFoundException
                Throw ex
            Catch ex As NumberSeries4TerminalOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim SearchQuery As String
                ' UPDLOCK holds update locks on the matched row until the enclosing transaction
                ' ends. A second reader asking for UPDLOCK on that row waits, so two callers
                ' cannot both read the same counter before either writes it back. Without a
                ' transaction, the lock lasts only for the statement.
                If Me.IsLockRequired Then
                    SearchQuery = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
                Else
                    SearchQuery = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
                End If

                Dim SearchCmd As New SqlCommand(SearchQuery, Me.Connection)
                ' The pending transaction must be attached, both to satisfy SqlClient and so the
                ' update locks belong to that transaction.
                SearchCmd.Transaction = Me.Transaction
                Dim SearchReader As SqlDataReader
                SearchReader = SearchCmd.ExecuteReader
                If SearchReader.HasRows Then
                    SearchReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(SearchReader)
                    ' A second row means Condition matched several terminal records, which raises
                    ' overflow after the fields were filled from the first.
                    If SearchReader.Read Then ' to account for NumberSeries4Terminal overflow
                        SearchReader.Close()
                        SearchCmd.Dispose()
                        Throw New NumberSeries4TerminalOverflowException(Me.Condition)
                    End If
                    SearchReader.Close()
                    SearchCmd.Dispose()
                Else
                    SearchReader.Close()
                    SearchCmd.Dispose()
                    Throw New NumberSeries4TerminalNotFoundException(Me.Condition)
                End If
            Catch ex As NumberSeries4TerminalNotFoundException
                Throw ex
            Catch ex As NumberSeries4TerminalOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest LastBillNo among the rows matching Condition, read inside TempTrans
        ''' with update locks. For example, matched rows holding 41 and 57 return 57, and no
        ''' matching rows return 0.
        ''' </summary>
        Public Shared Function GetLastCode( _
            ByVal TempCon As IDbConnection, _
            ByVal TempTrans As IDbTransaction, ByVal Condition As String) As Int64

            Try
                Dim SearchCmd As New SqlCommand
                With SearchCmd
                    .Connection = TempCon
                    .Transaction = TempTrans
                    ' Condition is appended verbatim after where. The table name is fixed here
                    ' rather than taken from an instance.
                    .CommandText = "Select Max(LastBillNo) from NumberSeries4Terminal with (updlock) where " + Condition
                    .CommandType = CommandType.Text
                    ' A CommandTimeout of 0 makes the command wait without limit, including while
                    ' blocked on another transaction's update lock.
                    .CommandTimeout = 0
                End With

                Dim LastCount As Int64
                Dim LastDR As SqlDataReader
                LastDR = SearchCmd.ExecuteReader()
                Try
                    ' Max without GROUP BY always yields one row; it holds NULL when nothing
                    ' matched. In that case LastCount keeps its default of 0.
                    If LastDR.Read() Then
                        If Not IsDBNull(LastDR.Item(0)) Then
                            LastCount = LastDR.Item(0)
                        End If
                    End If
                Finally
                    ' Finally closes the reader and disposes the command even when reading the
                    ' value throws.
                    LastDR.Close()
                    SearchCmd.Dispose()
                End Try
                GetLastCode = LastCount
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' This overload runs on TempCon without a transaction and takes no locks, so the maximum
        ''' it reads can change before the caller acts on it. It still returns 0 when nothing
        ''' matches.
        ''' </summary>
        Public Shared Function GetLastCode( _
            ByVal TempCon As IDbConnection, _
             ByVal Condition As String) As Int64

            Try
                Dim SearchCmd As New SqlCommand
                With SearchCmd
                    .Connection = TempCon

                    ' It fails if TempCon has a pending transaction, because no Transaction is set
                    ' on the command.
                    .CommandText = "Select Max(LastBillNo) from NumberSeries4Terminal where " + Condition
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                Dim LastCount As Integer
                Dim LastDR As SqlDataReader
                LastDR = SearchCmd.ExecuteReader()
                If LastDR.Read() Then
                    If Not IsDBNull(LastDR.Item(0)) Then
                        ' The value is converted to Integer on assignment and widened to Int64 on
                        ' return.
                        LastCount = LastDR.Item(0)
                    End If
                End If
                LastDR.Close()
                GetLastCode = LastCount
            Catch ex As Exception
                Throw ex
            End Try

        End Function

    End Class
End Namespace
