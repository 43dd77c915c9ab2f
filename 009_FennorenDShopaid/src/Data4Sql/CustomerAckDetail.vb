Imports System.Data.IDbTransaction
Imports Fennoren.DShopaid.Data4Sql.SessionInfo
Imports System.Data.SqlClient
Imports System.Data
Imports System.String
Imports System.Object

Namespace Data4Sql
    <Serializable()> _
    Public Class CustomerAckDetail
        Inherits Fennoren.DShopaid.Data.GenericCustomerAckDetail


        '-------------------------------------------------------------------------------------------------
        '   Purpose: Delete all records in the table maching the given criteria
        '   Arguments: TempCon - Connection to be used 
        '              Criteria - Criteria string - blank means delete all
        '   Returns: Number of records deleted
        '   Date: 1-July-2008
        '-------------------------------------------------------------------------------------------------
        Public Shared Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            Dim DelCmd As SqlCommand
            Try
                DelCmd = New SqlCommand
                With DelCmd
                    .Connection = CType(TempCon, SqlClient.SqlConnection)
                    .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    If Criteria Is Nothing Then
                        .CommandText = "Truncate Table CustomerAckDetail"
                    Else
                        .CommandText = "delete from CustomerAckDetail where " & Criteria
                    End If
                End With
                Return DelCmd.ExecuteNonQuery()
            Catch Ex As Exception
                Throw Ex
            Finally
                If DelCmd IsNot Nothing Then
                    DelCmd.Dispose()
                End If
            End Try
        End Function
        '-----------------------------------------------------------------------------------------
        '      Purpose   :   Constructor to limit CustomerAckDetail object creating empty (blank) object
        '      Arguments :   Connection string, which will provide access to the database
        '      Returns   :   None   
        '      Date      :    28.December 2006    
        '-----------------------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand()
            MyBase.ConnectionType = [Enum].DBConnectionType.Sql
        End Sub

        '-----------------------------------------------------------------------------------------
        '      Purpose   :   Constructor to limit upto depends on criteria
        '      Arguments :   Condition, which will restrict data according to
        '                    Connection string, which will provide access to the database.
        '      Returns   :   None   
        '      Date      :    28.December 2006    
        '-----------------------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand()
            MyBase.ConnectionType = [Enum].DBConnectionType.Sql
            Try
                Me.SetFieldValuesToFieldMembers(Nothing)

            Catch ex As CustomerAckDetailNotFoundException
                Throw ex
            Catch exxxx As CustomerAckDetailOverflowException
                Throw exxxx
            Catch ex2 As Exception
                Throw ex2
            End Try
        End Sub

        '-----------------------------------------------------------------------------------
        '    Purpose   : Used to initialize the values to member function from reader.
        '    Arguments : Reader. It should be of type of Sqldatareader.
        '    Returns   : None   
        '    Date      :Feb-26-2007
        '----------------------------------------------------------------------------------
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim SQLCmd As SqlCommand
                Dim Sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
                SQLCmd = New SqlCommand(Sql, Me.Connection)
                SQLCmd.Transaction = Me.Transaction
                Dim sdtReader As SqlDataReader = SQLCmd.ExecuteReader()
                If (sdtReader.HasRows) Then
                    sdtReader.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(sdtReader)
                    Catch
                        sdtReader.Close()
                        SQLCmd.Dispose()
                        Throw
                    End Try
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '  Given condition matches more than one row
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If (sdtReader.Read()) Then
                        sdtReader.Close()
                        SQLCmd.Dispose()
                        Throw New CustomerAckDetailOverflowException(Me.Condition)
                    End If

                    sdtReader.Close()
                    SQLCmd.Dispose()
                Else
                    sdtReader.Close()
                    SQLCmd.Dispose()
                    Throw New CustomerAckDetailNotFoundException(Me.Condition)
                End If
            Catch ex As CustomerAckDetailNotFoundException
                Throw ex
            Catch exxxx As CustomerAckDetailOverflowException
                Throw exxxx
            Catch ex2 As Exception
                Throw ex2
            End Try
        End Sub

    End Class
End Namespace
