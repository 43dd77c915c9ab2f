Imports System.Data.SqlClient
Imports Fennoren.DShopaid.WinExceptions
''' <summary>
''' Loads exactly one product supplier link row from SQL Server into the inherited field members,
''' selected by a raw SQL condition. Constructing with a condition triggers the overriding loader
''' straight away. The loader ignores its reader parameter and runs its own SELECT on Table,
''' optionally under an update lock. An empty result raises the not-found exception and a multi-row
''' result raises the overflow exception, and the constructor rethrows both.
''' </summary>
<Serializable()> _
Public Class ProductSupplierLink
  Inherits Fennoren.DShopaid.GenericProductSupplierLink
  
  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.MSSQL
  End Sub
  
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.MSSQL
    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch ex1 As ProductSupplierLinkNotFoundException
      Throw ex1
    Catch ex2 As ProductSupplierLinkOverflowException
      Throw ex2
    Catch ex3 As Exception
      Throw ex3
    End Try
  End Sub
  
  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim comtext As String
    Try
      ' UPDLOCK reserves the matched rows for update until the transaction finishes, so a read
      ' followed by a write in the same Transaction sees no competing writer.
      If IsLockRequired Then
        comtext = "SELECT * FROM "+Table+" WITH (UPDLOCK) WHERE "+Condition
      Else
        comtext = "SELECT * FROM "+Table+" WHERE "+Condition
      End If
      cmd = New SqlCommand(comtext,Connection)
      cmd.Transaction = Transaction
      dr = cmd.ExecuteReader()  
      If dr.HasRows Then
        dr.Read()
        MyBase.SetFieldValuesToFieldMembers(dr)   
        ' The base copies only the current row. Any further row means Condition is not unique, and
        ' the overflow exception is raised with the first row's values already loaded.
        If dr.Read() Then        
          dr.Close()
          cmd.Dispose()         
          Throw New ProductSupplierLinkOverflowException(Condition)
        Else
          dr.Close()
          cmd.Dispose()        
        End If     
      Else
        dr.Close()
        cmd.Dispose()        
        Throw New ProductSupplierLinkNotFoundException(Condition)
      End If  
    Catch ex1 As ProductSupplierLinkNotFoundException
        Throw ex1
    Catch ex2 As ProductSupplierLinkOverflowException  
        Throw ex2
    Catch ex3 As Exception
      Throw ex3
    Finally
      ' The Nothing check covers an ExecuteReader failure, where dr was never assigned, so cleanup
      ' does not replace the original exception.
      If dr IsNot Nothing AndAlso Not dr.IsClosed Then
        dr.Close()
      End If
      cmd.Dispose()
    End Try  
  End Sub
  
End Class
