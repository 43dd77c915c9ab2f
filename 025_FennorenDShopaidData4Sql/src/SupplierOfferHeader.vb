Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data
Imports System.Data

<Serializable()> _
Public Class SupplierOfferHeader
    Inherits GenericSupplierOfferHeader

    ''' <summary>
    ''' Creates an empty instance without reading the database; ActionCommand and ConnectionType are
    ''' set after the base constructor, so these SQL Server values replace any it assigned.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, _
                   Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Loads the matching record at once, so this constructor throws when Condition matches no row
    ''' or more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                   ByVal Connection As IDbConnection, _
                   Optional ByVal Transaction As IDbTransaction = Nothing, _
                   Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader.
            Call Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierOfferHeaderNotFoundException
            Throw ex
        Catch ex As SupplierOfferHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Requires exactly one row. Zero rows throw not-found. A condition matching 2 rows first hands
    ''' row 1 to the base method and then throws overflow.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim strSQL As String
        Dim Reader1 As SqlClient.SqlDataReader

        Try
            ' Condition is inserted verbatim after WHERE and must be a complete SQL predicate;
            ' UPDLOCK holds update locks on the rows read until the enclosing transaction ends.
            If IsLockRequired Then
                strSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            Cmd = New SqlClient.SqlCommand( _
                                            strSQL, _
                                            Me.Connection)
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is enrolled in it. Nothing means no transaction is used.
            Cmd.Transaction = Me.Transaction

            Reader1 = Cmd.ExecuteReader()

            If Reader1.HasRows Then

                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)

                If Reader1.Read Then

                    Reader1.Close()
                    Cmd.Dispose()

                    Throw New SupplierOfferHeaderOverflowException(Me.Condition)

                End If

                Reader1.Close()
                Cmd.Dispose()

            Else

                ' The reader is closed before throwing, since an open reader keeps the connection
                ' busy for further commands.
                Reader1.Close()
                Cmd.Dispose()

                Throw New SupplierOfferHeaderNotFoundException(Me.Condition)

            End If

        Catch ex As SupplierOfferHeaderNotFoundException
            Throw ex
        Catch ex As SupplierOfferHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Only readers that are still open are closed here, because the branches above
            ' normally close them before leaving.
            If Reader1 IsNot Nothing AndAlso Reader1.IsClosed = False Then
                Reader1.Close()
            End If

            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try

    End Sub

End Class
