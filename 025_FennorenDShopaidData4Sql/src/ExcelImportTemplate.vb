''' <summary>
''' Loads one Excel import template row from SQL Server through the inherited Table and Condition.
''' The constructors set up a SqlCommand as ActionCommand and the MSSQL connection type, and the
''' Condition constructor loads the row straight away. This override builds a plain SELECT and does
''' not consult IsLockRequired. Exactly one row must match: none raises
''' ExcelImportTemplateNotFoundException, and several raise ExcelImportTemplateOverflowException.
''' </summary>
<Serializable()> Public Class ExcelImportTemplate
    Inherits GenericExcelImportTemplate

#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing) ' Retieve values based on the search conditions parameter 
        Catch ex1 As ExcelImportTemplateNotFoundException
            Throw ex1
        Catch ex2 As ExcelImportTemplateOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Comm As SqlClient.SqlCommand = Nothing
        Dim Reader2 As SqlClient.SqlDataReader = Nothing
        Try
            Dim SQL As String = "SELECT * FROM " & Table & " WHERE " & Condition

            ' The SqlCommand needs the connection to be a SqlConnection and Transaction to be a
            ' SqlTransaction or Nothing. Assigning Transaction is also required when the
            ' connection has a pending transaction.
            Comm = New SqlClient.SqlCommand(SQL, Connection)
            Comm.Transaction = Transaction

            Reader2 = Comm.ExecuteReader

            If Reader2.HasRows Then
                Reader2.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader2)
                If Reader2.Read() Then
                    Reader2.Close()
                    Comm.Dispose()
                    Throw New ExcelImportTemplateOverflowException(Condition)
                End If
                Reader2.Close()
                Comm.Dispose()
            Else
                Reader2.Close()
                Comm.Dispose()
                Throw New ExcelImportTemplateNotFoundException(Condition)
            End If
        Catch ex1 As ExcelImportTemplateNotFoundException
            Throw ex1
        Catch ex2 As ExcelImportTemplateOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            ' Reader2 and Comm start as Nothing, so these checks also work when a failure occurs
            ' before either is created.
            If Reader2 IsNot Nothing AndAlso Not Reader2.IsClosed Then Reader2.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try
    End Sub

End Class
