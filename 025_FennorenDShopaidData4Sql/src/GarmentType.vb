Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data
Imports Fennoren


''' <summary>
''' SQL Server binding of GenericGarmentType. The constructors install a SqlCommand as ActionCommand
''' and set ConnectionType to MSSQL, and the override loads one row chosen by a SQL condition.
''' </summary>
<Serializable()> _
Public Class GarmentType
    Inherits GenericGarmentType

#Region " Constructors "
    ''' <summary>
    ''' Builds an unloaded instance; no query runs.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the row selected by Condition right away. It throws GarmentTypeNotFoundException on
    ''' zero matches and GarmentTypeOverflowException on more than one match.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores its Reader argument, so Nothing is enough here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch expGarmentTypeNotFound As GarmentTypeNotFoundException
            Throw expGarmentTypeNotFound
        Catch expGarmentTypeOverflow As GarmentTypeOverflowException
            Throw expGarmentTypeOverflow
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
#End Region

#Region " Methods "

#Region " M - SetFieldValuesToFieldMembers "

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SelectCommand As SqlCommand
        Dim SelectStatement As String
        Dim DBReader As SqlDataReader
        Try
            ' The inline If adds UPDLOCK only when IsLockRequired, and those locks are held until
            ' the transaction ends. Condition is inserted as written as the WHERE expression.
            SelectStatement = "SELECT * FROM " & MyBase.Table & If(MyBase.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition
            SelectCommand = New SqlCommand(SelectStatement, CType(MyBase.Connection, SqlConnection))
            ' Enlists the read in the base transaction, which SqlClient requires when one is
            ' pending on the connection.
            SelectCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
            DBReader = SelectCommand.ExecuteReader()
            If DBReader.HasRows Then
                DBReader.Read()
                ' The base class copies the row the reader is positioned on into the field
                ' members.
                MyBase.SetFieldValuesToFieldMembers(DBReader)
                ' A successful second Read means the condition is not unique; this is reported as
                ' overflow after the first row has been copied.
                If DBReader.Read = True Then
                    DBReader.Close()
                    SelectCommand.Dispose()
                    Throw New GarmentTypeOverflowException(MyBase.Condition)
                End If
                DBReader.Close()
                SelectCommand.Dispose()
            Else
                DBReader.Close()
                SelectCommand.Dispose()
                Throw New GarmentTypeNotFoundException(MyBase.Condition)
            End If
        Catch expGarmentTypeNotFound As GarmentTypeNotFoundException
            Throw expGarmentTypeNotFound
        Catch expGarmentTypeOverflow As GarmentTypeOverflowException
            Throw expGarmentTypeOverflow
        Catch exp As Exception
            Throw exp
        Finally
            ' Cleans up when an exception left the reader open or the command not yet disposed.
            If DBReader IsNot Nothing AndAlso Not DBReader.IsClosed Then DBReader.Close()
            If SelectCommand IsNot Nothing Then SelectCommand.Dispose()
        End Try
    End Sub
#End Region

#End Region

End Class
