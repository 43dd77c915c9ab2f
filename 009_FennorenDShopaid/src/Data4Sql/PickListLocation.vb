Option Explicit On 
Option Strict On

Imports System.Data, System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql

Namespace Global.Fennoren.DShopaid.Data4Sql

''' <summary>
''' Gives GenericPickListLocation a SQL Server implementation. It supplies a SqlCommand as
''' ActionCommand and marks the connection type as MSSQL. It also overrides the row loader so that a
''' record is read through SqlClient. The shared members run table-wide deletes, updates and queries
''' on whatever connection the caller passes in.
''' </summary>
<Serializable()> Public Class PickListLocation
    Inherits GenericPickListLocation

#Region " Constructors "
    ' Constructors
    ' Initialises a new instance of this type.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' Initialise base.
        MyBase.New(Connection, Transaction)

        ' Initialise.
        ActionCommand = New SqlCommand
        ' Both members are set after MyBase.New, so the base constructor has already run before
        ' they hold the SqlClient values.
        ConnectionType = DBConnectionType.MSSQL

    End Sub
    ' Initialises a new instance of this type.   
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Initialise base.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Initialise.
        ActionCommand = New SqlCommand
        ' These are set before SetFieldValuesToFieldMembers is called below, so the command and
        ' connection type are in place when the row is loaded.
        ConnectionType = DBConnectionType.MSSQL

        ' Get data.
        Try
            ' Set field values to field members.   
            SetFieldValuesToFieldMembers(Nothing)

        Catch ObjException As PickListLocationNotFoundException
            ' The record is rethrown as is, so the caller can tell "no row matched Condition"
            ' apart from "several rows matched".
            Throw ObjException  ' Error : PickListLocation was not found.

        Catch ObjException As PickListLocationOverflowException
            ' Condition is expected to select exactly one row; two or more matching rows end up
            ' here.
            Throw ObjException  ' Error : Correct primary key provided but resulted in more than one record.

        Catch ObjException As Exception
            Throw ObjException

        End Try

    End Sub
#End Region

