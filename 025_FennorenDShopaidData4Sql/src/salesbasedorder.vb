Imports Fennoren.DShopaid.Exceptions

''' <summary>
''' Loads exactly one sales-based order record from SQL Server into the inherited field members when
''' built with a condition. The override selects every column from Table using the raw Condition and
''' copies the first row through the base class. It throws salesbasedorderNotFoundException for no
''' rows, or salesbasedorderOverflowException when a second row exists.
''' </summary>
<Serializable()> _
Public Class salesbasedorder
    Inherits Genericsalesbasedorder

    'Begin ..Constructor.....
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Construction reads the database at once, so New itself throws when the condition matches no
    ''' row or several rows.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores this Nothing argument and opens its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As salesbasedorderNotFoundException
            Throw ex
        Catch ex As salesbasedorderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'End ..Constructor.....

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Dim dr As SqlClient.SqlDataReader
        Try

            ' No UPDLOCK hint is added here, whatever IsLockRequired value was passed to the
            ' constructor.
            CommText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition

            command = New SqlClient.SqlCommand(CommText, CType(Me.Connection, SqlClient.SqlConnection))
            command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            dr = command.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)
                ' This check runs after the base copy, so on overflow the fields already hold the
                ' first row's values.
                If dr.Read() Then
                    dr.Close()
                    command.Dispose()
                    Throw New salesbasedorderOverflowException(Me.Condition)
                Else
                    dr.Close()
                    command.Dispose()
                End If
            Else
                dr.Close()
                command.Dispose()
                Throw New salesbasedorderNotFoundException(Me.Condition)
            End If
        Catch ex As salesbasedorderNotFoundException
            Throw ex
        Catch ex As salesbasedorderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            command.Dispose()
        End Try
    End Sub
    '   End of salesbasedorder

End Class
