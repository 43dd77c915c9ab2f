Imports Fennoren.DShopaid

''' <summary>
''' SQL Server form of GenericRepackMaster. It loads its fields from one row chosen by a raw WHERE
''' condition.
''' </summary>
<Serializable()> Public Class RepackMaster
    Inherits GenericRepackMaster

    ''' <summary>
    ''' Creates a record that is not loaded, bound to the given connection and optional transaction;
    ''' no query runs.
    ''' </summary>
    Public Sub New( _
ByVal Connection As IDbConnection, _
Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Runs the load immediately. IsLockRequired is passed to the base, but the query below is
    ''' built the same way whether it is True or False.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The override runs its own query, so no reader is handed in.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ExpRepackMasterNotFound As RepackMasterNotFoundException
            Throw ExpRepackMasterNotFound
        Catch RepackMasterOverflow As RepackMasterOverflowException
            Throw RepackMasterOverflow
        Catch Exp As Exception
            Throw Exp
        End Try
    End Sub

    ''' <summary>
    ''' Reads Me.Table filtered by Me.Condition and requires exactly one match. No match gives
    ''' RepackMasterNotFoundException. More than one gives RepackMasterOverflowException, after the
    ''' first row is already in the fields. Example: a condition matching three rows fills the
    ''' fields from the first row, then throws Overflow carrying the condition text.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim CondStr As String
        Dim SelectCommand As System.Data.SqlClient.SqlCommand = Nothing
        Dim DReader As System.Data.SqlClient.SqlDataReader = Nothing
        Try
            CondStr = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
            SelectCommand = New System.Data.SqlClient.SqlCommand( _
            CondStr, _
            CType(Me.Connection, System.Data.SqlClient.SqlConnection))
            ' CType of Nothing yields Nothing, so when no transaction was given the command runs
            ' outside one.
            SelectCommand.Transaction = CType(Me.Transaction, System.Data.SqlClient.SqlTransaction)
            DReader = SelectCommand.ExecuteReader()
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                If DReader.Read() Then
                    DReader.Close()
                    SelectCommand.Dispose()
                    Throw New RepackMasterOverflowException(Me.Condition)
                Else
                    DReader.Close()
                    SelectCommand.Dispose()
                End If
            Else
                DReader.Close()
                SelectCommand.Dispose()
                Throw New RepackMasterNotFoundException(Me.Condition)
            End If

        Catch ExpRepackMasterNotFound As RepackMasterNotFoundException
            Throw ExpRepackMasterNotFound
        Catch RepackMasterOverflow As RepackMasterOverflowException
            Throw RepackMasterOverflow
        Catch Exp As Exception
            Throw Exp
        Finally
            ' Close is called even if a branch already closed the reader; closing a closed
            ' SqlDataReader has no effect.
            If Not DReader Is Nothing Then DReader.Close()
            If Not SelectCommand Is Nothing Then SelectCommand.Dispose()
        End Try

    End Sub


End Class
