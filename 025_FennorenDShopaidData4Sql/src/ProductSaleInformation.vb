Imports System.Data.SqlClient
Imports Fennoren.DShopaid.WinExceptions
''' <summary>
''' Loads one product sale information row from SQL Server, optionally falling back to a history
''' table. It also offers shared helpers that delete, update or look up rows of the
''' ProductSaleInformation table directly. The condition constructor runs the overriding loader,
''' which queries Table with the raw Condition and raises not-found for no rows and overflow for
''' several. The shared helpers build their SQL from the caller's strings and use no instance state,
''' so they work on whatever connection and transaction are passed.
''' </summary>
<Serializable()> _
Public Class ProductSaleInformation
  Inherits Fennoren.DShopaid.GenericProductSaleinformation
  
  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.MSSQL
  End Sub
  
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory as Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.MSSQL
    Try
      SetFieldValuesToFieldMembers(Nothing)
   Catch ex1 As ProductSaleInformationNotFoundException
      Try
        ' Only a not-found result triggers the fallback. Table gets an h_ prefix, so a table named
        ' X is searched again as h_X, and Table keeps that prefix afterwards. A second miss
        ' rethrows the not-found exception, and an overflow from either search also reaches the
        ' caller.
        If SearchHistory = True Then
          Table = "h_" + Table
          SetFieldValuesToFieldMembers(Nothing)
        Else
          Throw ex1
        End If
      Catch ex2 As ProductSaleInformationNotFoundException
        Throw ex2
     End Try
    Catch ex2 As ProductSaleInformationOverflowException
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
      ' UPDLOCK holds update locks on the matched rows until the transaction commits or rolls
      ' back.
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
        ' A second row means Condition matched more than one record. The fields already hold the
        ' first row when the overflow exception is thrown.
        If dr.Read() Then        
          dr.Close()
          cmd.Dispose()         
          Throw New ProductSaleInformationOverflowException(Condition)
        Else
          dr.Close()
          cmd.Dispose()        
        End If     
      Else
        dr.Close()
        cmd.Dispose()        
        Throw New ProductSaleInformationNotFoundException(Condition)
      End If  
    Catch ex1 As ProductSaleInformationNotFoundException
        Throw ex1
    Catch ex2 As ProductSaleInformationOverflowException  
        Throw ex2
    Catch ex3 As Exception
      Throw ex3
    Finally
      If Not dr.IsClosed Then
        dr.Close()
      End If
      cmd.Dispose()
    End Try  
  End Sub
  
  
  Public Shared Sub DeleteAll(Tempcon As IDbConnection, TempTrans As IDbTransaction , Criteria As String )
    Try
      Dim cmd As New SqlCommand()
      With cmd
        .Connection = Tempcon
        .Transaction = TempTrans
        ' The ProductSaleInformation table is named here directly rather than through the Table
        ' member, so the history prefix never applies. Criteria is inserted as raw SQL, and an
        ' empty Criteria leaves a bare "where" that SQL Server rejects.
        .CommandText = "Delete From ProductSaleInformation where " + Criteria  
        .CommandTimeout = 0
        .CommandType = CommandType.Text
        .CommandTimeout = 0
      End With
      cmd.ExecuteNonQuery()
      cmd.Dispose()
    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  
 Public Shared Sub CancelProcessedDC (Tempcon As IDbConnection , TempTrans As IDbTransaction , UpdateString As String , Criteria As String )
    Try
      Dim cmd As New SqlCommand()
      With cmd
        .Connection = Tempcon
        .Transaction = TempTrans
        ' UpdateString is the raw SET list and Criteria the raw filter. For example, "Bnumber = 0"
        ' with "id = 4" gives: Update ProductSaleInformation set Bnumber = 0 where id = 4.
        .CommandText = "Update ProductSaleInformation set " + UpdateString + " where " + Criteria
        .CommandType = CommandType.Text
        .CommandTimeout = 0
      End With
      cmd.ExecuteNonQuery()
      cmd.Dispose()
    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  
  Public Shared function GetLastBnoNTransdate (SeriestransNo As Long , Tempcon As IDbConnection, TempTrans As IDbTransaction) As Object   
    Dim cmd As SqlCommand
    Dim da As SqlDataAdapter
    Dim ht As Hashtable
    Try
      cmd = New SqlCommand()
      With cmd
        .Connection = Tempcon
        If TempTrans IsNot Nothing Then
          .Transaction = TempTrans
        End If
          ' The subquery picks the highest id for the series, and the outer query reads that row's
          ' Bnumber and transactiondate. For example, ids 10 and 11 with seriestransid 5 yield row
          ' 11. When nothing matches, max(id) is null and no rows come back.
          .CommandText = "select Bnumber,transactiondate from productsaleinformation where id = (select max(id) from productsaleinformation where seriestransid = " & _
          "@SeriesTransId)group by bnumber,transactiondate"
          .Parameters.AddWithValue("@SeriesTransId", SeriestransNo)
          .CommandType = CommandType.Text
          .CommandTimeout = 0
      End With
      da = new SqlDataAdapter
      da.SelectCommand = cmd
      Dim ds As New DataSet
      da.Fill (ds)
      
      ht = new hashtable 
      ' With no rows the Hashtable is returned empty, so callers must check for the BNumber and
      ' TransDate keys before reading them.
      If ds.Tables(0).Rows.Count > 0 Then
        ht.add ("BNumber",ds.Tables(0).Rows(0).Item(0))
        ht.add ("TransDate",ds.Tables(0).Rows(0).Item(1))
      End If
      ' Exit Try still runs the Finally block, which disposes the command before ht is returned.
      exit Try
    Catch ex As Exception
      Throw ex
    Finally
      cmd.Dispose
    End Try
    Return ht
  End Function
  
End Class
