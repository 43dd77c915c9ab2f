Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' SQL Server form of GenericReportDrillDown. It adds a shared helper that reads the current
''' highest DrillDownId under an update lock.
''' </summary>
<Serializable()> Public Class ReportDrillDown
    Inherits GenericReportDrillDown

    ''' <summary>
    ''' Creates a record that is not loaded, tied to the connection and optional transaction, with
    ''' no query run.
    ''' </summary>
    Public Sub New( _
ByVal Connection As IDbConnection, _
Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single row that matches Condition. Not-found and overflow exceptions reach the
    ''' caller with their types intact.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing stands in for the reader because the override opens its own.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ExpReportDrillDownNotFound As ReportDrillDownNotFoundException
            Throw ExpReportDrillDownNotFound
        Catch ReportDrillDownOverflow As ReportDrillDownOverflowException
            Throw ReportDrillDownOverflow
        Catch Exp As Exception
            Throw Exp
        End Try
    End Sub

    ''' <summary>
    ''' Selects from Me.Table with Me.Condition, optionally under UPDLOCK, and requires exactly one
    ''' row. The base copies the first row into the fields before the check for a second row, so an
    ''' overflow leaves the object holding that first row when the exception propagates.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim CondStr As String
        Dim SelectCommand As System.Data.SqlClient.SqlCommand
        Dim DReader As System.Data.SqlClient.SqlDataReader
        Try
            ' UPDLOCK lets a later update in the same transaction proceed without another
            ' transaction's UPDLOCK read taking the same row in between.
            If Me.IsLockRequired Then
                CondStr = "SELECT * FROM " + Me.Table + _
                    " WITH (UPDLOCK) WHERE " + Me.Condition
            Else
                CondStr = "SELECT * FROM " + Me.Table + _
                    " WHERE " + Me.Condition
            End If

            SelectCommand = New System.Data.SqlClient.SqlCommand( _
            CondStr, _
            CType(Me.Connection, System.Data.SqlClient.SqlConnection))
            SelectCommand.Transaction = CType(Me.Transaction, System.Data.SqlClient.SqlTransaction)
            DReader = SelectCommand.ExecuteReader()
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                ' Any further row means Condition is not unique for this table.
                If DReader.Read() Then
                    DReader.Close()
                    SelectCommand.Dispose()
                    Throw New ReportDrillDownOverflowException(Me.Condition)
                Else
                    DReader.Close()
                    SelectCommand.Dispose()
                End If
            Else
                DReader.Close()
                SelectCommand.Dispose()
                Throw New ReportDrillDownNotFoundException(Me.Condition)
            End If

        Catch ExpReportDrillDownNotFound As ReportDrillDownNotFoundException
            Throw ExpReportDrillDownNotFound
        Catch ReportDrillDownOverflow As ReportDrillDownOverflowException
            Throw ReportDrillDownOverflow
        Catch Exp As Exception
            Throw Exp
        Finally
            ' Closes the reader only if it is still open; the normal paths above have usually
            ' closed it already.
            If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then
                DReader.Close()
            End If
            If SelectCommand IsNot Nothing Then
                SelectCommand.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the largest DrillDownId in ReportDrillDown, or 0 when the table is empty. Example:
    ''' ids 3, 8 and 12 give 12. Under UPDLOCK inside TempTrans, the rows read stay update-locked
    ''' until that transaction ends, so a second caller doing the same read in its own transaction
    ''' waits until the first commits or rolls back.
    ''' </summary>
    Public Shared Function GetLastDrillDownId(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Integer
        Dim UpDrillDownCommand As SqlCommand
        Dim bResult As Integer
        Try
            UpDrillDownCommand = New SqlCommand
            With UpDrillDownCommand
                ' TempCon is converted implicitly to SqlConnection and TempTrans to
                ' SqlTransaction; the transaction must be open on that same connection.
                .Connection = TempCon
                .Transaction = TempTrans
                ' isnull turns the NULL that Max returns on an empty table into 0.
                .CommandText = "Select isnull(Max(DrillDownId),0) from ReportDrillDown with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' The scalar Object is converted to Integer on assignment.
            bResult = UpDrillDownCommand.ExecuteScalar
            Return bResult
        Catch Exp As Exception
            Throw Exp
        End Try
    End Function

End Class
