Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server variant of GenericRecipeDetail. The constructors set ActionCommand to a new
''' SqlCommand and ConnectionType to MSSQL.
''' </summary>
<Serializable()> _
Public Class RecipeDetail
    Inherits GenericRecipeDetail

#Region " Constructors: "
    ''' <summary>
    ''' Creates an unloaded instance on the given connection and optional transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Queries at once for the single row matching Condition. IsLockRequired is handed to the base
    ''' constructor, and the override reads IsLockRequired to choose the UPDLOCK query.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch RecipeDetailNotFoundExc As RecipeDetailNotFoundException
            Throw RecipeDetailNotFoundExc
        Catch RecipeDetailOverflowExc As RecipeDetailOverflowException
            Throw RecipeDetailOverflowExc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub
#End Region

#Region " Methods: "
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Cmd As SqlCommand
        Dim cmdText As String
        Dim Reader1 As SqlDataReader
        Try
            If IsLockRequired Then
                ' With Table "T", Condition "Id = 4" and IsLockRequired set, the text is "SELECT *
                ' FROM T WITH (UPDLOCK) WHERE Id = 4". The update lock lasts until the transaction
                ' ends.
                cmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                cmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Cmd = New SqlCommand(cmdText, DirectCast(Connection, SqlConnection))
            Cmd.Transaction = DirectCast(Transaction, SqlTransaction)
            Reader1 = Cmd.ExecuteReader()
            ' HasRows splits off the not-found case before any Read, so the first Read below is
            ' known to land on a row.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' More than one matching row raises RecipeDetailOverflowException, even though the
                ' fields were already filled from the first row.
                If Reader1.Read Then
                    Reader1.Close()
                    Cmd.Dispose()
                    Throw New RecipeDetailOverflowException(Me.Condition)
                Else
                    Reader1.Close()
                    Cmd.Dispose()
                End If
            Else
                Reader1.Close()
                Cmd.Dispose()
                Throw New RecipeDetailNotFoundException(Me.Condition)
            End If


        Catch RecipeDetailNotFoundExc As RecipeDetailNotFoundException
            Throw RecipeDetailNotFoundExc
        Catch RecipeDetailOverflowExc As RecipeDetailOverflowException
            Throw RecipeDetailOverflowExc
        Catch exc As Exception
            Throw exc
        Finally
            ' Reader1 and Cmd are Nothing if the failure happened before they were assigned, hence
            ' the checks.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then Reader1.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try

    End Sub

#End Region

End Class
