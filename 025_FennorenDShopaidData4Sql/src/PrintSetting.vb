Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server form of the print setting record. It adds a single-row load, a stored-procedure
''' lookup of the setting list for a module, and a helper that reads the highest setting number.
''' </summary>
<Serializable()> Public Class PrintSetting
    Inherits GenericPrintSetting
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
    End Sub
    ''' <summary>
    ''' This overload always passes False for the lock flag to the base, so a load made through it
    ''' never adds UPDLOCK.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction, False)
        Me.ActionCommand = New SqlCommand
        Try
            ' The override ignores its reader argument and runs its own query, so Nothing is
            ' enough here.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PrintSettingNotFoundException
            Throw ex
        Catch ex As PrintSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmdTemp As SqlCommand
        Dim Statement As String
        Dim drTemp As SqlDataReader
        Try
            ' The flag picks between two full statements. One reads "SELECT * FROM <Table> WITH
            ' (UPDLOCK) WHERE <Condition>"; the other is the same statement without the hint.
            If MyBase.IsLockRequired = True Then
                Statement = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                Statement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            cmdTemp = New SqlCommand(Statement, MyBase.Connection)
            cmdTemp.Transaction = MyBase.Transaction

            drTemp = cmdTemp.ExecuteReader

            ' If there is no row, the not-found exception is thrown. If there is one row, it is
            ' mapped into the fields. If a second row appears after the mapping, the overflow
            ' exception is thrown.
            If drTemp.HasRows Then
                drTemp.Read()
                MyBase.SetFieldValuesToFieldMembers(drTemp)
                If drTemp.Read Then
                    ' there are more than 1 record with given criteria
                    drTemp.Close()
                    cmdTemp.Dispose()
                    Throw New PrintSettingOverflowException(MyBase.Condition)
                Else
                    ' FieldValues assigned to the row fields corresponding to the located row
                    drTemp.Close()
                    cmdTemp.Dispose()
                End If
            Else
                ' No Record Found
                drTemp.Close()
                cmdTemp.Dispose()
                Throw New PrintSettingNotFoundException(MyBase.Condition)
            End If
        Catch ex As PrintSettingNotFoundException
            Throw ex
        Catch ex As PrintSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on every path. It closes a reader that is still open and disposes the
            ' command, covering errors thrown before any branch cleaned up.
            If drTemp IsNot Nothing AndAlso drTemp.IsClosed = False Then drTemp.Close()
            If cmdTemp IsNot Nothing Then cmdTemp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the stored procedure dsp_GetPrintSettings for one module and returns its whole result
    ''' set as a new DataTable. The columns are whatever the procedure selects.
    ''' </summary>
    Public Shared Function GetSettingNames(ByVal ModuleName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataTable
        Dim cmd As SqlCommand
        Dim dtTemp As DataTable
        Dim adpTemp As SqlDataAdapter
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "dsp_GetPrintSettings"
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 0
                ' ModuleName is sent as a typed parameter. SqlParameter infers its type from the
                ' .NET value passed in.
                .Parameters.Add(New SqlParameter("@ModuleName", ModuleName))
            End With
            dtTemp = New DataTable
            adpTemp = New SqlDataAdapter(cmd)
            ' If the connection is closed, Fill opens it and closes it again afterwards. If it is
            ' already open, Fill leaves it open.
            adpTemp.Fill(dtTemp)
            Return dtTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the largest SettingNo in PrintSettings. For example, settings 1, 4 and 6 give 6.
    ''' </summary>
    Public Shared Function GetLastSettingNo(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
        Dim cmd As SqlCommand
        Dim intLastSettingNo As Integer
        Dim reader As SqlDataReader
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' Unlike the group query, this one has no isnull, so on an empty table Max returns
                ' NULL.
                .CommandText = "Select Max(SettingNo) from PrintSettings"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            reader = cmd.ExecuteReader
            If reader.Read() Then
                ' A NULL result skips the assignment, so intLastSettingNo keeps the Integer
                ' default of 0, and an empty table yields 0.
                If IsDBNull(reader(0)) = False Then
                    intLastSettingNo = CInt(reader(0))
                End If
            End If
            ' Closing here releases the connection for the caller's next command.
            reader.Close()
            Return intLastSettingNo
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
