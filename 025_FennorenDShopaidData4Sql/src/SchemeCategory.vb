Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' Represents one row of its table, loaded by condition through SqlClient.
''' </summary>
<Serializable()> Public Class SchemeCategory
    Inherits GenericSchemeCategory
    ''' <summary>
    ''' Creates an unloaded object on the given connection and optional transaction; no database
    ''' access happens.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the row matching Condition as soon as the object is built. The caller receives
    ''' SchemeCategoryNotFoundException for no match and SchemeCategoryOverflowException for
    ''' several.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As SchemeCategoryNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SchemeCategoryOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Ignores Reader and runs its own SELECT without an UPDLOCK hint, so IsLockRequired has no
    ''' effect on this query. The first row is copied through the base class.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Query As String
            Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim SqlCmnd As New SqlCommand(Query, Connection)
            ' The command joins the object's transaction, so it can run on a connection that
            ' already has a transaction open.
            SqlCmnd.Transaction = Transaction
            Dim SQLReader As SqlDataReader = SqlCmnd.ExecuteReader
            If SQLReader.HasRows Then
                SQLReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SQLReader)
                ' If a second row can be read, Condition was not unique. The first row's values
                ' remain in the fields when the exception is thrown.
                If SQLReader.Read() Then
                    SQLReader.Close()
                    SqlCmnd.Dispose()
                    Throw New SchemeCategoryOverflowException(Me.Condition)
                End If
                SQLReader.Close()
                SqlCmnd.Dispose()
            Else
                ' The reader and command are released before the throw, because the method has no
                ' Finally block.
                SQLReader.Close()
                SqlCmnd.Dispose()
                Throw New SchemeCategoryNotFoundException(Me.Condition)
            End If
        Catch NotFoundEx As SchemeCategoryNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SchemeCategoryOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
