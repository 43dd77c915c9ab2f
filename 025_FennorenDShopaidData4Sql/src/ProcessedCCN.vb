Option Explicit On
Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions.DatabaseOperationExceptions

<Serializable()> _
Public Class ProcessedCCN
    Inherits GenericProcessedCCN

#Region "Constructors"
    ''' <summary>
    ''' Builds an unloaded object bound to the connection and optional transaction, with no database
    ''' read; the SqlCommand and MSSQL type set here make the base class run its actions against SQL
    ''' Server.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the record as part of construction, so the object only finishes constructing when
    ''' exactly one row of the table meets Condition; otherwise the not-found or overflow exception
    ''' leaves the constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override ignores the reader argument and opens its own
            ' from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProcessedCCNNotFoundException
            Throw ex
        Catch ex As ProcessedCCNOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim tempCom As SqlCommand
        Dim str As String
        Dim reader1 As SqlDataReader

        Try
            ' With IsLockRequired the UPDLOCK hint makes SQL Server take update locks on the rows
            ' it reads, held until the passed transaction ends, so other writers of those rows
            ' wait.
            If MyBase.IsLockRequired Then
                str = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                str = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            tempCom = New SqlCommand(str, DirectCast(MyBase.Connection, SqlConnection))
            tempCom.Transaction = DirectCast(MyBase.Transaction, SqlTransaction)
            reader1 = tempCom.ExecuteReader()
            If reader1.HasRows Then
                reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(reader1)
                ' A second successful Read means Condition matched more than one row; the fields
                ' have already been copied from the first row when the overflow exception is
                ' thrown, e.g. two matching rows give the first row's values and then
                ' ProcessedCCNOverflowException.
                If reader1.Read() Then
                    reader1.Close()
                    tempCom.Dispose()
                    Throw New ProcessedCCNOverflowException(MyBase.Condition)
                Else
                    reader1.Close()
                    tempCom.Dispose()
                End If
            Else
                reader1.Close()
                tempCom.Dispose()
                Throw New ProcessedCCNNotFoundException(MyBase.Condition)
            End If
        Catch LExc As ProcessedCCNNotFoundException
            Throw LExc
        Catch ex As ProcessedCCNOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every path; the reader is still open here only when an exception cut a
            ' branch short, for example one raised while the base copied the fields.
            If reader1 IsNot Nothing AndAlso reader1.IsClosed = False Then
                reader1.Close()
            End If
            If tempCom IsNot Nothing Then
                tempCom.Dispose()
            End If
        End Try
    End Sub
End Class
