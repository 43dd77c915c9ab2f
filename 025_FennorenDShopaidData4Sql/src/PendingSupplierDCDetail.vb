Option Strict On
Option Explicit On
Imports Fennoren.DShopaid.Data
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
<Serializable()> _
Public Class PendingSupplierDCDetail
    Inherits GenericPendingSupplierDCDetail

    ''' <summary>
    ''' Creates an empty record on the given connection and optional transaction, with no read.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the record immediately. After construction the object holds exactly one row matching
    ''' Condition; otherwise the not-found or overflow exception reaches the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The argument is unused by the override, which runs its own query.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PendingSupplierDCDetailNotFoundException
            Throw ex
        Catch ex As PendingSupplierDCDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Condition is concatenated after WHERE as raw T-SQL. With Table T and Condition "DcNumber =
    ''' 5", the text is "SELECT * FROM T WHERE DcNumber = 5", and "WITH (UPDLOCK)" is inserted after
    ''' the table name when locking is required.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SQLStatement As String
        Dim Rdr As SqlClient.SqlDataReader
        Try
            If MyBase.IsLockRequired Then
                SQLStatement = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                SQLStatement = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            Command = New SqlClient.SqlCommand(SQLStatement, CType(MyBase.Connection, SqlClient.SqlConnection))
            ' Enlists the command in the caller's transaction, so the read sees that transaction's
            ' uncommitted changes and any update lock lasts until it ends.
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            Rdr = Command.ExecuteReader
            If Rdr.HasRows Then
                Rdr.Read()
                ' Copies the first row into the fields through the base class.
                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' Reading a second row is how a non-unique Condition is detected. The first row's
                ' values are already loaded when the overflow exception is raised.
                If Rdr.Read Then
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PendingSupplierDCDetailOverflowException(MyBase.Condition)
                End If
                Rdr.Close()
                Command.Dispose()
            Else
                Rdr.Close()
                Command.Dispose()
                ' No row matched Condition.
                Throw New PendingSupplierDCDetailNotFoundException(MyBase.Condition)
            End If
        Catch ex As PendingSupplierDCDetailNotFoundException
            Throw ex
        Catch ex As PendingSupplierDCDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader and the command if an exception interrupted the normal path.
            If Not Rdr Is Nothing AndAlso Rdr.IsClosed = False Then
                Rdr.Close()
            End If
            If Not Command Is Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every PendingSupplierDCDetail row whose DcNumber equals GrnNo, within the given
    ''' transaction. Zero matching rows is not an error.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long)
        Dim Command As SqlClient.SqlCommand
        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                ' The Long is formatted as a plain integer literal, so GrnNo 1234 gives "Delete
                ' From PendingSupplierDCDetail where DcNumber=1234".
                .CommandText = "Delete From PendingSupplierDCDetail where DcNumber=" & GrnNo
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns a one-row table holding the number of lines and the total Quantity for DcNumber
    ''' GrnNo.
    ''' </summary>
    Public Shared Function GetData(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long) As DataTable
        Dim DataAdp As SqlClient.SqlDataAdapter
        Dim DataCmd As SqlClient.SqlCommand
        Dim Dt As DataTable
        Try
            DataCmd = New SqlClient.SqlCommand
            With DataCmd
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                ' The two aggregate columns have no names, so read them by position: 0 is the
                ' count and 1 is the sum. When no line matches, the count is 0 and the sum is SQL
                ' NULL, which appears as DBNull.
                .CommandText = "Select Count(*),Sum(Quantity) From PendingSupplierDCDetail where DcNumber=" & GrnNo
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dt = New DataTable()
            DataAdp = New SqlClient.SqlDataAdapter(DataCmd)
            ' Fill runs the query and loads its single result row into Dt.
            DataAdp.Fill(Dt)
            Return Dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
