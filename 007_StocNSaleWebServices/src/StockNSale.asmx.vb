Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Globalization
Imports Fennoren.Win.Shopaid4Sql.S4Sql
Imports Fennoren.Win.DShopaid.Helper
Imports Fennoren.Win.DShopaid.Helper.DshopaidWEBClntHelper
Imports System.IO
Imports System.Configuration
Imports ICSharpCode.SharpZipLib.Zip

<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1), System.Web.Services.WebService(Namespace:="http://tempuri.org/"), System.ComponentModel.ToolboxItem(False)> _
Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Connection and transaction are held in instance fields so that the web methods and DSToTbl
    ''' share them during one request; each web method reassigns them before use.
    ''' </summary>
    Dim ModCon As IDbConnection
    Dim Trans As IDbTransaction

    ''' <summary>
    ''' LastSyncDate is the latest SyncDate already recorded for the table, SynCdate is the one sent
    ''' with the upload, and SyncDateUpd says whether the upload carried one.
    ''' </summary>
    Dim LastSyncDate As Date
    Dim SyncDateUpd As Boolean = False

    Dim SynCdate As Date
    Dim DDMMYYDateFormat As Boolean
    ''' <summary>
    ''' ErrMess is a progress marker; GetLastSyncDate appends it to an error message to show how far
    ''' the method got.
    ''' </summary>
    Public ErrMess As String

    <System.Web.Services.WebMethod()> _
    Public Function HelloWorld() As String
        Return "Hello World"
    End Function


    <System.Web.Services.WebMethod()> _
    Public Function GetLastSyncDate(ByVal Databasename As String) As String
        Dim Adp As IDbDataAdapter
        Dim Cmd As IDbCommand
        Dim Ds As DataSet
        Try
            ErrMess = " Before Get Connection "
            ' The parameter is a key into appSettings, not a connection string itself.
            ModCon = GetWebConnection(ConfigurationManager.AppSettings(Databasename))
            ErrMess = " After Get Connection "

            Dim StrQry As String = ""
            ' The six SELECTs run as one batch and produce six result tables in this order; ISNULL
            ' returns the '09/09/99' literal for a table that has never been imported.
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDateMfr From DosStockNsaleImportDetail Where ImportedTable = 'Manufacturers' "
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDateDivisions From DosStockNsaleImportDetail Where ImportedTable = 'Divisions' "
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDateProducts From DosStockNsaleImportDetail Where ImportedTable = 'Products' "
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDateTax From DosStockNsaleImportDetail Where ImportedTable = 'Tax' "
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDateFressSchemes From DosStockNsaleImportDetail Where ImportedTable = 'FreeSchemes' "
            StrQry = StrQry & "Select isNull(Max(SyncDate),'09/09/99') as LastSyncDatePT From DosStockNsaleImportDetail Where ImportedTable = 'ProductTrans' "

            Ds = New DataSet
            ErrMess = " Before exec Qry "
            ErrMess = " after tempcon open"

            Cmd = GetCommand()
            Cmd.Connection = ModCon
            Cmd.CommandText = StrQry
            Cmd.CommandType = CommandType.Text
            Cmd.CommandTimeout = 0
            Adp = GetDataAdapter()
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)
            ErrMess = " After exec Qry "
            ' If the batch returns fewer than six tables, the default names from Fill are kept.
            If Ds.Tables.Count >= 6 Then
                Ds.Tables(0).TableName = "Manufacturers"
                Ds.Tables(1).TableName = "Divisions"
                Ds.Tables(2).TableName = "Products"
                Ds.Tables(3).TableName = "Tax"
                Ds.Tables(4).TableName = "FreeSchemes"
                Ds.Tables(5).TableName = "ProductTrans"
            End If

            Return Ds.GetXml()

        Catch ex As Exception
            ' On failure the caller gets plain text instead of XML, so it must tell the two apart.
            Return ex.Message & " " & ErrMess
        End Try
    End Function

    Private Function DSToTbl(ByVal DsOrig As DataSet, ByVal TableName As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction) As String
        Dim Da As SqlDataAdapter
        Dim CMd As SqlCommand
        Dim DsObj As DataSet
        Dim CB As SqlCommandBuilder
        Dim QryStr As String

        Dim DsTbl As DataSet
        Try

            ' The command joins the caller's transaction when one is given, so the inserts commit
            ' or roll back with the rest of the import.
            Cmd = New SqlCommand
            Cmd.Connection = Con
            Cmd.CommandTimeout = 0
            If Trans Is Nothing = False Then
                Cmd.Transaction = Trans
            End If

            If DsTbl Is Nothing = False Then
                DsTbl.Dispose()
            End If

            ' The condition 1=2 returns no rows, so Fill yields an empty table that carries only
            ' the destination table's columns.
            Cmd.CommandText = "Select * from " & QuoteTableName(TableName) & " where 1=2"
            If DsObj Is Nothing = False Then
                DsObj.Dispose()
            End If
            DsObj = New DataSet(TableName)
            Da = New SqlDataAdapter
            Da.SelectCommand = Cmd
            Da.Fill(DsObj)
            ' The incoming data set is renamed to the target table before its XML is produced and
            ' loaded into DsObj.
            DsOrig.DataSetName = TableName
            Dim S As New StringReader(DsOrig.GetXml)
            Try
                DsObj.ReadXml(S)
                ' The command builder derives INSERT commands from the schema-only SELECT, so
                ' Update writes the rows that ReadXml added as new inserts.
                CB = New SqlCommandBuilder(Da)
                Da.Update(DsObj)
            Catch ex As Exception
                If DsObj Is Nothing = False Then
                    DsObj.Dispose()
                End If
                Throw ex
            End Try
            Return "Success"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Shared Function QuoteTableName(ByVal TableName As String) As String
        ' Brackets around the name with any ']' doubled, e.g. Pro]d becomes [Pro]]d].
        Return "[" & Replace(TableName, "]", "]]") & "]"
    End Function

    <System.Web.Services.WebMethod()> _
    Public Function ImportStockNSaleImport(ByVal ServerIp As String, ByVal Databasename As String, ByVal Username As String, ByVal TblName As String, _
                                                ByVal bytInput() As Byte, ByVal MOnthOfStat As String, ByVal NthUpdation As Integer) As String
        Try
            Dim Constr As String
            ' Reset so that a single-table upload records the server time as its sync date.
            SyncDateUpd = False
            Try
                Constr = ConfigurationManager.AppSettings(Databasename)
                ' A missing or empty setting stops the call before any connection is made.
                If Constr = "" Then
                    Return "Connection String Not Available"
                End If
                ModCon = GetWebConnection(Constr)
                ModCon.Open()
            Catch Sqlerr As SqlException
                ' The SqlException text is matched case-insensitively by substring and turned into
                ' a short reply for the client.
                If InStr(UCase(Sqlerr.Message), "SERVER DOES NOT EXIST") <> 0 Then
                    Return ServerIp & " Server not Found"
                ElseIf InStr(UCase(Sqlerr.Message), "CANNOT OPEN DATABASE") <> 0 Then
                    Return "Invalid Database"
                ElseIf InStr(UCase(Sqlerr.Message), "LOGIN FAILED FOR USER") <> 0 Then
                    Return "User Autheniation failed"
                Else
                    Return "Unable to Connect with the server due to " & vbCrLf & Sqlerr.Message
                End If
            End Try

            ' Every write below runs in this one transaction; the Catch rolls it back and the
            ' Finally disposes both objects.
            Trans = ModCon.BeginTransaction

            ' This is only ever set to True here, and it is later used to choose the date format
            ' for the ProductTrans delete.
            If UCase(DateTimeFormatInfo.CurrentInfo.ShortDatePattern) = "DD/MM/YY" Then
                DDMMYYDateFormat = True
            End If
            Dim S As New StringReader(DeCompress(bytInput))
            Dim Ds As New DataSet()
            Ds.ReadXml(S, XmlReadMode.InferSchema)
            ' A second table in the upload carries the client's SyncDate in its first row. Only
            ' then is the previous sync date read and compared.
            If Ds.Tables.Count > 1 Then
                LastSyncDate = CDate(ExecuteQryNSP(ModCon, CmdType.Text, ExecuteMode.ExecuteScalar, Trans, " Select isNull(Max(SyncDate),'09/09/99') From DosStockNsaleImportDetail Where ImportedTable = '" & Replace(TblName, "'", "''") & "'", Nothing, Nothing))
                SyncDateUpd = True
                SynCdate = CDate(Ds.Tables(1).Rows(0).Item("SyncDate"))

            End If
            ' If no earlier import exists, the query returns the '09/09/99' literal and the
            ' already-synced check is skipped. With a single-table upload on a fresh instance,
            ' LastSyncDate is the default Date, which formats as 01/01/01 and is not later than
            ' SynCdate, so the import goes on.
            If Convert.ToString(Microsoft.VisualBasic.Strings.Format(LastSyncDate, "MM/dd/yy")) <> "09/09/99" Then
                ' Only a strictly later recorded sync rejects the file, so re-sending the same
                ' sync date is accepted.
                If LastSyncDate > SynCdate Then
                    Return " The File : " & TblName & " Already Synced "
                End If
            End If
            If TblName <> "ProductTrans" Then
                DSToTbl(Ds, TblName, ModCon, Trans)
            Else
                ' The month's rows are deleted only on the first part (NthUpdation 0 or 1); later
                ' parts of the same month are appended.
                If NthUpdation <= 1 Then
                    ' MOnthOfStat is parsed in the server culture and then written with day and
                    ' month in the other order. For example, under DD/MM/YY "05/03/24" parses as 5
                    ' March and is sent as 03/05/24.
                    If DDMMYYDateFormat Then
                        ExecuteQry(ModCon, CmdType.Text, Trans, "Delete ProductTrans Where MonthOfStatistics = '" & Microsoft.VisualBasic.Strings.Format(CDate(MOnthOfStat), "MM/dd/yy") & "'", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                    Else
                        ExecuteQry(ModCon, CmdType.Text, Trans, "Delete ProductTrans Where MonthOfStatistics = '" & Microsoft.VisualBasic.Strings.Format(CDate(MOnthOfStat), "dd/MM/yy") & "'", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                    End If

                End If
                DSToTbl(Ds, TblName, ModCon, Trans)
            End If

            ' Imported products with a null, zero or negative unit or conversion factor are set to
            ' 1.
            If TblName = "Products" Then
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set SaleUnit = 1 Where Isnull(Saleunit,0) <= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set PurchaseUnit = 1 Where Isnull(PurchaseUnit,0) <= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set ConvertionFactor = 1 Where Isnull(ConvertionFactor,0)<= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
            End If
            ' One audit row is added per import, and GetLastSyncDate and the already-synced check
            ' read these rows.
            If SyncDateUpd Then
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('" & Replace(TblName, "'", "''") & "',getdate(),'" & FormatDateParameter(SynCdate) & "' )", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
            Else
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('" & Replace(TblName, "'", "''") & "',getdate(),getdate())", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
            End If
            Trans.Commit()
            Return ""

        Catch Ex As Exception
            If Trans Is Nothing = False Then
                Trans.Rollback()
            End If
            ' Errors come back as message text, and an empty string means success.
            Return Ex.Message
        Finally
            If Trans Is Nothing = False Then
                Trans.Dispose()
            End If
            If ModCon Is Nothing = False Then
                ModCon.Dispose()
            End If
        End Try

    End Function

    <System.Web.Services.WebMethod()> _
    Public Function UpdateSupplierPendings(ByVal ServerIp As String, ByVal Databasename As String, _
                                                    ByVal bytInput() As Byte, ByVal TblName As String) As String
        Try
            ModCon = GetWebConnection(ConfigurationManager.AppSettings(Databasename))
            ModCon.Open()
            Trans = ModCon.BeginTransaction

            ' The target table is emptied and then refilled from the upload in the same
            ' transaction, which is committed only after the load finishes.
            Truncate(QuoteTableName(TblName), ModCon, Trans)

            Dim S As New StringReader(DeCompress(bytInput))
            Dim Ds As New DataSet()
            Ds.ReadXml(S, XmlReadMode.InferSchema)
            DSToTbl(Ds, TblName, ModCon, Trans)

            Trans.Commit()
            Return "SUCCESS"

        Catch ex As Exception
            ' Failures are returned as message text, and the connection is disposed in the
            ' Finally.
            Return ex.Message
        Finally
            ModCon.Dispose()
        End Try

    End Function

End Class
