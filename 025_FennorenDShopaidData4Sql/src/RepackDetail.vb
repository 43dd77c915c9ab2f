Imports Fennoren.DShopaid

''' <summary>
''' SQL Server form of GenericRepackDetail. It fixes the connection type to MSSQL and replaces the
''' inherited row loader with one that runs its own SELECT against Me.Table and Me.Condition.
''' </summary>
<Serializable()> Public Class RepackDetail
    Inherits GenericRepackDetail

    ''' <summary>
    ''' Creates a record that is not loaded: no query runs, and the connection and optional
    ''' transaction are kept for later use.
    ''' </summary>
    Public Sub New( _
ByVal Connection As IDbConnection, _
Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Gives the inherited members a SQL Server command object and connection type, since the
        ' base constructor is database-neutral.
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads an existing row at once. Condition is appended after WHERE as raw SQL, so "Id = 7"
    ''' becomes "SELECT * FROM &lt;table&gt; WHERE Id = 7". The constructor throws unless exactly
    ''' one row matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ExpRepackDetailNotFound As RepackDetailNotFoundException
            Throw ExpRepackDetailNotFound
        Catch RepackDetailOverflow As RepackDetailOverflowException
            Throw RepackDetailOverflow
        Catch Exp As Exception
            Throw Exp
        End Try
    End Sub

    ''' <summary>
    ''' Enforces an exactly-one-row rule. Zero rows raise RepackDetailNotFoundException. A second
    ''' row raises RepackDetailOverflowException, but only after the base has already copied the
    ''' first row into the fields. Connection and Transaction must be SQL Server types, or the casts
    ''' throw.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim CondStr As String
        Dim SelectCommand As System.Data.SqlClient.SqlCommand = Nothing
        Dim DReader As System.Data.SqlClient.SqlDataReader = Nothing
        Try
            ' UPDLOCK keeps update locks on the rows it reads until the surrounding transaction
            ' ends, so another UPDLOCK read of the same row waits.
            If Me.IsLockRequired Then
                CondStr = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK) WHERE " + Me.Condition
            Else
                CondStr = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
            End If
            SelectCommand = New System.Data.SqlClient.SqlCommand( _
            CondStr, _
            CType(Me.Connection, System.Data.SqlClient.SqlConnection))
            SelectCommand.Transaction = CType(Me.Transaction, System.Data.SqlClient.SqlTransaction)
            DReader = SelectCommand.ExecuteReader()
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                ' A second successful Read means the condition matched more than one row.
                If DReader.Read() Then
                    DReader.Close()
                    SelectCommand.Dispose()
                    Throw New RepackDetailOverflowException(Me.Condition)
                Else
                    DReader.Close()
                    SelectCommand.Dispose()
                End If
            Else
                DReader.Close()
                SelectCommand.Dispose()
                Throw New RepackDetailNotFoundException(Me.Condition)
            End If

        Catch ExpRepackDetailNotFound As RepackDetailNotFoundException
            Throw ExpRepackDetailNotFound
        Catch RepackDetailOverflow As RepackDetailOverflowException
            Throw RepackDetailOverflow
        Catch Exp As Exception
            Throw Exp
        Finally
            ' Closes the reader only if it is still open, since the branches above may already
            ' have closed it.
            If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then
                DReader.Close()
            End If
            If SelectCommand IsNot Nothing Then
                SelectCommand.Dispose()
            End If
        End Try

    End Sub


End Class
