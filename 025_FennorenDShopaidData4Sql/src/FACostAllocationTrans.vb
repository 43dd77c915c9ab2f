Imports Fennoren.DShopaid.Data.GenericData
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren.DShopaid.Data4Sql.SqlConversions

''' <summary>
''' Maps GenericFACostAllocationTrans onto SQL Server. The condition constructor loads one row,
''' optionally under an update lock. A shared helper reports the highest CostAllocationId inside the
''' caller's transaction.
''' </summary>
<Serializable()> _
Public Class FACostAllocationTrans
    Inherits Fennoren.DShopaid.GenericFACostAllocationTrans

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Creates an unloaded object. It assigns a SqlCommand and the MSSQL connection type to the
        ' base.
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Condition">SQL condition without WHERE clause. Ex. RegNoAlpha = 'A001'</param>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The constructor loads at once. Nothing is passed because the override builds its own
            ' reader, and every caught exception is rethrown unchanged.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As FACostAllocationTransNotFoundException
            Throw ex
        Catch ex As FACostAllocationTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try
            Dim sqlQuery As String

            ' The If operator places " WITH (UPDLOCK)" between the table and WHERE only when
            ' IsLockRequired is set. With it set, the text becomes "SELECT * FROM <Table> WITH
            ' (UPDLOCK) WHERE <Condition>", and Condition goes in verbatim.
            sqlQuery = "SELECT * FROM " + Table + If(IsLockRequired, " WITH (UPDLOCK)", "") + " WHERE " + Condition
            Dim actionCommand As New SqlClient.SqlCommand(sqlQuery, Connection)
            ' Attaching the transaction is required for the command to run on a connection that
            ' has a pending transaction.
            actionCommand.Transaction = Transaction

            Dim oDR As SqlDataReader

            oDR = actionCommand.ExecuteReader
            If oDR.HasRows Then
                oDR.Read()
                MyBase.SetFieldValuesToFieldMembers(oDR)
                ' The load accepts exactly one row. Zero rows raise the not-found exception, and a
                ' second row raises the overflow exception after the first row's values are set.
                If oDR.Read Then
                    oDR.Close()
                    actionCommand.Dispose()

                    Throw New FACostAllocationTransOverflowException(Condition)
                End If

                oDR.Close()
                actionCommand.Dispose()

            Else
                oDR.Close()
                actionCommand.Dispose()

                Throw New FACostAllocationTransNotFoundException(Condition)
            End If
        Catch ex As FACostAllocationTransNotFoundException
            Throw ex
        Catch ex As FACostAllocationTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' This is Shared, so it works only with the connection and transaction passed in. It returns
    ''' the largest CostAllocationId, or 0 when the table is empty.
    ''' </summary>
    Public Shared Function GetLastCostAllocationCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim actionCommand As SqlClient.SqlCommand
        Dim LastCode As Integer
        Dim oDR As SqlDataReader

        Try
            actionCommand = New SqlClient.SqlCommand
            With actionCommand
                .Connection = TempCon
                .Transaction = TempTrans
                ' UPDLOCK holds update locks from this read until TempTrans ends. A second
                ' transaction running the same query therefore waits rather than reading the same
                ' maximum at the same time.
                .CommandText = "Select Max(CostAllocationId) from FACostAllocationTrans with (updlock)"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the command wait without limit, including while it is
                ' blocked by another transaction's lock.
                .CommandTimeout = 0
            End With

            oDR = actionCommand.ExecuteReader
            If oDR.Read Then
                ' MAX over no rows returns a single NULL, so LastCode keeps its default of 0.
                ' Stored ids 3 and 7 give 7. CInt throws when the value exceeds the Integer range,
                ' even though the result is widened to Long.
                If Not IsDBNull(oDR.Item(0)) Then
                    LastCode = CInt(oDR.Item(0))
                End If
            End If
            oDR.Close()

            Return CLng(LastCode)
        Catch ex As Exception
            Throw ex
        Finally
            If oDR IsNot Nothing AndAlso Not oDR.IsClosed Then
                oDR.Close()
            End If
            If actionCommand IsNot Nothing Then
                actionCommand.Dispose()
            End If
        End Try

    End Function


End Class
