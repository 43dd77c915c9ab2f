#If SqlClient = True Then
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' SQL Server form of GenericEporterSetting, plus a shared helper that reports whether a table has
''' rows.
''' </summary>
<Serializable()> _
Public Class EporterSetting
    Inherits GenericEporterSetting


#Region "-----Constructors-----"

    ''' <summary>
    ''' Sets the SqlCommand and the MSSQL connection type without reading any row.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Runs the single-row load before returning; construction fails when Condition matches no row
    ''' or several rows.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The override disregards its argument and queries the database itself.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As EporterSettingNotFoundException
            Throw ex
        Catch ex1 As EporterSettingOverflowException
            Throw ex1
        Catch ex2 As Exception
            Throw ex2
        End Try

    End Sub
#End Region


#Region "-----Subroutines-----"
    ''' <summary>
    ''' Queries Me.Table with Me.Condition as the WHERE clause, opening and closing its own reader
    ''' on the shared connection and transaction.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Sql As String
        Dim Comm As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader

        Try
            If Me.IsLockRequired Then
                Sql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                Sql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            Comm = New SqlClient.SqlCommand(Sql, Me.Connection)
            Comm.Transaction = Me.Transaction
            DR = Comm.ExecuteReader

            ' 0 rows raise EporterSettingNotFoundException; 1 row fills the fields and returns;
            ' more than 1 row raises EporterSettingOverflowException after the first row has been
            ' copied.
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    Comm.Dispose()
                    Throw New Fennoren.DShopaid.EporterSettingOverflowException(Me.Condition)
                Else
                    DR.Close()
                    Comm.Dispose()
                    Exit Sub
                End If
            Else
                DR.Close()
                Comm.Dispose()
                Throw New Fennoren.DShopaid.EporterSettingNotFoundException(Me.Condition)
            End If

        Catch ex As Fennoren.DShopaid.EporterSettingNotFoundException
            Throw ex
        Catch ex1 As Fennoren.DShopaid.EporterSettingOverflowException
            Throw ex1
        Catch ex2 As System.Exception
            Throw ex2
        Finally
            ' The null checks cover failures before assignment, and IsClosed avoids closing a
            ' reader that a branch has already closed.
            If DR IsNot Nothing AndAlso DR.IsClosed = False Then DR.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when the named table contains at least one row. An empty table gives
    ''' False, while a table that does not exist makes the query throw instead of returning False.
    ''' </summary>
    Public Shared Function IsExist(ByVal tablename As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim comm As SqlCommand
        Dim cnt As Int32
        Dim SQLstring As String

        Try
            SQLstring = "select count(*) from " & tablename
            comm = New SqlCommand
            With comm
                .Connection = TempCon
                ' The transaction is attached only when one is given, so the count can run inside
                ' the caller's transaction.
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = SQLstring
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the count wait without limit.
                .CommandTimeout = 0
            End With

            ' COUNT(*) comes back as an Object and is converted implicitly to Int32. For example,
            ' 3 rows give 3 and True, while 0 rows give False.
            cnt = comm.ExecuteScalar
            If cnt > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function


End Class

#End If