#Region " Generated routines "
    ' Logic to populate the fields of this record with their equivalent Database values.
    ' This record data will be retrieved if a   
    ' row matching Condition found other wise error.
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Get data.
        Try
            ' Locals.
            Dim CmdText As String
            ' The constructor can pass Nothing because this override opens its own reader and
            ' never uses the Reader argument.
            Dim CmdReader As SqlDataReader
            ' Condition is inserted as raw SQL text. For example, Condition "Code=5" produces
            ' SELECT * FROM <Table> WHERE Code=5.
            Dim Command As SqlCommand

            ' Initialise.
            CmdText = "SELECT * FROM " & Table & " WHERE " & Condition

            ' Get reader for datarow.
            Command = New SqlCommand(CmdText, CType(Connection, SqlConnection))
            ' Casting Nothing gives Nothing, so with no transaction the query runs outside one.
            ' When a transaction is open on the connection, SqlClient needs it set on the command.
            Command.Transaction = CType(Transaction, SqlTransaction)
            ' Only the first row is copied into the fields; the second Read below is used only to
            ' detect a duplicate match.
            CmdReader = Command.ExecuteReader

            ' If row was present.
            If CmdReader.HasRows Then

                ' If can move to first row.
                CmdReader.Read()

                ' Set field values to field members.
                MyBase.SetFieldValuesToFieldMembers(CmdReader)

                ' If can move to another row.
                If CmdReader.Read Then
                    ' Close reader.
                    CmdReader.Close()
                    ' The reader is closed on every exit path, including before each throw,
                    ' because an open reader keeps the connection busy for other commands.
                    Command.Dispose()

                    ' Throw overflow error.
                    Throw New PickListLocationOverflowException(Condition)

                End If

                ' Close reader.
                CmdReader.Close()
                ' Exactly one row matched, so the method returns normally with the fields filled
                ' by the base.
                Command.Dispose()

            Else
                ' Close reader.
                CmdReader.Close()
                ' No row matched, so the not-found exception carries the Condition text that
                ' failed.
                Command.Dispose()

                ' Throw not found exception.
                Throw New PickListLocationNotFoundException(Condition)

            End If

        Catch ObjException As PickListLocationNotFoundException
            ' These handlers pass the two exceptions raised above on to the constructor's matching
            ' handlers.
            Throw ObjException  ' Error : PickListLocation was not found.

        Catch ObjException As PickListLocationOverflowException
            Throw ObjException  ' Error : Correct key provided but resulted in more than one record.

        Catch ObjException As Exception
            Throw ObjException

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Deletes rows from PickListLocation. With Criteria Nothing every row is removed. Otherwise
    ''' Criteria is appended as raw SQL; for example, "LocationId=3" gives Delete From
    ''' PickListLocation  where LocationId=3.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, _
                Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, _
                Optional ByVal Criteria As String = Nothing)
        Try
            Dim TempCommand As New System.Data.SqlClient.SqlCommand
            With TempCommand
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                ' A timeout of 0 means no time limit, so a large delete runs until it completes.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                If TempTrans IsNot Nothing Then .Transaction = CType(TempTrans, SqlTransaction)

                Dim StrQuery As String = "Delete From PickListLocation "
                If Criteria IsNot Nothing Then
                    StrQuery += " where " + Criteria
                End If

                .CommandText = StrQuery

            End With
            TempCommand.ExecuteNonQuery()
            TempCommand.Dispose()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds a DataSet of divisions ordered for pick lists. The query is built only when
    ''' PickListOrder is 0. DefLoc stands in for a missing LocationId: with DefLoc 7, a division
    ''' with a NULL LocationId is listed and sorted as location '7'.
    ''' </summary>
    Public Shared Function GetPickListLocationOrder(ByVal DefLoc As Integer, ByVal LocAssign As Short, ByVal PickListOrder As Short, ByVal TempCon As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As DataSet
        Dim TempAdapt As SqlDataAdapter
        Try
            Dim TempCommand As New SqlCommand
            With TempCommand
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                If Trans IsNot Nothing Then .Transaction = CType(Trans, SqlTransaction)
                .CommandType = CommandType.Text
                .CommandTimeout = 0

                Dim StrQuery As String
                If PickListOrder = 0 Then
                    ' MasterMode is a constant column with the value 1 on every returned row.
                    StrQuery = "select 1 as MasterMode,DivisionCode,isnull(LocationId,'" & CStr(DefLoc) & "') as LocationId"
                    StrQuery &= " from Divisions"
                    StrQuery &= " order by isnull(LocationId,'" & CStr(DefLoc) & "'),"
                    ' LocAssign is written into the SQL as a number. With 0 the CASE reads "case
                    ' when 0=0", so every row sorts on '1' and rack order is ignored. Any other
                    ' value sorts divisions within a location by RackCode.
                    StrQuery &= " (case when " & LocAssign & "=0 then " & " '1' else RackCode end)"
                End If

                .CommandText = StrQuery
            End With
            TempAdapt = New SqlDataAdapter
            TempAdapt.SelectCommand = TempCommand
            Dim ds As DataSet = New DataSet
            ' Fill adds one result table to the new DataSet and opens and closes the connection
            ' itself if it is not already open.
            TempAdapt.Fill(ds)
            Return ds

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies into each PickListLocation row the RackCode of the DivisionLocationLink row whose
    ''' DivisionCode equals Code and whose LocationId matches. There is no WHERE, so every row is
    ''' updated. A row with no link gets NULL, and more than one link makes SQL Server reject the
    ''' statement.
    ''' </summary>
    Public Shared Sub UpdateDivsionsRack(ByVal Tempcon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Try
            Dim TempCommand As New System.Data.SqlClient.SqlCommand
            With TempCommand
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                If TempTrans IsNot Nothing Then .Transaction = CType(TempTrans, SqlTransaction)

                Dim StrQuery As String = "Update PickListLocation set PickListLocation.RackCode=" & _
                "(Select DivisionLocationLink.RackCode from DivisionLocationLink" & _
                " where DivisionLocationLink.DivisionCode=PickListLocation.Code" & _
                " and DivisionLocationLink.LocationId=PickListLocation.LocationId)"

                .CommandText = StrQuery
            End With
            TempCommand.ExecuteNonQuery()
            TempCommand.Dispose()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the active locations that have at least one division. DISTINCT lists a location with
    ''' several divisions only once.
    ''' </summary>
    Public Shared Function GetAllPickListLocation(ByVal TempCon As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As DataSet
        Dim TempAdapt As SqlDataAdapter
        Try
            Dim TempCommand As New SqlCommand
            With TempCommand
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                If Trans IsNot Nothing Then .Transaction = CType(Trans, SqlTransaction)
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' The inner join drops locations with no division, and isActive=1 drops inactive
                ' ones.
                Dim StrQuery As String = "select distinct Location.LocationId from Location inner join Divisions on Divisions.LocationId=Location.LocationId  where Location.isActive=1"
                .CommandText = StrQuery
            End With
            TempAdapt = New SqlDataAdapter
            TempAdapt.SelectCommand = TempCommand
            Dim ds As DataSet = New DataSet
            TempAdapt.Fill(ds)
            Return ds

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

End Namespace
