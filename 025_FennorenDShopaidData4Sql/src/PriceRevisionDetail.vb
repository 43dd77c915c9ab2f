Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server form of the price revision detail record. The base class holds the field values and
''' the table name. This class supplies the SqlCommand, marks the connection as MSSQL and provides
''' the query that loads a single row.
''' </summary>
<Serializable()> Public Class PriceRevisionDetail
    Inherits GenericPriceRevisionDetail
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Builds the record and loads it at once from the one row that matches Condition. If no row
    ''' matches, the not-found exception leaves the constructor and no object is returned; if more
    ''' than one row matches, the overflow exception does the same.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override below runs its own query and never reads its
            ' argument.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PriceRevisionDetailNotFoundException
            Throw ex
        Catch ex As PriceRevisionDetailOverflowException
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
            ' Condition must be a complete SQL predicate without the word WHERE. With
            ' IsLockRequired set, the text becomes "SELECT * FROM <Table> WITH (UPDLOCK) WHERE
            ' <Condition>". Inside a transaction, SQL Server then holds an update lock on the row
            ' until that transaction ends.
            Statement = "SELECT * FROM " & MyBase.Table & If(MyBase.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition
            cmdTemp = New SqlCommand(Statement, MyBase.Connection)
            cmdTemp.Transaction = MyBase.Transaction

            drTemp = cmdTemp.ExecuteReader

            ' The first row is read and its columns are copied into the fields by the base. A
            ' second Read is then tried; if it succeeds, the condition is not unique and the
            ' overflow exception is thrown, even though the fields already hold the first row's
            ' values.
            If drTemp.HasRows Then
                drTemp.Read()
                MyBase.SetFieldValuesToFieldMembers(drTemp)
                If drTemp.Read Then
                    ' there are more than 1 record with given criteria
                    drTemp.Close()
                    cmdTemp.Dispose()
                    Throw New PriceRevisionDetailOverflowException(MyBase.Condition)
                Else
                    ' FieldValues assigned to the row fields corresponding to the located row
                    drTemp.Close()
                    cmdTemp.Dispose()
                End If
            Else
                ' No Record Found
                drTemp.Close()
                cmdTemp.Dispose()
                Throw New PriceRevisionDetailNotFoundException(MyBase.Condition)
            End If
        Catch ex As PriceRevisionDetailNotFoundException
            Throw ex
        Catch ex As PriceRevisionDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on every exit. The reader is closed only if it is still open, and
            ' disposing a command that was already disposed in a branch does no harm.
            If drTemp IsNot Nothing AndAlso drTemp.IsClosed = False Then drTemp.Close()
            If cmdTemp IsNot Nothing Then cmdTemp.Dispose()
        End Try
    End Sub
End Class
