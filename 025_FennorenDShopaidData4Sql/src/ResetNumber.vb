Imports Fennoren.DshopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Class Name     :   ResetNumber  
''' </summary>
<Serializable()> _
Public Class ResetNumber
    Inherits GenericResetNumber

#Region " Constructors "

    ''' <summary> 
    ''' Initialises a New instance Of ResetNumber class.
    ''' </summary> 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Initialises a New instance of ResetNumber class.
    ''' It will get the object from the database by applying the condition passed as parameter.
    ''' </summary>
    ''' <param name="Condition">The condition to be match to fetch a record</param>
    ''' <param name="Connection">The IDbConnection object used to open database connection</param>
    ''' <param name="Transaction">The IDbTransaction object used for transaction purpose</param>
    ''' <param name="IsLockRequired">To set UPDLOCK into action query for update operation</param>    
    ''' <exception cref="ResetNumberNotFoundException">
    '''     Throws if no rows found with the condition
    ''' </exception>
    ''' <exception cref="ResetNumberOverflowException">
    '''     Throws if more than one records found 
    ''' </exception>    
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ResetNumberNotFoundException
            Throw ex
        Catch ex As ResetNumberOverflowException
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
                    Throw New ResetNumberOverflowException(Condition)
                End If
                RdrDatas.Close()
                SelectCmd.Dispose()
            Else
                RdrDatas.Close()
                SelectCmd.Dispose()
                Throw New ResetNumberNotFoundException(Condition)
            End If
        Catch ex As ResetNumberNotFoundException
            Throw ex
        Catch ex As ResetNumberOverflowException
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

End Class
