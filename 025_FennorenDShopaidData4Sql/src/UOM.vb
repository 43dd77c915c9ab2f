Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Data.Interfaces
Imports Fennoren.DShopaid.DataExceptions
Imports System.Data.SqlClient

''' <summary>
''' Binds the generic UOM mapping to SQL Server. It provides a SqlCommand and loads one row selected
''' by a WHERE predicate.
''' </summary>
<Serializable()> Public Class UOM
    Inherits GenericUOM
#Region " Constructors "
    ''' <summary>
    ''' Attaches the connection and optional transaction without running a query.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the row during construction, or throws UOMNotFoundException or UOMOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As UOMNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As UOMOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#Region " Overrided Public Methods "
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The inline If produces the same text as the other mappings. With the lock it reads
            ' "SELECT * FROM <Table> WITH (UPDLOCK) WHERE <Condition>"; without it, "SELECT * FROM
            ' <Table> WHERE <Condition>".
            Dim StrSelect As String = "SELECT * " & _
                                      "FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " " & _
                                      "WHERE " & Condition
            Dim sqlCom As New SqlCommand(StrSelect, CType(Connection, SqlConnection))
            ' The command must join a transaction pending on the connection, or ExecuteReader
            ' throws.
            sqlCom.Transaction = CType(Transaction, SqlTransaction)
            Dim dReader As SqlDataReader = sqlCom.ExecuteReader()
            If dReader.HasRows Then
                dReader.Read()
                ' There is no Finally here, so a failure in the base mapping is caught locally.
                ' The reader is closed and the command disposed before the exception is rethrown
                ' unchanged.
                Try
                    MyBase.SetFieldValuesToFieldMembers(dReader)
                Catch
                    dReader.Close()
                    sqlCom.Dispose()
                    Throw
                End Try
                ' A second row means the predicate was not unique. The fields already reflect the
                ' first row when UOMOverflowException is thrown.
                If dReader.Read() Then
                    dReader.Close()
                    sqlCom.Dispose()
                    Throw New UOMOverflowException(Condition)
                Else
                    dReader.Close()
                    sqlCom.Dispose()
                    Exit Sub
                End If
            Else
                dReader.Close()
                sqlCom.Dispose()
                Throw New UOMNotFoundException(Condition)
            End If
        Catch NotFoundEx As UOMNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As UOMOverflowException
            Throw OverflowEx
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region
End Class
