#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data
Imports Fennoren.DShopaid.Data
Imports Fennoren.Data

#End Region

<Serializable()> _
Public Class PickListProductLocation

    Inherits GenericPickListProductLocation

#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Reads the record matching Condition as soon as the object is built, so a caller gets either
    ''' a populated instance or an exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL


        Try

            SetFieldValuesToFieldMembers(Nothing)

        Catch crNF As PickListProductLocationNotFoundException

            Throw crNF

        Catch crO As PickListProductLocationOverflowException

            Throw crO


        Catch ex As Exception

            Throw ex


        End Try


    End Sub


#End Region


#Region "Methods"


#Region "RetrieveRecord"


    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)


        Dim ObjCommand As SqlCommand
        Dim queryString As String


        Dim ObjReader As SqlDataReader

        Try


            If (Me.IsLockRequired) Then

                queryString = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition

            Else

                queryString = "SELECT * FROM " & Table & " WHERE " & Condition

            End If

            ObjCommand = New SqlCommand(queryString, Connection)
            ' SqlClient refuses to run a command on a connection with a pending transaction unless
            ' the command carries that same transaction.
            ObjCommand.Transaction = Transaction
            ObjReader = ObjCommand.ExecuteReader()

            If ObjReader.HasRows Then
                ObjReader.Read()


                ' Read has already moved onto the first row, which is the row the base class
                ' copies into the field members.
                MyBase.SetFieldValuesToFieldMembers(ObjReader)

                If ObjReader.Read Then

                    ' Closing before the throw frees the connection, which holds only one open
                    ' reader at a time unless multiple active result sets are enabled.
                    ObjReader.Close()
                    ObjCommand.Dispose()
                    Throw New PickListProductLocationOverflowException(Me.Condition)


                End If

                ObjReader.Close()
                ObjCommand.Dispose()
                Return

            End If

            ObjReader.Close()
            ObjCommand.Dispose()

            Throw New PickListProductLocationNotFoundException(Me.Condition)

        Catch ex As PickListProductLocationNotFoundException

            Throw ex


        Catch ex As PickListProductLocationOverflowException

            Throw ex

        Catch ex As Exception

            Throw ex

        Finally

            If ObjReader IsNot Nothing AndAlso Not ObjReader.IsClosed Then

                ObjReader.Close()
            End If

            ' The command is disposed here even when an earlier path already did so; a second
            ' Dispose has no further effect.
            If ObjCommand IsNot Nothing Then
                ObjCommand.Dispose()
            End If

        End Try


    End Sub

#End Region

#Region "Shared Methods"

#Region "DeleteAll"
    ''' <summary>
    ''' Shadows hides the base class's DeleteAll when called through this type; the result is
    ''' whatever ExecuteNonQuery returns.
    ''' </summary>
    Public Shared Shadows Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, _
                            Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, _
                            Optional ByVal Criteria As String = Nothing) As Integer

        Dim comm As System.Data.SqlClient.SqlCommand
        Dim rowsaffected As Integer

        Try

            comm = New System.Data.SqlClient.SqlCommand()
            comm.Connection = TempCon
            comm.Transaction = TempTrans
            ' A timeout of zero removes the client-side time limit, so a large delete is never cut
            ' off by SqlClient.
            comm.CommandTimeout = 0
            comm.CommandType = System.Data.CommandType.Text
            ' With no criteria the table is truncated, which removes all rows without per-row
            ' deletes; ExecuteNonQuery then returns -1 rather than a row count.
            If (Criteria Is Nothing) Then
                comm.CommandText = "Truncate Table PickListProductLocation"
            Else
                ' Criteria is appended verbatim as the WHERE predicate; the table name is fixed
                ' here rather than taken from the Table property.
                comm.CommandText = "delete from PickListProductLocation" & " where " & Criteria
            End If
            rowsaffected = comm.ExecuteNonQuery()

            Return rowsaffected

        Catch ex As Exception
            Throw ex

        Finally
            ' comm stays Nothing only if an exception occurs before it is assigned, hence the
            ' check before Dispose.
            If comm IsNot Nothing Then
                comm.Dispose()
            End If
        End Try


    End Function

#End Region

#End Region

#End Region

End Class
