Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data.NumberSeries4TerminalFields
''' <summary>
''' SQL Server binding for the per-terminal number series: the base type holds the fields, and this
''' class adds SqlClient commands, the locked or unlocked row load, and the MAX(LastBillNo) lookup.
''' </summary>
<Serializable()> Public Class NumberSeries4Terminal
    Inherits Fennoren.DShopaid.GenericNumberSeries4Terminal

    ''' <summary>
    ''' Builds an empty instance; no row is read.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the one row matching Condition during construction; no match raises
    ''' NumberSeries4TerminalNotFoundException and several matches raise
    ''' NumberSeries4TerminalOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ' A value of 0 removes the SqlClient command timeout, so statements run through
        ' ActionCommand wait without limit.
        ActionCommand.CommandTimeout = 0
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As NumberSeries4TerminalNotFoundException
            Throw ex
        Catch ex As NumberSeries4TerminalOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Ignores Reader and queries Table itself, appending Condition verbatim after WHERE, so
    ''' Condition must be a complete SQL predicate. The base maps the first row before the
    ''' second-row check, so the fields are already set when the overflow error is thrown.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempSelectCmd As SqlCommand
        Dim SelectStr As String
        Dim TempReader As SqlDataReader
        Try
            ' XLOCK holds exclusive row locks until the supplied transaction ends; NOLOCK takes no
            ' shared locks and can read uncommitted changes.
            If IsLockRequired Then
                SelectStr = "SELECT * FROM " & Table & " WITH (XLOCK) " & "WHERE " & Condition
            Else
                SelectStr = "SELECT * FROM " & Table & " WITH (NOLOCK) " & " WHERE " & Condition
            End If
            TempSelectCmd = New SqlCommand(SelectStr, CType(Connection, SqlConnection))
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction.
            TempSelectCmd.Transaction = CType(Transaction, SqlTransaction)
            TempReader = TempSelectCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                If TempReader.Read Then
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Throw New NumberSeries4TerminalOverflowException(Condition)
                Else
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempSelectCmd.Dispose()
                Throw New NumberSeries4TerminalNotFoundException(Condition)
            End If
        Catch ex As NumberSeries4TerminalNotFoundException
            Throw ex
        Catch ex As NumberSeries4TerminalOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exceptions that escape before the explicit Close and Dispose, for example
            ' from the base mapping.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then TempReader.Close()
            If TempSelectCmd IsNot Nothing Then TempSelectCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest LastBillNo among rows matching Condition, taking update locks held until
    ''' TempTrans ends. Matching values 17 and 42 give 42; with no match MAX returns NULL, so Res
    ''' keeps its default 0.
    ''' </summary>
    Public Shared Shadows Function GetLastCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Condition As String) As Long
        Try
            Dim TempCmd As New SqlCommand
            With TempCmd
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                .CommandText = "Select Max(LastBillNo) " & _
                        "from NumberSeries4Terminal with (updlock) " & _
                        "where " & Condition
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim TempReader As SqlDataReader
            TempReader = TempCmd.ExecuteReader
            Dim Res As Integer
            ' The value is read as Integer, then widened to Long on return.
            If TempReader.Read AndAlso Not IsDBNull(TempReader.Item(0)) Then Res = CType(TempReader.Item(0), Integer)
            TempReader.Close()
            Return Res
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same lookup without a transaction or lock hint; the connection must have no pending local
    ''' transaction for SqlClient to run it.
    ''' </summary>
    Public Shared Shadows Function GetLastCode(ByVal TempCon As IDbConnection, ByVal Condition As String) As Long
        Try
            Dim TempCmd As New SqlCommand
            With TempCmd
                .Connection = CType(TempCon, SqlConnection)
                .CommandText = "Select Max(LastBillNo) " & _
                        "from NumberSeries4Terminal " & _
                        "where " & Condition
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim TempReader As SqlDataReader
            TempReader = TempCmd.ExecuteReader
            Dim Res As Integer
            If TempReader.Read AndAlso Not IsDBNull(TempReader.Item(0)) Then Res = CType(TempReader.Item(0), Integer)
            TempReader.Close()
            Return Res
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
