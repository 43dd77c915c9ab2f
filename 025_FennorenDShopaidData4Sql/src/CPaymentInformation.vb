Imports System.Data.SqlClient
Imports System.Data
Imports Fennoren.DShopaid

''' <summary>
''' Provides the SQL Server implementation of the payment-information record. The constructors wire
''' in SqlCommand, SetFieldValuesToFieldMembers requires exactly one row for Condition, and
''' DeleteAll clears rows by criteria.
''' </summary>
<Serializable()> _
Public Class CPaymentInformation
    Inherits GenericCPaymentInformation

#Region "Constructors And Destructors"

    ''' <summary>
    ''' Creates the object without a fetch. It is useful when the fields will be filled by the
    ''' caller rather than read from the table.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Fetches the row for Condition as part of construction. The three catch clauses rethrow
    ''' unchanged, so callers can tell not-found, overflow and other errors apart by exception type.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override supplies its own SqlDataReader, so Nothing is a safe placeholder
            ' argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch objCPaymentInformationNotFoundException As CPaymentInformationNotFoundException
            Throw objCPaymentInformationNotFoundException
        Catch objCPaymentInformationOverflowException As CPaymentInformationOverflowException
            Throw objCPaymentInformationOverflowException
        Catch objException As Exception
            Throw objException
        End Try
    End Sub

#End Region

#Region "Methods Used For Fetching The Data"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim objReader As SqlClient.SqlDataReader = Nothing
        Dim strSelect As String
        Dim objCommand As SqlCommand = Nothing
        Try
            ' Condition is spliced in as raw T-SQL and must be a valid predicate on Table. With
            ' locking on, the row stays update-locked until the supplied transaction commits or
            ' rolls back.
            If MyBase.IsLockRequired = True Then
                strSelect = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                strSelect = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            objCommand = New SqlCommand(strSelect, MyBase.Connection)
            objCommand.Transaction = MyBase.Transaction
            objReader = objCommand.ExecuteReader
            ' For one matching row: HasRows is true, the first Read succeeds and fills the fields,
            ' the second Read returns False, and the method exits normally.
            If objReader.HasRows Then
                objReader.Read()
                MyBase.SetFieldValuesToFieldMembers(objReader)
                If objReader.Read() Then
                    objReader.Close()
                    objCommand.Dispose()
                    Throw New CPaymentInformationOverflowException(MyBase.Condition)
                End If
                objReader.Close()
                objCommand.Dispose()
                Exit Sub
            End If

            ' Reached only when the query returned no rows at all.
            objReader.Close()
            objCommand.Dispose()
            Throw New CPaymentInformationNotFoundException(MyBase.Condition)
        Catch objException As CPaymentInformationNotFoundException
            Throw objException
        Catch objException As CPaymentInformationOverflowException
            Throw objException
        Catch objException As System.Exception
            Throw objException
        Finally
            ' Handles cleanup for exceptions raised by ExecuteReader or the base field copy. The
            ' IsClosed test avoids a second Close on paths that already closed the reader.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then
                objReader.Close()
            End If
            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "DeleteAll Function For CleanUps"
    ''' <summary>
    ''' With Criteria Nothing, every row in CPaymentInformation is deleted. Otherwise Criteria is
    ''' appended after where exactly as given.
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Try
            Dim strQuery As String
            strQuery = "Delete From CPaymentInformation"
            If Not Criteria Is Nothing Then
                strQuery = strQuery & " where " & Criteria
            End If
            Dim objCommand As New SqlCommand

            With objCommand
                ' Tempcon has to be a SqlConnection at run time. TempTrans has to match any
                ' transaction pending on that connection.
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = strQuery
                .CommandType = CommandType.Text
                ' A timeout of zero means ExecuteNonQuery never times out on the client side.
                .CommandTimeout = 0

            End With
            objCommand.ExecuteNonQuery()
            objCommand.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
