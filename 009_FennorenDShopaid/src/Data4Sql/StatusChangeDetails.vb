Namespace Data4Sql
''' <summary>
''' Adapts GenericStatusChangeDetails to SQL Server; unlike a plain loader, it also releases the
''' reader and command when the base field mapping fails partway through.
''' </summary>
<Serializable()>Public Class StatusChangeDetails
	Inherits GenericStatusChangeDetails

#Region "Constructors"

	''' <summary>
	''' No database access here; the instance is only prepared for SqlClient.
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
	End Sub 'New

    ''' <summary>
    ''' Looks up the record for Condition immediately and lets NotFound, Overflow or data errors
    ''' propagate to the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StatusChangeDetailsNotFoundException
            Throw ex
        Catch ex As StatusChangeDetailsOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub 'New

#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Comm As System.Data.SqlClient.SqlCommand
            ' Produces SELECT * FROM <Table> WHERE <Condition>, with Condition used exactly as
            ' supplied.
            Dim StrSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New System.Data.SqlClient.SqlCommand(StrSql, CType(Connection, System.Data.SqlClient.SqlConnection))
            Comm.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            Dim Rdr As System.Data.SqlClient.SqlDataReader = Comm.ExecuteReader()
            ' An empty result skips straight to StatusChangeDetailsNotFoundException.
            If Rdr.HasRows Then
                Rdr.Read()
                ' The inner Try closes the reader and disposes the command if the base mapping
                ' throws, for example on a column it cannot convert, and then rethrows the same
                ' exception; without it the open reader would keep the connection busy.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Rdr)
                Catch
                    Rdr.Close()
                    Comm.Dispose()
                    Throw
                End Try
                ' A second row after a successful mapping means the Condition matched more than
                ' one record.
                If Rdr.Read() Then
                    Rdr.Close()
                    Comm.Dispose()
                    Throw New StatusChangeDetailsOverflowException(Condition)
                End If
                Rdr.Close()
                Comm.Dispose()
                Exit Sub
            End If
            Rdr.Close()
            Comm.Dispose()
            Throw New StatusChangeDetailsNotFoundException(Condition)
        Catch ex As StatusChangeDetailsNotFoundException
            Throw ex
        Catch ex As StatusChangeDetailsOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class 'StatusChangeDetails
End Namespace
