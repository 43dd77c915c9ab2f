Imports System.Data.SqlClient

Namespace Data4Sql
<Serializable()> _
Public Class UserGroup
    Inherits wsDataAdapter.GenericUserGroup

#Region " Constructor "
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction)
        ActionCommand = New SqlCommand
        Try
            SetFieldValuesToFieldMembers(Nothing) 'Transaction passed in the base class constructor gets used here.
        Catch NFex As UserGroupNotFoundException
            Throw NFex ' This is Not Found Exception 
        Catch OVex As UserGroupOverflowException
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
                    Throw New UserGroupOverflowException(Condition) ' two rows found for the single primary key
                End If
                ActionReader.Close()
                ActionCom.Dispose()
            Else
                ActionReader.Close()
                ActionCom.Dispose()
                Throw New UserGroupNotFoundException(Condition)
            End If
        Catch NFex As UserGroupNotFoundException
            Throw NFex ' This is Not Found Exception 
        Catch OVex As UserGroupOverflowException
            Throw OVex ' This is OverFlow Exception, no exception for not found here
        Catch ex As Exception
            Throw ex ' This is any exception indicates Error could be qualified as unhandled exception? It is important to note here that 'No Data Found' is not an exception.
        Finally
            If Not ActionReader Is Nothing Then ActionReader.Close()
            If Not ActionCom Is Nothing Then ActionCom.Dispose()
        End Try
    End Sub
#End Region '------------------------- -------------------------

#Region " Group Instance method "
    Public Shared Function GetAllUserGroups(ByVal TempCon As IDbConnection) As DataTable
        Dim Com As SqlCommand
        Dim Da As SqlDataAdapter
        Dim DTab As DataTable
        Try
            Com = New SqlCommand
            With Com
                .Connection = TempCon
                .CommandText = "SELECT GroupName as GroupName FROM Groups"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            DTab = New DataTable
            Da = New SqlDataAdapter(Com)
            Da.Fill(DTab)
            GetAllUserGroups = DTab
        Catch ex As Exception
            Throw ex
        Finally
            Com.Dispose()
            Da.Dispose()
        End Try
    End Function
#End Region '------------------------- -------------------------

End Class
End Namespace
