''' <summary>
''' Reads one size-master row, chosen by a caller-supplied SQL condition, from SQL Server and hands
''' it to the base class for loading. The condition constructor runs this read at construction, so
''' an object exists only if exactly one row matched; otherwise a not-found or overflow exception is
''' raised. The query carries no lock hint.
''' </summary>
<Serializable()> Public Class SizeMaster
    Inherits GenericSizeMaster
#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The condition becomes the raw WHERE clause of the load query run below. An open Connection
    ''' is therefore required before construction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch eNotFound As SizeMasterNotFoundException
            Throw eNotFound
        Catch eOverflow As SizeMasterOverflowException
            Throw eOverflow
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
#Region "Overridden Methods"

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Cmd As SqlClient.SqlCommand
        Dim strCommandText As String
        Dim DReader As SqlClient.SqlDataReader
        Try
            ' The query never carries UPDLOCK, so the lock flag passed to the constructor has no
            ' effect on this read.
            strCommandText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Cmd = New SqlClient.SqlCommand(strCommandText, Me.Connection)
            Cmd.Transaction = Transaction
            DReader = Cmd.ExecuteReader()
            ' The row count decides the outcome. With 0 rows, not-found is thrown. With 1 row, the
            ' row is loaded and the method returns. With 2 or more rows, the first row is loaded
            ' and then overflow is thrown.
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                If DReader.Read Then
                    DReader.Close()
                    Cmd.Dispose()
                    Throw New SizeMasterOverflowException(Condition)
                Else
                    DReader.Close()
                    Cmd.Dispose()
                    Return
                End If
            Else
                DReader.Close()
                Cmd.Dispose()
                Throw New SizeMasterNotFoundException(Condition)
            End If
        Catch eNotFound As SizeMasterNotFoundException
            Throw eNotFound
        Catch eOverflow As SizeMasterOverflowException
            Throw eOverflow
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally releases the reader and command on paths where an exception interrupts the
            ' explicit cleanup. The IsClosed check skips a reader that was already closed.
            If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then DReader.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Sub

#End Region

End Class
