''' <summary>
''' Loads a single slab-commission row from SQL Server, chosen by a SQL condition, into the base
''' class's fields. The condition constructor runs the read at once and throws not-found or overflow
''' unless exactly one row matches. When IsLockRequired is set, the plain query is replaced by one
''' with an update-lock hint.
''' </summary>
<Serializable()> Public Class SlabMasterCommission
    Inherits GenericSlabMasterCommission
#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The load runs inside this constructor after the SQL Server command and connection type are
    ''' set, so construction fails on a missing or ambiguous row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch eNotFound As SlabMasterCommissionNotFoundException
            Throw eNotFound
        Catch eOverflow As SlabMasterCommissionOverflowException
            Throw eOverflow
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
#Region "Overridden Methods"

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Both variables start as Nothing so the Finally checks are well defined if the command or
        ' reader is never created.
        Dim Cmd As SqlClient.SqlCommand = Nothing
        Dim strCommandText As String
        Dim DReader As SqlClient.SqlDataReader = Nothing
        Try
            strCommandText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            ' When the lock flag is set, this line replaces the plain query built on the line
            ' above with one that adds UPDLOCK after the table name.
            If IsLockRequired Then strCommandText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Cmd = New SqlClient.SqlCommand(strCommandText, Me.Connection)
            Cmd.Transaction = Transaction
            DReader = Cmd.ExecuteReader()
            ' Zero rows leads to not-found. Otherwise the first row is loaded, and a second
            ' successful Read leads to overflow.
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                If DReader.Read Then
                    DReader.Close()
                    Cmd.Dispose()
                    Throw New SlabMasterCommissionOverflowException(Condition)
                Else
                    DReader.Close()
                    Cmd.Dispose()
                    Return
                End If
            Else
                DReader.Close()
                Cmd.Dispose()
                Throw New SlabMasterCommissionNotFoundException(Condition)
            End If
        Catch eNotFound As SlabMasterCommissionNotFoundException
            Throw eNotFound
        Catch eOverflow As SlabMasterCommissionOverflowException
            Throw eOverflow
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally closes the reader without checking IsClosed. Closing an already closed
            ' SqlDataReader has no effect, so normal paths pass through safely.
            If DReader IsNot Nothing Then DReader.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Sub

#End Region

End Class
