Imports Fennoren.DShopaid.GenericNativeClasses
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server binding of the generic marquee setting record. Unlike a loader that uses a bare
''' SELECT, its loader honours IsLockRequired and cleans up in a Finally block.
''' </summary>
<Global.System.Serializable()> Public Class MarqueeSetting
    Inherits GenericMarqueeSetting

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the row matching the raw WHERE fragment Condition immediately, throwing NotFound on
    ''' zero rows and Overflow on two or more. When IsLockRequired is set, the row is read under
    ''' UPDLOCK.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores its Reader argument, so Nothing suffices.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex_mnfe As MarqueeSettingNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MarqueeSettingOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <exception cref="MarqueeSettingNotFoundException">Marquee setting record not found</exception>
    ''' <exception cref="MarqueeSettingOverflowException">Marquee setting record overflow</exception>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Both start as Nothing so that the Finally block can tell what was actually created
        ' before a failure.
        Dim cmdReader As SqlClient.SqlCommand = Nothing
        Dim cmdReaderCMDTXT As String
        Dim rdrResults As SqlClient.SqlDataReader = Nothing
        Try
            ' UPDLOCK takes update locks on the matched rows. Inside Transaction they last until
            ' it commits or rolls back, so another locked load of the same row waits, while plain
            ' shared reads still proceed.
            If IsLockRequired Then
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            ' Connection is typed IDbConnection and passed straight to the SqlCommand constructor,
            ' so at run time it must be an SqlConnection.
            cmdReader = New SqlClient.SqlCommand(cmdReaderCMDTXT, Connection)
            cmdReader.Transaction = Transaction
            rdrResults = cmdReader.ExecuteReader()
            If rdrResults.HasRows Then
                rdrResults.Read()
                MyBase.SetFieldValuesToFieldMembers(rdrResults)
                ' A second row means Condition is not unique. The fields already hold the first
                ' row when Overflow is thrown.
                If rdrResults.Read() Then
                    rdrResults.Close()
                    cmdReader.Dispose()
                    Throw New MarqueeSettingOverflowException(Condition)
                Else
                    rdrResults.Close()
                    cmdReader.Dispose()
                    ' Exit Sub still runs Finally, whose IsClosed test keeps the already closed
                    ' reader from being closed again.
                    Exit Sub
                End If
            Else
                rdrResults.Close()
                cmdReader.Dispose()
                Throw New MarqueeSettingNotFoundException(Condition)
            End If
        Catch ex_mnfe As MarqueeSettingNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MarqueeSettingOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally is what releases the reader and command when ExecuteReader or the base
            ' mapping throws before any explicit Close is reached.
            If rdrResults IsNot Nothing AndAlso rdrResults.IsClosed() = False Then rdrResults.Close()
            If cmdReader IsNot Nothing Then cmdReader.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' Same SQL Server binding for the generic master autolist record, with the lock-aware loader.
''' </summary>
<Global.System.Serializable()> Public Class MasterAutolist
    Inherits GenericMasterAutolist

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads exactly one row for Condition right away, read under UPDLOCK when IsLockRequired is
    ''' set.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex_mnfe As MasterAutolistNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MasterAutolistOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <exception cref="MasterAutolistNotFoundException">Master autolist record not found</exception>
    ''' <exception cref="MasterAutolistOverflowException">Master autolist record overflow</exception>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Same loader as MarqueeSetting: optional UPDLOCK, one row mapped through the base,
        ' Overflow on a second row, NotFound on none, and Finally cleanup for failures midway.
        Dim cmdReader As SqlClient.SqlCommand = Nothing
        Dim cmdReaderCMDTXT As String
        Dim rdrResults As SqlClient.SqlDataReader = Nothing
        Try
            If IsLockRequired Then
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            cmdReader = New SqlClient.SqlCommand(cmdReaderCMDTXT, Connection)
            cmdReader.Transaction = Transaction
            rdrResults = cmdReader.ExecuteReader()
            If rdrResults.HasRows Then
                rdrResults.Read()
                MyBase.SetFieldValuesToFieldMembers(rdrResults)
                If rdrResults.Read() Then
                    rdrResults.Close()
                    cmdReader.Dispose()
                    Throw New MasterAutolistOverflowException(Condition)
                Else
                    rdrResults.Close()
                    cmdReader.Dispose()
                    Exit Sub
                End If
            Else
                rdrResults.Close()
                cmdReader.Dispose()
                Throw New MasterAutolistNotFoundException(Condition)
            End If
        Catch ex_mnfe As MasterAutolistNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MasterAutolistOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader and command when an exception skips the explicit Close calls.
            If rdrResults IsNot Nothing AndAlso rdrResults.IsClosed() = False Then rdrResults.Close()
            If cmdReader IsNot Nothing Then cmdReader.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' Same SQL Server binding for the generic master correction record, again with the lock-aware
''' loader.
''' </summary>
<Global.System.Serializable()> Public Class MasterCorrection
    Inherits GenericMasterCorrection

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads exactly one row for Condition right away, read under UPDLOCK when IsLockRequired is
    ''' set.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex_mnfe As MasterCorrectionNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MasterCorrectionOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <exception cref="MasterCorrectionNotFoundException">Master correction record not found</exception>
    ''' <exception cref="MasterCorrectionOverflowException">Master correction record overflow</exception>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Same lock-aware single-row loader. A non-unique Condition throws Overflow after the
        ' first row is mapped, and no match throws NotFound.
        Dim cmdReader As SqlClient.SqlCommand = Nothing
        Dim cmdReaderCMDTXT As String
        Dim rdrResults As SqlClient.SqlDataReader = Nothing
        Try
            If IsLockRequired Then
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                cmdReaderCMDTXT = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            cmdReader = New SqlClient.SqlCommand(cmdReaderCMDTXT, Connection)
            cmdReader.Transaction = Transaction
            rdrResults = cmdReader.ExecuteReader()
            If rdrResults.HasRows Then
                rdrResults.Read()
                MyBase.SetFieldValuesToFieldMembers(rdrResults)
                If rdrResults.Read() Then
                    rdrResults.Close()
                    cmdReader.Dispose()
                    Throw New MasterCorrectionOverflowException(Condition)
                Else
                    rdrResults.Close()
                    cmdReader.Dispose()
                    Exit Sub
                End If
            Else
                rdrResults.Close()
                cmdReader.Dispose()
                Throw New MasterCorrectionNotFoundException(Condition)
            End If
        Catch ex_mnfe As MasterCorrectionNotFoundException
            Throw ex_mnfe
        Catch ex_moe As MasterCorrectionOverflowException
            Throw ex_moe
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleans up only what is still open or was created, covering exceptions raised before
            ' the explicit Close calls.
            If rdrResults IsNot Nothing AndAlso rdrResults.IsClosed() = False Then rdrResults.Close()
            If cmdReader IsNot Nothing Then cmdReader.Dispose()
        End Try
    End Sub

End Class
