Option Strict On
Imports System.Data.SqlClient
''' <summary>
''' Adapts the TempPOHeader record to SQL Server. The constructors give it a SqlCommand action
''' command and the MSSQL connection type. The condition constructor then loads the record by
''' selecting from Me.Table with Me.Condition as the WHERE text and passing the first row to the
''' base class. It insists on exactly one matching row.
''' </summary>
<Serializable()>
Public Class TempPOHeader
    Inherits GenericTempPOHeader
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand

        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' New itself performs the load and fails with TempPOHeaderNotFoundException or
    ''' TempPOHeaderOverflowException when the condition does not pick out a single row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand

        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch excNF As TempPOHeaderNotFoundException
            Throw excNF

        Catch excO As TempPOHeaderOverflowException
            Throw excO

        Catch E As Exception
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' Reader is not used. The casts require a SqlConnection and a SqlTransaction or Nothing. With
    ''' IsLockRequired, UPDLOCK holds update locks on the matched row until the transaction ends.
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
            ' Zero rows raise the not-found exception. Otherwise the first row fills the fields,
            ' and a further row then raises the overflow exception on an already filled object.
            If DReader.HasRows Then

                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                If DReader.Read() Then
                    DReader.Close()
                    Command.Dispose()
                    Throw New TempPOHeaderOverflowException(Me.Condition)
                End If
                DReader.Close()
                Command.Dispose()
            Else
                DReader.Close()
                Command.Dispose()
                Throw New TempPOHeaderNotFoundException(Me.Condition)
            End If

        Catch excNF As TempPOHeaderNotFoundException
            Throw excNF

        Catch excO As TempPOHeaderOverflowException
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
