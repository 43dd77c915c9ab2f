Imports Fennoren
Imports Fennoren.Data
Imports Fennoren.DataWrapper
Imports Fennoren.ShopaidExceptions
Imports System.Data.SqlClient

''' <summary>
''' Marked Serializable; reads a single CCheque row through SqlClient and also offers a shared bulk
''' delete on the CCheques table.
''' </summary>
<Serializable()> Public Class CCheque : Inherits GenericCCheque

#Region "    Methods"
#Region " 1. MSSQL Data Manipulation Methods "


    ' Sets the value from DataReader to the field members
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        '' Variable Declaration
        Dim lngCmd As SqlCommand
        Dim lngCmdTxt As String
        Dim lngDbReader As SqlDataReader

        ' Reader is ignored; the query is composed here from the base Table and Condition, so any
        ' caller may pass Nothing.
        Try
            ' Check for update locking
            If IsLockRequired Then
                ' With IsLockRequired, UPDLOCK keeps SQL Server update locks on the matched rows
                ' until the surrounding transaction ends. This stops a second transaction from
                ' locking the same row for update between this read and a later save.
                lngCmdTxt = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                lngCmdTxt = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            ' Select record from Database
            lngCmd = New SqlCommand(lngCmdTxt, Connection)
            ' SqlClient requires the connection's pending local transaction to be set on the
            ' command. Without it, ExecuteReader fails whenever the caller has begun a transaction
            ' on Connection.
            lngCmd.Transaction = Transaction
            lngDbReader = lngCmd.ExecuteReader()
            ' HasRows then Read positions the reader on the first row for the base copy. A further
            ' successful Read means Condition matched more than one row. For example, three
            ' matches fill the fields from the first row and then throw CChequeOverflowException.
            ' No match throws CChequeNotFoundException.
            If lngDbReader.HasRows() Then
                lngDbReader.Read()

                ' Copy values from DataReader
                MyBase.SetFieldValuesToFieldMembers(lngDbReader)

                ' Check for overflow
                If lngDbReader.Read() Then
                    lngDbReader.Close()
                    lngCmd.Dispose()
                    Throw New CChequeOverflowException(Condition)
                End If

                lngDbReader.Close()
                lngCmd.Dispose()
            Else
                lngDbReader.Close()
                lngCmd.Dispose()
                Throw New CChequeNotFoundException(Condition)
            End If

        Catch ex As CChequeNotFoundException
            Throw ex
        Catch ex As CChequeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader and disposes the command when an exception skips the explicit
            ' cleanup above. A reader already closed there is left alone.
            If lngDbReader IsNot Nothing AndAlso Not lngDbReader.IsClosed Then
                lngDbReader.Close()
            End If
            If lngCmd IsNot Nothing Then lngCmd.Dispose()
        End Try
    End Sub
#End Region
#Region " 2. MSSQL Constructors & Disposer "


    ' Constructor for empty object
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Creates an unloaded object bound to Connection and, optionally, Transaction. Nothing is
        ' read from the database.
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        ' Loads the row at once, so a successfully constructed object always holds data from
        ' exactly one CCheques match.
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CChequeNotFoundException
            Throw ex
        Catch ex As CChequeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#Region " Class Data deletion methods"
    ''' <summary>
    ''' Shared: works on the given connection and transaction rather than on an instance. The table
    ''' name CCheques is fixed here and does not come from the Table member.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, Optional ByVal Criteria As String = Nothing)
        ' Variable Declaration
        Dim cmdLive As SqlCommand
        Dim cmdLivetext As String

        Try
            cmdLivetext = "Delete From CCheques"
            ' Only Nothing leaves out the where clause and so deletes every row. Any other string,
            ' empty included, is appended as is after " where ".
            If Criteria IsNot Nothing Then cmdLivetext &= " where " & Criteria
            cmdLive = New SqlCommand
            With cmdLive
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = cmdLivetext
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the delete run with no time limit, however many rows
                ' it touches.
                .CommandTimeout = 0
            End With
            cmdLive.ExecuteNonQuery()
            ' Dispose Object
            cmdLive.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#End Region
End Class
