#Region " Imports "

Imports System.Data.SqlClient
Imports System.Data

#End Region

Namespace Data4Sql
''' <summary>
''' Handles SQL Server access for TempSaveHeaderForSales, extending GenericTempSaveHeaderforSales.
''' Passing a condition to the constructor loads the single matching row into the inherited fields;
''' an empty or multi-row result raises the not-found or overflow exception respectively, each
''' holding the condition. DeleteAll, shared and instance-free, removes the rows a WHERE clause
''' selects inside the caller's transaction.
''' </summary>
<Serializable()> _
Public Class TempSaveHeaderforSales
    Inherits GenericTempSaveHeaderforSales

#Region " Constructors "

    Public Sub New(ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.ODBCConnection
    End Sub

    Public Sub New(ByVal Condition As String, _
     ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing, _
     Optional ByVal IsLockRequired As Boolean = False)
        ' The base keeps Condition, Connection and Transaction, which the override reads back when
        ' it builds its query.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = DBConnectionType.ODBCConnection

        Try
            ' Runs the lookup during construction; its reader argument is ignored by the override.
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As TempSaveHeaderforSalesNotFoundException

            Throw NotFoundEx
        Catch OverflowEx As TempSaveHeaderforSalesOverflowException

            Throw OverflowEx
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

#End Region

#Region " Methods "

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            Dim CommandText As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Com As New SqlCommand(CommandText, Connection)
            Com.Transaction = Transaction
            Dim RecReader As SqlDataReader = Com.ExecuteReader

            ' HasRows is checked first so the empty case can throw without calling Read.
            If RecReader.HasRows Then
                RecReader.Read()
                MyBase.SetFieldValuesToFieldMembers(RecReader)
                ' Only a False from this Read lets the method return normally; True signals a
                ' second row and leads to the overflow exception.
                If RecReader.Read Then
                    RecReader.Close()
                    Com.Dispose()
                    Throw New TempSaveHeaderforSalesOverflowException(Condition) '#Don't change the parameter
                Else
                    RecReader.Close()
                    Com.Dispose()
                    Return
                End If
            Else
                RecReader.Close()
                Com.Dispose()
                Throw New TempSaveHeaderforSalesNotFoundException(Condition) '#Don't change the parameter
            End If

        Catch NotFoundEx As TempSaveHeaderforSalesNotFoundException

            Throw NotFoundEx
        Catch OverflowEx As TempSaveHeaderforSalesOverflowException

            Throw OverflowEx
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, _
                                          ByVal TempTrans As System.Data.IDbTransaction, _
                                          ByVal Criteria As String)
        Dim DelCommand As SqlCommand
        Try
            DelCommand = New SqlCommand

            With DelCommand
                .Connection = Tempcon
                .Transaction = TempTrans
                ' Criteria is required and appended as raw SQL, so this overload never clears the
                ' table unfiltered unless the predicate itself matches everything.
                .CommandText = "Delete From TempSaveHeaderForSales where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' The row count returned by ExecuteNonQuery is dropped, so callers cannot tell how
            ' many rows were removed.
            DelCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not DelCommand Is Nothing Then DelCommand.Dispose()
        End Try
    End Sub
#End Region

End Class
End Namespace
