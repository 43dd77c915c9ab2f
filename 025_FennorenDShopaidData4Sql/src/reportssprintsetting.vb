Imports Fennoren.DshopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Class Name     :   reportssprintsetting  
''' </summary>
<Serializable()> _
Public Class reportssprintsetting
    Inherits Genericreportssprintsetting

#Region " Constructors "

    ''' <summary> 
    ''' Initialises a New instance Of reportssprintsetting class.
    ''' </summary> 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Initialises a New instance of reportssprintsetting class.
    ''' It will get the object from the database by applying the condition passed as parameter.
    ''' </summary>
    ''' <param name="Condition">The condition to be match to fetch a record</param>
    ''' <param name="Connection">The IDbConnection object used to open database connection</param>
    ''' <param name="Transaction">The IDbTransaction object used for transaction purpose</param>
    ''' <param name="IsLockRequired">To set UPDLOCK into action query for update operation</param>    
    ''' <exception cref="reportssprintsettingNotFoundException">
    '''     Throws if no rows found with the condition
    ''' </exception>
    ''' <exception cref="reportssprintsettingOverflowException">
    '''     Throws if more than one records found 
    ''' </exception>    
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As reportssprintsettingNotFoundException
            Throw ex
        Catch ex As reportssprintsettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region


    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SelectQry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SelectCmd As New SqlClient.SqlCommand(SelectQry, Connection)
            SelectCmd.Transaction = Transaction
            Dim RdrDatas As SqlClient.SqlDataReader
            RdrDatas = SelectCmd.ExecuteReader()
            If RdrDatas.HasRows = True Then
                RdrDatas.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(RdrDatas)
                Catch
                    RdrDatas.Close()
                    SelectCmd.Dispose()
                    Throw
                End Try
                If RdrDatas.Read = True Then
                    RdrDatas.Close()
                    SelectCmd.Dispose()
                    Throw New reportssprintsettingOverflowException(Condition)
                End If
                RdrDatas.Close()
                SelectCmd.Dispose()
            Else
                RdrDatas.Close()
                SelectCmd.Dispose()
                Throw New reportssprintsettingNotFoundException(Condition)
            End If
        Catch ex As reportssprintsettingNotFoundException
            Throw ex
        Catch ex As reportssprintsettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Function GetLastSettingNo(ByVal TempCon As IdbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
        GetLastSettingNo = Nothing
        Try
            Dim CmdTemp As New SqlClient.SqlCommand
            With CmdTemp
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Isnull(Max(SettingNo),0) from reportssprintsettings"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim Rdr As SqlClient.SqlDataReader
            Rdr = CmdTemp.ExecuteReader
            If Rdr.Read AndAlso Not IsDBNull(Rdr(0)) Then
                GetLastSettingNo = CInt(Rdr(0))
            End If
            Rdr.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
