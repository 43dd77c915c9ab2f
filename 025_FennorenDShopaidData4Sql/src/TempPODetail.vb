Option Strict On
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Binds the TempPODetail record to SQL Server. A shared DeleteAll empties the table or deletes
''' rows matching a WHERE fragment. The constructors set a SqlCommand and the MSSQL connection type,
''' and the condition constructor reads the single row matching Me.Condition into the field members.
''' That read throws not-found when nothing matches and overflow when more than one row does.
''' </summary>
<Serializable()> _
Public Class TempPODetail
    Inherits GenericTempPODetail
    ''' <summary>
    ''' Shadows hides any DeleteAll the base type declares. Calls written against TempPODetail reach
    ''' this SQL Server version, while calls written against the base type bind to the base member.
    ''' TempCon must be a SqlConnection.
    ''' </summary>
    Public Shared Shadows Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Int32

        Dim Command As SqlCommand
        Dim strSelect As String
        Dim rowsaffected As Int32
        Try

            Command = New SqlCommand

            With Command
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                ' Zero disables the command timeout, so the statement is never abandoned by the
                ' client for taking too long.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                ' A Nothing Criteria truncates the whole table. Any other string, even an empty
                ' one, is placed after WHERE verbatim, and an empty string leaves a bare WHERE
                ' that the server rejects.
                If Criteria Is Nothing Then
                    strSelect = "Truncate Table TempPODetail"
                Else
                    strSelect = "delete from TempPODetail where " + Criteria
                End If
                .CommandText = strSelect
                ' The DELETE branch returns the number of rows removed; TRUNCATE reports no count,
                ' so that branch yields -1.
                rowsaffected = .ExecuteNonQuery()
            End With
            Return rowsaffected
        Catch ex As Exception
            Throw ex

        Finally
            If Not (Command Is Nothing) Then
                Command.Dispose()
            End If
        End Try
    End Function

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand

        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

    End Sub


    ''' <summary>
    ''' Loading is part of construction, so a failed match surfaces as TempPODetailNotFoundException
    ''' or TempPODetailOverflowException from New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand

        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch excNF As TempPODetailNotFoundException
            Throw excNF

        Catch excO As TempPODetailOverflowException
            Throw excO

        Catch E As Exception
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' The Reader argument is ignored in favour of a fresh SELECT on Me.Connection. UPDLOCK is
    ''' added when IsLockRequired is set, keeping update locks for the transaction's life.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim strQuery As String
        Dim DReader As SqlDataReader

        Try
            If Me.IsLockRequired Then
                strQuery = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK) WHERE " + Me.Condition
            Else
                strQuery = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
            End If

            Command = New SqlCommand(strQuery, CType(Me.Connection, SqlConnection))

            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            DReader = Command.ExecuteReader
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                ' A second row means the condition was not unique. The field members already hold
                ' the first row's values when the overflow exception is thrown.
                If DReader.Read() Then
                    DReader.Close()
                    Command.Dispose()
                    Throw New TempPODetailOverflowException(Me.Condition)
                End If
                DReader.Close()
                Command.Dispose()
            Else
                DReader.Close()
                Command.Dispose()
                Throw New TempPODetailNotFoundException(Me.Condition)
            End If

        Catch excNF As TempPODetailNotFoundException
            Throw excNF

        Catch excO As TempPODetailOverflowException
            Throw excO

        Catch E As Exception
            Throw E
        Finally
            If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then
                DReader.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If

        End Try
    End Sub
End Class
