Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.text
Imports System.Data.SqlClient

''' <summary>
''' Marked Serializable and inheriting GenericDoctor, the class adds SQL Server specifics: its
''' constructors set ActionCommand to a SqlCommand and mark the connection type as MSSQL.
''' </summary>
<Serializable()> _
Public Class Doctor
    Inherits GenericDoctor

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Reads the matching Doctor row immediately. The constructor fails with
    ''' DoctorNotFoundException or DoctorOverflowException when Condition matches zero or several
    ''' rows.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = nothing, Optional ByVal IsLockRequired as Boolean = False)
        MyBase.New(Condition, Connection , Transaction ,IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Nfe as DoctorNotFoundException
            Throw Nfe
        Catch Ofe as DoctorOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        End try
    End Sub
#Region "Implemented abstract methods"
    ''' <summary>
    ''' Ignores Reader and queries Table with Condition as a raw WHERE clause. It adds UPDLOCK when
    ''' IsLockRequired is set, so the row is held for update until the transaction ends. Fields are
    ''' filled from the first row before the check for a second row, which raises the overflow
    ''' exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlCommand
        Dim Reader1 As SqlDataReader
        Dim Sql As String
        Try
            If IsLockRequired then
               Sql = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
            End if
            Command = new SqlCommand(Sql,CType(Connection,SqlConnection))
            Command.Transaction =  CType(Transaction,SqlTransaction)
            Reader1 = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                If Reader1.Read() Then
                    Reader1.Close()
                    Command.Dispose
                    Throw(New DoctorOverflowException(Condition))
                Else
                    Reader1.Close()
                    Command.dispose
                End If
            Else
                Reader1.Close()
                Command.Dispose
                Throw(new DoctorNotFoundException(Condition))
            End If
        Catch Nfe as DoctorNotFoundException
            Throw Nfe
        Catch Ofe as DoctorOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        Finally
            ' Closes a reader left open when the base class throws. The explicit closes above
            ' already handle the normal paths.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End if
            Command.Dispose()
        End Try
    End Sub
#End Region

#Region " Possible Custom Additons In The Business Logic Layer "
    ''' <summary>
    ''' Returns the largest DoctorCode in the table, or 0 when the table is empty, because isnull
    ''' replaces the NULL that MAX yields on no rows. When Trans is given, the query runs inside it
    ''' and so sees that transaction's own uncommitted inserts.
    ''' </summary>
    Public Shared Function GetLastDoctorId(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim FetchCommand As SqlCommand
        Dim LastId As Integer
        LastId = 0
        Try
            FetchCommand = New SqlCommand()
            FetchCommand.Connection = CType(Con, SqlConnection)
            If Trans IsNot Nothing Then
                FetchCommand.Transaction = CType(Trans, SqlTransaction)
            End If
            FetchCommand.CommandText = "select isnull(Max(DoctorCode),0) as LastId from Doctor"
            FetchCommand.CommandType = Data.CommandType.Text
            FetchCommand.CommandTimeout = 0
            ' ExecuteScalar returns the single LastId value, and the isnull guard keeps it from
            ' being DBNull before CInt converts it.
            LastId = CInt(FetchCommand.ExecuteScalar())
        Catch ex As Exception
            Throw ex
        End Try
        Return LastId
    End Function
#End Region
End Class
