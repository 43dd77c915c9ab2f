Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server form of the processed credit-limit record. The base stores the fields; this class
''' supplies the SqlCommand and the single-row load.
''' </summary>
<Serializable()> Public Class Processed_CCLimit
    Inherits GenericProcessed_CCLimit
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the row that matches Condition as part of construction. It throws the not-found
    ''' exception when no row matches and the overflow exception when more than one row does.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Processed_CCLimitNotFoundException
            Throw ex
        Catch ex As Processed_CCLimitOverflowException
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

            ' With the inherited lock flag set, the statement adds WITH (UPDLOCK) after the table
            ' name. Otherwise it is the plain "SELECT * FROM <Table> WHERE <Condition>".
            Statement = "SELECT * FROM " & MyBase.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition
            cmdTemp = New SqlCommand(Statement, MyBase.Connection)
            cmdTemp.Transaction = MyBase.Transaction

            drTemp = cmdTemp.ExecuteReader

            ' Every branch closes the reader and disposes the command itself before it leaves,
            ' because this method has no Finally block. The variables are declared inside the Try,
            ' so a Finally block could not reach them.
            If drTemp.HasRows Then
                drTemp.Read()
                MyBase.SetFieldValuesToFieldMembers(drTemp)
                ' A second row means the condition selected more than one record. The fields
                ' already hold the first row when the overflow exception is thrown.
                If drTemp.Read Then
                    ' there are more than 1 record with given criteria
                    drTemp.Close()
                    cmdTemp.Dispose()
                    Throw New Processed_CCLimitOverflowException(MyBase.Condition)
                Else
                    ' FieldValues assigned to the row fields corresponding to the located row
                    drTemp.Close()
                    cmdTemp.Dispose()
                End If
            Else
                ' No Record Found
                drTemp.Close()
                cmdTemp.Dispose()
                ' The condition text goes into the not-found exception so that the caller can see
                ' which lookup failed.
                Throw New Processed_CCLimitNotFoundException(MyBase.Condition)
            End If
        Catch ex As Processed_CCLimitNotFoundException
            Throw ex
        Catch ex As Processed_CCLimitOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
