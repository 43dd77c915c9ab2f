Imports System.Data.IDbTransaction
Imports Fennoren.DShopaid.Data4Sql.SessionInfo
Imports System.Data.SqlClient
Imports System.String
Imports System.Data
Imports System.Math
Imports System.Object


Namespace Data4Sql
    ''' <summary>
    ''' Serializable customer-category entity whose SqlClient subclass provides the action command,
    ''' marks the connection type as Sql and loads exactly one row by a condition.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerCategory
        Inherits Fennoren.DShopaid.Data.GenericCustomerCategory

        '-----------------------------------------------------------------------------------------
        '      Purpose   :   Constructor to limit CustomerCategory object creating empty (blank) object
        '      Arguments :   Connection string, which will provide access to the database
        '      Returns   :   None   
        '      Date      :    28.December 2006    
        '-----------------------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand()
            ' ConnectionType is set to Sql after the base constructor, since the base class
            ' receives only a generic IDbConnection.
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
            ' The row is loaded right after the base constructor stores the condition, transaction
            ' and lock flag, so a category that does not exist or is not unique makes construction
            ' throw.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand()
            MyBase.ConnectionType = [Enum].DBConnectionType.Sql
            Try
                ' The override builds its own reader, so the Reader argument is not needed and
                ' Nothing is passed.
                Me.SetFieldValuesToFieldMembers(Nothing)

            Catch ex As CustomerCategoryNotFoundException
                Throw ex
            Catch exxxx As CustomerCategoryOverflowException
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
                ' Me.Condition becomes the whole WHERE clause unchanged, so it must be a valid SQL
                ' predicate against the category table.
                Dim Sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
                SQLCmd = New SqlCommand(Sql, Me.Connection)
                ' The query runs in the object's transaction, which SqlClient requires when the
                ' connection has an open local transaction.
                SQLCmd.Transaction = Me.Transaction
                Dim sdtReader As SqlDataReader = SQLCmd.ExecuteReader()
                If (sdtReader.HasRows) Then
                    ' The base class maps the first row only, and any mapping failure closes the
                    ' reader and disposes the command before it is rethrown.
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
                        Throw New CustomerCategoryOverflowException(Me.Condition)
                    End If

                    sdtReader.Close()
                    SQLCmd.Dispose()
                Else
                    ' An empty result is reported as not found, carrying the condition, after the
                    ' reader and command are released.
                    sdtReader.Close()
                    SQLCmd.Dispose()
                    Throw New CustomerCategoryNotFoundException(Me.Condition)
                End If
            Catch ex As CustomerCategoryNotFoundException
                Throw ex
            Catch exxxx As CustomerCategoryOverflowException
                Throw exxxx
            Catch ex2 As Exception
                Throw ex2
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest CategoryCode in CustomerCategory; ISNULL turns the NULL that MAX
        ''' gives on an empty table into 0, so a caller adding one gets 1 for the first category.
        ''' </summary>
        Public Shared Function GetLastCategoryCode(ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
            Dim SalesCmd As SqlCommand
            Dim lastid As Integer = 0
            Try
                SalesCmd = New SqlCommand
                With SalesCmd
                    .Connection = CType(Con, SqlClient.SqlConnection)
                    If Trans IsNot Nothing Then
                        .Transaction = CType(Trans, SqlClient.SqlTransaction)
                    End If
                    .CommandText = "select isnull(Max(CategoryCode),0) as LastId from CustomerCategory"
                    .CommandType = CommandType.Text
                    ' A CommandTimeout of 0 makes the scalar query wait without a time limit.
                    .CommandTimeout = 0
                End With
                ' ExecuteScalar reads the LastId column of the single result row, and CInt
                ' converts it, so callers always get an integer.
                lastid = CInt(SalesCmd.ExecuteScalar)
            Catch ex As Exception
                Throw ex
            End Try
            Return lastid
        End Function

    End Class
End Namespace 'CustomerCategory
