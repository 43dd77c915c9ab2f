Imports Fennoren.DShopaid.Data.GenericData
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren.DShopaid.Data4Sql.SqlConversions

''' <summary>
''' Loads GenericFACostCentreTrans members from SQL Server, insisting that the caller's condition
''' selects exactly one row.
''' </summary>
<Serializable()> _
Public Class FACostCentreTrans
    Inherits Fennoren.DShopaid.GenericFACostCentreTrans

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Makes an unloaded object. It sets a SqlCommand and the MSSQL connection type on the
        ' base.
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Condition">SQL condition without WHERE clause. Ex. RegNoAlpha = 'A001'</param>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The row is fetched during construction. The override ignores the Reader argument,
            ' and rethrown exceptions stop the object from being created.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As FACostCentreTransNotFoundException
            Throw ex
        Catch ex As FACostCentreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try
            Dim sqlQuery As String

            ' The query has no lock hint, whatever IsLockRequired holds. Condition is appended
            ' verbatim and must be a complete predicate without the WHERE keyword.
            sqlQuery = "SELECT * FROM " + Table + " WHERE " + Condition
            Dim actionCommand As New SqlClient.SqlCommand(sqlQuery, Connection)
            ' The caller's transaction must be attached, because SqlClient will not run a command
            ' outside the pending transaction of its connection.
            actionCommand.Transaction = Transaction

            Dim oDR As SqlDataReader

            oDR = actionCommand.ExecuteReader
            If oDR.HasRows Then
                oDR.Read()
                MyBase.SetFieldValuesToFieldMembers(oDR)
                ' Once the first row is copied, any further row shows the condition is not unique.
                ' That raises the overflow exception, with the members left holding the first row.
                If oDR.Read Then
                    oDR.Close()
                    actionCommand.Dispose()

                    Throw New FACostCentreTransOverflowException(Condition)
                End If

                oDR.Close()
                actionCommand.Dispose()

            Else
                ' With zero rows, the reader and command are released before the not-found
                ' exception reports the condition.
                oDR.Close()
                actionCommand.Dispose()

                Throw New FACostCentreTransNotFoundException(Condition)
            End If
        Catch ex As FACostCentreTransNotFoundException
            Throw ex
        Catch ex As FACostCentreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
