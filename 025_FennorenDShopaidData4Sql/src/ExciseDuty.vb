''' <summary>
''' Reads one excise duty row from SQL Server by a caller-supplied condition. Both constructors
''' equip the base with a SqlCommand as ActionCommand and the MSSQL connection type, and the
''' Condition constructor performs the read immediately. The read uses a plain SELECT without a lock
''' hint, whatever IsLockRequired holds. It copies the single match into the base members. No match
''' raises ExciseDutyNotFoundException, and more than one raises ExciseDutyOverflowException.
''' </summary>
<Serializable()> Public Class ExciseDuty
    Inherits GenericExciseDuty

#Region "Constructors"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Passing Nothing is fine because the override opens its own reader from Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As ExciseDutyNotFoundException
            Throw ex1
        Catch ex2 As ExciseDutyOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Comm As SqlClient.SqlCommand
        Dim SQL As String
        Dim Reader2 As SqlClient.SqlDataReader
        Try
            SQL = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New SqlClient.SqlCommand(SQL, Connection)
            Comm.Transaction = Transaction
            Reader2 = Comm.ExecuteReader

            If Reader2.HasRows Then
                Reader2.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader2)
                ' The check for a second row comes after the base copy, so the members are already
                ' filled when ExciseDutyOverflowException is thrown.
                If Reader2.Read() Then
                    Reader2.Close()
                    Comm.Dispose()
                    Throw New ExciseDutyOverflowException(Condition)
                End If

                Reader2.Close()
                Comm.Dispose()
            Else
                Reader2.Close()
                Comm.Dispose()
                Throw New ExciseDutyNotFoundException(Condition)
            End If
        Catch ex1 As ExciseDutyNotFoundException
            Throw ex1
        Catch ex2 As ExciseDutyOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            If Reader2 IsNot Nothing AndAlso Reader2.IsClosed = False Then Reader2.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try
    End Sub


End Class
