Imports Fennoren.DShopaid.Data4Generic
Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server form of GenericFAGroup: it loads one group row by condition and can report the
    ''' highest existing group id.
    ''' </summary>
    <System.Serializable()> _
    Public Class FAGroup
        Inherits GenericFAGroup

#Region "SubNew"
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.SqlClientConnection
        End Sub

        ''' <summary>
        ''' Loads the matching row during construction, so a caller gets either a filled object or
        ''' FAGroupNotFoundException or FAGroupOverflowException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.SqlClientConnection
            Try
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch e1 As FAGroupNotFoundException
                Throw e1
            Catch e2 As FAGroupOverflowException
                Throw e2
            Catch e As Exception
                Throw e
            End Try
        End Sub
#End Region

#Region "Function for Assignning values"
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' The condition text is added to the query as it stands, so it must be valid SQL
                ' for the WHERE clause.
                Dim commandText As String = "SELECT * FROM " & Me.Table & " WHERE " & Condition
                Dim salComm As SqlCommand = New SqlCommand(commandText, Me.Connection)
                ' The command joins the object's transaction, because SqlClient does not run a
                ' command outside a transaction that is pending on its connection.
                salComm.Transaction = Me.Transaction
                Dim dR As SqlDataReader = salComm.ExecuteReader()
                If dR.HasRows Then
                    ' The first Read and the base copy share this guard, so if either fails, the
                    ' reader is closed and the command disposed before the original error goes on.
                    Try
                        dR.Read()
                        MyBase.SetFieldValuesToFieldMembers(DirectCast(dR, IDataReader))
                    Catch
                        dR.Close()
                        salComm.Dispose()
                        Throw
                    End Try
                    ' Exactly one row is allowed; a second row gives FAGroupOverflowException
                    ' after the fields were already copied from the first.
                    If dR.Read() Then
                        dR.Close()
                        salComm.Dispose()
                        Throw New FAGroupOverflowException(Condition)
                    Else
                        dR.Close()
                        salComm.Dispose()
                    End If
                Else
                    dR.Close()
                    salComm.Dispose()
                    Throw New FAGroupNotFoundException(Condition)
                End If
            Catch e1 As FAGroupNotFoundException
                Throw e1
            Catch e2 As FAGroupOverflowException
                Throw e2
            Catch e As Exception
                Throw e
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Returns the highest Groupid now in Fagroups, or 0 when the table is empty; it does not
        ''' add one to get the next code.
        ''' </summary>
        Public Shared Function GetLastGroupCode(ByVal TempCon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction) As Long
            Try
                Dim salComm As New SqlCommand
                With salComm
                    .Connection = TempCon
                    .Transaction = TempTrans
                    ' UPDLOCK holds update locks on what it reads until TempTrans ends, so a
                    ' second caller running the same query in another transaction waits; with no
                    ' transaction, the locks last only for this statement.
                    .CommandText = "Select Max(Groupid) from Fagroups with (updlock)"
                    .CommandType = CommandType.Text
                    ' Nothing converts to 0, which SqlCommand treats as no time limit.
                    .CommandTimeout = Nothing
                End With

                Dim salDr As SqlDataReader
                salDr = salComm.ExecuteReader()
                Dim inti As Integer

                If salDr.Read Then
                    ' MAX over an empty table still returns one row holding NULL, so inti stays 0;
                    ' with ids 3, 8 and 5 it becomes 8.
                    If Not IsDBNull(salDr(0)) Then inti = salDr(0)
                End If
                salDr.Close()

                ' The Integer is widened to Long on return.
                Return inti
            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class
End Namespace
