#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data
Imports Fennoren.DShopaid.Data
Imports Fennoren.Data

#End Region

''' <summary>
''' SQL Server subclass of its generic base that fills its fields from the single row matching a
''' condition.
''' </summary>
<Serializable()> _
Public Class PriceLevelDetail


    Inherits GenericPriceLevelDetail

#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)

        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Loads immediately; when the lock is requested inside a transaction, the row stays locked for
    ''' update until that transaction ends.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

        Try

            ' Passing Nothing is fine because the override builds its own reader.
            SetFieldValuesToFieldMembers(Nothing)

        Catch crNF As PriceLevelDetailNotFoundException

            Throw crNF

        Catch crO As PriceLevelDetailOverflowException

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

            ' Example: IsLockRequired False and Condition "Code = 'A'" give "SELECT * FROM " plus
            ' the table plus " WHERE Code = 'A'"; True adds " WITH (UPDLOCK)" after the table
            ' name.
            queryString = "SELECT * FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Condition


            ObjCommand = New SqlCommand(queryString, Connection)

            ObjCommand.Transaction = Transaction

            ObjReader = ObjCommand.ExecuteReader()

            ' Zero rows falls through to the not-found exception; one row returns normally; more
            ' rows trigger overflow.
            If ObjReader.HasRows Then
                ObjReader.Read()


                MyBase.SetFieldValuesToFieldMembers(ObjReader)

                If ObjReader.Read Then

                    ' Reader and command are released before the throw so the connection is free;
                    ' the Finally block checks again.
                    ObjReader.Close()
                    ObjCommand.Dispose()

                    Throw New PriceLevelDetailOverflowException(Me.Condition)


                End If

                ObjReader.Close()
                ObjCommand.Dispose()
                Return

            End If

            ObjReader.Close()
            ObjCommand.Dispose()

            Throw New PriceLevelDetailNotFoundException(Me.Condition)

        Catch ex As PriceLevelDetailNotFoundException

            Throw ex


        Catch ex As PriceLevelDetailOverflowException

            Throw ex

        Catch ex As Exception

            Throw ex

        Finally

            ' The reader is Nothing if ExecuteReader failed, and already closed on the normal
            ' paths, so both conditions are tested.
            If ObjReader IsNot Nothing AndAlso Not ObjReader.IsClosed Then

                ObjReader.Close()
            End If

            If ObjCommand IsNot Nothing Then
                ObjCommand.Dispose()
            End If

        End Try


    End Sub

#End Region

#End Region

End Class
