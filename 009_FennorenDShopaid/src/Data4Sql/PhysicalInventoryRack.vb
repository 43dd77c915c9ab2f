Option Explicit On 
Option Strict On

Imports System.Data, System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql

Namespace Global.Fennoren.DShopaid.Data4Sql

<Serializable()> Public Class PhysicalInventoryRack
    Inherits GenericPhysicalInventoryRack

#Region " Constructors "
    ' Constructors
    ' Initialises a new instance of this type.
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' Initialise base.
        MyBase.New(Connection, Transaction)

        ' Initialise.
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

    End Sub
    ' Initialises a new instance of this type.   
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Initialise base.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Initialise.
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        ' Get data.
        Try
            ' Set field values to field members.   
            SetFieldValuesToFieldMembers(Nothing)

        Catch ObjException As PhysicalInventoryRackNotFoundException
            Throw ObjException  ' Error : PhysicalInventoryRack was not found.

        Catch ObjException As PhysicalInventoryRackOverflowException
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
            Dim CmdReader As SqlDataReader
            Dim Command As SqlCommand

            ' Initialise.
            CmdText = "SELECT * FROM " & Table & " WHERE " & Condition

            ' Get reader for datarow.
            Command = New SqlCommand(CmdText, CType(Connection, SqlConnection))
            Command.Transaction = CType(Transaction, SqlTransaction)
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
                    Command.Dispose()

                    ' Throw overflow error.
                    Throw New PhysicalInventoryRackOverflowException(Condition)

                End If

                ' Close reader.
                CmdReader.Close()
                Command.Dispose()

            Else
                ' Close reader.
                CmdReader.Close()
                Command.Dispose()

                ' Throw not found exception.
                Throw New PhysicalInventoryRackNotFoundException(Condition)

            End If

        Catch ObjException As PhysicalInventoryRackNotFoundException
            Throw ObjException  ' Error : PhysicalInventoryRack was not found.

        Catch ObjException As PhysicalInventoryRackOverflowException
            Throw ObjException  ' Error : Correct key provided but resulted in more than one record.

        Catch ObjException As Exception
            Throw ObjException

        End Try

    End Sub
#End Region

End Class

End Namespace
