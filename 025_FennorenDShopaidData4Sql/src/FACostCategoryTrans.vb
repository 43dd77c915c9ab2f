Imports Fennoren.DShopaid.Data.GenericData
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Exceptions

''' <summary>
''' Loads GenericFACostCategoryTrans members from SQL Server by reading the single row that a
''' caller-supplied condition selects.
''' </summary>
<Serializable()> _
Public Class FACostCategoryTrans
    Inherits Fennoren.DShopaid.GenericFACostCategoryTrans

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Creates an object with no read. It switches the base to SqlCommand and MSSQL.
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
            ' Construction performs the load. The Reader argument is ignored by the override, and
            ' any exception rethrown here aborts construction.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As FACostCategoryTransNotFoundException
            Throw ex
        Catch ex As FACostCategoryTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try
            Dim sqlQuery As String

            ' The query has no lock hint, whatever IsLockRequired holds. Condition is concatenated
            ' verbatim after WHERE, so it must be a full SQL predicate.
            sqlQuery = "SELECT * FROM " + Table + " WHERE " + Condition
            Dim actionCommand As New SqlClient.SqlCommand(sqlQuery, Connection)
            ' The command takes the caller's transaction, which SqlClient requires when the
            ' connection has one pending.
            actionCommand.Transaction = Transaction

            Dim oDR As SqlDataReader

            oDR = actionCommand.ExecuteReader
            If oDR.HasRows Then
                oDR.Read()
                MyBase.SetFieldValuesToFieldMembers(oDR)
                ' A successful second Read means more than one row matched. The overflow exception
                ' follows, with the first row's values already copied into the members.
                If oDR.Read Then
                    oDR.Close()
                    actionCommand.Dispose()

                    Throw New FACostCategoryTransOverflowException(Condition)
                End If

                oDR.Close()
                actionCommand.Dispose()

            Else
                ' With no rows, the reader is closed and the command disposed before the not-found
                ' exception carries the condition text.
                oDR.Close()
                actionCommand.Dispose()

                Throw New FACostCategoryTransNotFoundException(Condition)
            End If
        Catch ex As FACostCategoryTransNotFoundException
            Throw ex
        Catch ex As FACostCategoryTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
