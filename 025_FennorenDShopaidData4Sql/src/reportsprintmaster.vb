Imports Fennoren.DshopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Class Name     :   reportsprintmaster  
''' </summary>
<Serializable()> _
Public Class reportsprintmaster
    Inherits Genericreportsprintmaster

#Region " Constructors "

    ''' <summary> 
    ''' Initialises a New instance Of reportsprintmaster class.
    ''' </summary> 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Initialises a New instance of reportsprintmaster class.
    ''' It will get the object from the database by applying the condition passed as parameter.
    ''' </summary>
    ''' <param name="Condition">The condition to be match to fetch a record</param>
    ''' <param name="Connection">The IDbConnection object used to open database connection</param>
    ''' <param name="Transaction">The IDbTransaction object used for transaction purpose</param>
    ''' <param name="IsLockRequired">To set UPDLOCK into action query for update operation</param>    
    ''' <exception cref="reportsprintmasterNotFoundException">
    '''     Throws if no rows found with the condition
    ''' </exception>
    ''' <exception cref="reportsprintmasterOverflowException">
    '''     Throws if more than one records found 
    ''' </exception>    
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As reportsprintmasterNotFoundException
            Throw ex
        Catch ex As reportsprintmasterOverflowException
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
                    Throw New reportsprintmasterOverflowException(Condition)
                End If
                RdrDatas.Close()
                SelectCmd.Dispose()
            Else
                RdrDatas.Close()
                SelectCmd.Dispose()
                Throw New reportsprintmasterNotFoundException(Condition)
            End If
        Catch ex As reportsprintmasterNotFoundException
            Throw ex
        Catch ex As reportsprintmasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
