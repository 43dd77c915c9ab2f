Imports Fennoren.DShopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Class Name     :   ReportsSetting  
''' </summary>
<Serializable()> _
Public Class ReportsSetting
    Inherits GenericReportsSetting

#Region " Constructors "

    ''' <summary> 
    ''' Initialises a New instance Of ReportsSetting class.
    ''' </summary> 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Initialises a New instance of ReportsSetting class.
    ''' It will get the object from the database by applying the condition passed as parameter.
    ''' </summary>
    ''' <param name="Condition">The condition to be match to fetch a record</param>
    ''' <param name="Connection">The IDbConnection object used to open database connection</param>
    ''' <param name="Transaction">The IDbTransaction object used for transaction purpose</param>
    ''' <param name="IsLockRequired">To set UPDLOCK into action query for update operation</param>    
    ''' <exception cref="ReportsSettingNotFoundException">
    '''     Throws if no rows found with the condition
    ''' </exception>
    ''' <exception cref="ReportsSettingOverflowException">
    '''     Throws if more than one records found 
    ''' </exception>    
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ReportsSettingNotFoundException
            Throw ex
        Catch ex As ReportsSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region


    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim SelectQry As String
        Dim SelectCmd As SqlClient.SqlCommand
        Dim RdrDatas As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                SelectQry = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SelectQry = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            SelectCmd = New SqlClient.SqlCommand(SelectQry, Connection)
            SelectCmd.Transaction = Transaction
            RdrDatas = SelectCmd.ExecuteReader()
            If RdrDatas.HasRows = True Then
                RdrDatas.Read()
                MyBase.SetFieldValuesToFieldMembers(RdrDatas)
                If RdrDatas.Read = True Then
                    RdrDatas.Close()
                    SelectCmd.Dispose()
                    Throw New ReportsSettingOverflowException(Condition)
                End If
                RdrDatas.Close()
                SelectCmd.Dispose()
            Else
                RdrDatas.Close()
                SelectCmd.Dispose()
                Throw New ReportsSettingNotFoundException(Condition)
            End If
        Catch ex As ReportsSettingNotFoundException
            Throw ex
        Catch ex As ReportsSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If RdrDatas IsNot Nothing AndAlso RdrDatas.IsClosed = False Then
                RdrDatas.Close()
            End If
            SelectCmd.Dispose()
        End Try
    End Sub
    Shared Function GetLastReportId(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        GetLastReportId = 0
        Try
            Dim Cmd As New SqlCommand
            Cmd.Connection = Con
            If Trans IsNot Nothing Then
                Cmd.Transaction = Trans
            End If
            Cmd.CommandText = "select isnull(Max(ReportId),0) as LastId from ReportSSettings"
            Cmd.CommandType = CommandType.Text
            Cmd.CommandTimeout = 0
            GetLastReportId = CInt(Cmd.ExecuteScalar)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Function GetAllReportAction() As DataTable
        Dim DtTmp As DataTable
        Dim ActionAdapter As SqlDataAdapter
        Dim Cmd As SqlClient.SqlCommand
        Try
            Cmd = New SqlClient.SqlCommand
            With Cmd
                .Connection = Connection
                .Transaction = Transaction
                .CommandText = "SELECT * FROM ReportAction WHERE ReportId=" & Me.ReportId & ""
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            DtTmp = New DataTable
            ActionAdapter = New SqlDataAdapter(Cmd)
            ActionAdapter.Fill(DtTmp)
            Return DtTmp
        Catch ex As Exception
            Throw ex
        Finally
            Cmd.Dispose()
            ActionAdapter.Dispose()
        End Try
    End Function
End Class
