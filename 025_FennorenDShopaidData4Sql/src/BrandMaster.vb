Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.DataExceptions

''' <summary>
''' SQL Server variant of GenericBrandMaster: the condition constructor loads the one row its
''' condition selects into the inherited field members as part of construction.
''' </summary>
<Serializable()> _
Public Class BrandMaster
    Inherits GenericBrandMaster

#Region " Constructors "

    ' To create a new record
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ' To retrieve / update / delete an existing record
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override below ignores its Reader argument and runs its own query. If zero rows
            ' or several rows match, construction fails with the not-found or overflow exception.
            SetFieldValuesToFieldMembers(Nothing)
        Catch BNFE As BrandMasterNotFoundException
            Throw BNFE
        Catch BOE As BrandMasterOverflowException
            Throw BOE
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

#End Region

#Region " Data Access Methods "

    ''' <summary>
    ''' Condition is inserted as a raw WHERE fragment. Without a lock, Condition "Id = 5" gives
    ''' SELECT * FROM &lt;table&gt; WHERE Id = 5. The local ActionCommand hides the inherited field,
    ''' which this method leaves unchanged.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Create Command Object
        Dim ActionCommand As SqlCommand
        Dim SQLStatement As String
        Dim Reader1 As SqlDataReader
        Try
            If Me.IsLockRequired Then
                ' UPDLOCK makes SQL Server take update locks on the rows read. Inside a
                ' transaction these locks are held until it ends, so a second locking read of the
                ' same row waits.
                SQLStatement = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                SQLStatement = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            ActionCommand = New SqlCommand(SQLStatement, Connection)
            ' SqlClient will not execute a command on a connection that has an open local
            ' transaction unless the command carries that transaction.
            ActionCommand.Transaction = Me.Transaction
            Reader1 = ActionCommand.ExecuteReader()

            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second successful Read means several rows matched. The fields already hold the
                ' first row when the overflow exception is thrown.
                If Reader1.Read() Then
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw New BrandMasterOverflowException(Me.Condition)
                End If
                Reader1.Close()
                ActionCommand.Dispose()
            Else
                Reader1.Close()
                ActionCommand.Dispose()
                Throw New BrandMasterNotFoundException(Me.Condition)
            End If
        Catch BNFE As BrandMasterNotFoundException
            Throw BNFE
        Catch BOE As BrandMasterOverflowException
            Throw BOE
        Catch Ex As Exception
            Throw Ex
        Finally
            ' Also runs when something fails after ExecuteReader, such as the base mapping.
            ' Without MARS, an open reader blocks any further command on the connection.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then Reader1.Close()
            If ActionCommand IsNot Nothing Then ActionCommand.Dispose()
        End Try
    End Sub

#End Region
End Class
