Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server form of the print group setting record. Loading goes through a single-row query, and
''' a shared helper reads the highest group number.
''' </summary>
<Serializable()> Public Class PrintGroupSetting
    Inherits GenericPrintGroupSetting
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the one row that matches Condition straight away. A missing row makes the constructor
    ''' throw the not-found exception, and several matching rows make it throw the overflow
    ''' exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PrintGroupSettingNotFoundException
            Throw ex
        Catch ex As PrintGroupSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim cmdTemp As SqlCommand
            Dim Statement As String
            Dim drTemp As SqlDataReader

            ' This query carries no UPDLOCK hint, so the lock flag given to the constructor does
            ' not change the text. Example: "SELECT * FROM <Table> WHERE <Condition>".
            Statement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            cmdTemp = New SqlCommand(Statement, MyBase.Connection)
            cmdTemp.Transaction = MyBase.Transaction

            drTemp = cmdTemp.ExecuteReader

            If drTemp.HasRows Then
                ' This method has no Finally block, so the failure path of the base field mapping
                ' must close the reader and dispose the command itself. The bare Throw then passes
                ' the original error up.
                Try
                    drTemp.Read()
                    MyBase.SetFieldValuesToFieldMembers(drTemp)
                Catch
                    drTemp.Close()
                    cmdTemp.Dispose()
                    Throw
                End Try
                ' A second row shows that Condition matched more than one setting, so the load is
                ' rejected with the overflow exception.
                If drTemp.Read Then
                    ' there are more than 1 record with given criteria
                    drTemp.Close()
                    cmdTemp.Dispose()
                    Throw New PrintGroupSettingOverflowException(MyBase.Condition)
                Else
                    ' FieldValues assigned to the row fields corresponding to the located row
                    drTemp.Close()
                    cmdTemp.Dispose()
                End If
            Else
                ' No Record Found
                drTemp.Close()
                cmdTemp.Dispose()
                Throw New PrintGroupSettingNotFoundException(MyBase.Condition)
            End If
        Catch ex As PrintGroupSettingNotFoundException
            Throw ex
        Catch ex As PrintGroupSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the largest PrintGroupNo in PrintGroupSettings. For example, rows numbered 2, 5 and
    ''' 9 give 9, and an empty table gives 0.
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
                ' isnull turns the NULL that Max returns on an empty table into 0, so the IsDBNull
                ' check below is only a second guard.
                .CommandText = "Select isnull(Max(PrintGroupNo),0) PrintGroupNo from PrintGroupSettings"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 means ADO.NET waits with no time limit.
                .CommandTimeout = 0
            End With
            reader = cmd.ExecuteReader
            If reader.Read() Then
                If IsDBNull(reader(0)) = False Then
                    intLastSettingNo = CInt(reader(0))
                End If
            End If
            ' The reader is closed before returning so that the connection can run further
            ' commands.
            reader.Close()
            Return intLastSettingNo
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
