Imports System.Data.SqlClient

Namespace Data4Sql
<Serializable()> _
Public Class WsConversionDetail
    Inherits wsDataAdapter.GenericWsConversionDetail

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.Sql
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.Sql
        Try
            SetFieldValuesToFieldMembers(Nothing) 'Transaction passed in the base class constructor gets used here.
        Catch NFex As WsConversionDetailNotFoundException
            Throw NFex ' This is Not Found Exception 
        Catch OVex As WsConversionDetailOverflowException
            Throw OVex ' This is OverFlow Exception, no exception for not found here
        Catch ex As Exception
            Throw ex ' This is any exception indicates Error could be qualified as unhandled exception? It is important to note here that 'No Data Found' is not an exception.
        Finally
        End Try
    End Sub
#End Region '------------------------- -------------------------

#Region " Sub overriding "
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim ActionCom As SqlCommand
        Dim ActionReader As SqlDataReader
        Dim SQLString As String
        Try
            SQLString = "SELECT * FROM " & Table & " WHERE " & Condition
            ActionCom = New SqlCommand(SQLString, Connection)
            ActionCom.Transaction = Transaction
            ActionReader = ActionCom.ExecuteReader
            If ActionReader.HasRows Then
                ActionReader.Read()
                MyBase.SetFieldValuesToFieldMembers(ActionReader)
                If ActionReader.Read() Then
                    ActionReader.Close()
                    ActionCom.Dispose()
                    Throw New WsConversionDetailOverflowException(Condition) ' two rows found for the single primary key
                End If
                ActionReader.Close()
                ActionCom.Dispose()
            Else
                ActionReader.Close()
                ActionCom.Dispose()
                Throw New WsConversionDetailNotFoundException(Condition)
            End If
        Catch NFex As WsConversionDetailNotFoundException
            Throw NFex ' This is Not Found Exception 
        Catch OVex As WsConversionDetailOverflowException
            Throw OVex ' This is OverFlow Exception, no exception for not found here
        Catch ex As Exception
            Throw ex ' This is any exception indicates Error could be qualified as unhandled exception? It is important to note here that 'No Data Found' is not an exception.
        Finally
            If ActionReader IsNot Nothing Then ActionReader.Close()
            If ActionCom IsNot Nothing Then ActionCom.Dispose()
        End Try
    End Sub
#End Region '------------------------- -------------------------

End Class
End Namespace
