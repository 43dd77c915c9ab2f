Imports Fennoren.DShopaid.Data4Sql
Imports System.IO
Imports System.Net.Sockets
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports Fennoren

''' <summary>
''' Util's error text, import logs, the grid-to-field mapping of the master import, the purchase-cancellation
''' helpers and the backup run of BackupDB.
''' </summary>
Partial Public Class Util

#Region " Error messages "
    ''' <summary>
    ''' Text of an exception for a message box, a log or a database column. The short formats give
    ''' the message alone; the detailed ones add the source file, method and line of the frame that
    ''' threw, one per line; SingleLine joins them with " | " and Length250 keeps 250 characters.
    ''' </summary>
    Public Shared Function FormatErrorMessage(ByVal ex As Exception, Optional ByVal Format As ErrorMsgFormat = ErrorMsgFormat.Detailed) As String
        If ex Is Nothing Then Return ""
        Select Case Format
            Case ErrorMsgFormat.Message, ErrorMsgFormat.MessageOnly, ErrorMsgFormat.ErrorMessage, ErrorMsgFormat.ErrorMsgOnly, _
                 ErrorMsgFormat.ExceptionMessage, ErrorMsgFormat.TextOnly, ErrorMsgFormat.Text, ErrorMsgFormat.Short, _
                 ErrorMsgFormat.BRIEF, ErrorMsgFormat.Description, ErrorMsgFormat.SysMsg, ErrorMsgFormat.GeneralErrorMsg, _
                 ErrorMsgFormat.Common, ErrorMsgFormat.Normal, ErrorMsgFormat.DDOnly
                Return ex.Message
        End Select

        Dim Lines As New List(Of String)
        Lines.Add(ex.Message)
        If Not ex.InnerException Is Nothing Then Lines.Add("Inner : " & ex.InnerException.Message)
        Dim Frame As StackFrame = Nothing
        Dim Trace As New StackTrace(ex, True)
        If Trace.FrameCount > 0 Then Frame = Trace.GetFrame(0)
        If Not Frame Is Nothing Then
            If Not Frame.GetMethod() Is Nothing Then
                Dim M As Reflection.MethodBase = Frame.GetMethod()
                If Not M.DeclaringType Is Nothing Then Lines.Add("Source : " & M.DeclaringType.Name)
                Lines.Add("Method : " & M.Name)
            End If
            If Frame.GetFileLineNumber() > 0 Then Lines.Add("Line No : " & Frame.GetFileLineNumber())
        End If
        Lines.Add(ex.GetType().FullName)

        Select Case Format
            Case ErrorMsgFormat.SingleLine, ErrorMsgFormat.DBError, ErrorMsgFormat.DatabaseUpdationFormat
                Return String.Join(" | ", Lines.ToArray())
            Case ErrorMsgFormat.Length250
                Dim S As String = String.Join(" | ", Lines.ToArray())
                If S.Length > 250 Then S = S.Substring(0, 250)
                Return S
            Case ErrorMsgFormat.Html, ErrorMsgFormat.WebPageFormat
                Return String.Join("<br>", Lines.ToArray())
            Case Else
                Return String.Join(vbCrLf, Lines.ToArray())
        End Select
    End Function

    ''' <summary>
    ''' FormatErrorMessage followed by one more line of the caller's own (for example the key that
    ''' was pressed).
    ''' </summary>
    Public Shared Function FormatErrorMessage2(ByVal ex As Exception, ByVal Format As ErrorMsgFormat, ByVal ExtraInfo As String) As String
        Return FormatErrorMessage(ex, Format) & vbCrLf & ExtraInfo
    End Function
#End Region

#Region " Import log "
    ''' <summary>
    ''' Appends one line to the day's import log, ImportLog\ddMMyyyy.txt under the program folder:
    ''' the master imported, the rows inserted and modified, and the message (Nothing for the
    ''' closing summary). A failure to write is swallowed, so logging never stops an import.
    ''' </summary>
    Public Shared Sub StoreLogInformation(ByVal ModuleName As String, ByVal RowsInserted As Integer, ByVal RowsModified As Integer, ByVal Message As String)
        WriteImportLog(Environment.CurrentDirectory, Now, ModuleName, RowsInserted, RowsModified, Message)
    End Sub

    ''' <summary>
    ''' The same log for a file check: the line goes to FolderName\ImportLog\ddMMyyyy.txt of
    ''' LogDate and names the file checked.
    ''' </summary>
    Public Shared Sub StoreLogInformation(ByVal FolderName As String, ByVal LogDate As Date, ByVal FileName As String, ByVal RowsInserted As Integer, ByVal RowsModified As Integer, ByVal Message As String)
        WriteImportLog(FolderName, LogDate, FileName, RowsInserted, RowsModified, Message)
    End Sub

    Private Shared Sub WriteImportLog(ByVal FolderName As String, ByVal LogDate As Date, ByVal Source As String, ByVal RowsInserted As Integer, ByVal RowsModified As Integer, ByVal Message As String)
        Try
            Dim Dir As String = Path.Combine(FolderName, "ImportLog")
            If Not Directory.Exists(Dir) Then Directory.CreateDirectory(Dir)
            Dim Line As String = Format(Now, "dd/MM/yyyy HH:mm:ss") & vbTab & Source & vbTab & _
                                 "Inserted=" & RowsInserted & vbTab & "Modified=" & RowsModified & vbTab & _
                                 "User=" & LoginName & vbTab & Message
            File.AppendAllText(Path.Combine(Dir, Format(LogDate, "ddMMyyyy") & ".txt"), Line & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Master import from a grid "
    ''' <summary>
    ''' The field a sheet column is mapped to in the import grid. The grid shows one column per
    ''' column of the sheet, headed by the sheet's caption in its first header row; when the
    ''' header has a second row, that row holds the field chosen for the column. "" when the sheet
    ''' column is not in the grid or is mapped to nothing.
    ''' </summary>
    Public Shared Function GetColumnNameFromSpread(ByVal SpData As FpSpread, ByVal ColumnName As String) As String
        If SpData Is Nothing Then Return ColumnName
        Dim Sheet As SheetView = SpData.ActiveSheet
        Dim LastRow As Integer = Sheet.ColumnHeader.RowCount - 1
        For c As Integer = 0 To Sheet.ColumnCount - 1
            If String.Compare(Trim(Sheet.ColumnHeader.Cells(0, c).Text), Trim(ColumnName), True) = 0 Then
                Return Trim(Sheet.ColumnHeader.Cells(LastRow, c).Text)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The value of the field FieldName in row Row of the sheet: the sheet column mapped to that
    ''' field in the grid (or, without a grid, the column of that name). "" when no column holds
    ''' the field or the cell is empty.
    ''' </summary>
    Public Shared Function GetSpValue(ByVal Result As DataView, ByVal SpData As FpSpread, ByVal FieldName As String, ByVal Row As Integer) As String
        Dim Table As DataTable = Result.Table
        For Each Col As DataColumn In Table.Columns
            Dim Mapped As String = GetColumnNameFromSpread(SpData, Col.ColumnName)
            If String.Compare(Mapped, FieldName, True) = 0 Then
                If IsDBNull(Table.Rows(Row)(Col)) Then Return ""
                Return CStr(Table.Rows(Row)(Col))
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The primary key of the master record whose InputField holds OldCode. The master is the
    ''' table of the master form AsbMasterClass. "" when no record has that value.
    ''' </summary>
    Public Shared Function GetPrimayColumn4OldCode(ByVal AsbMasterClass As Short, ByVal InputField As String, ByVal OldCode As String) As String
        Dim Con As IDbConnection = GetConnection()
        Try
            Con.Open()
            Dim TableName As String = Convert.ToString(ExecuteScalarWithParameters("Select TableName From MasterForms Where FormId=@FormId", Con, Nothing, "@FormId", AsbMasterClass))
            If TableName = "" Then Return ""
            Dim KeyColumn As String = Convert.ToString(ExecuteScalarWithParameters( _
                "Select k.COLUMN_NAME From INFORMATION_SCHEMA.TABLE_CONSTRAINTS c Inner Join INFORMATION_SCHEMA.KEY_COLUMN_USAGE k " & _
                "On k.CONSTRAINT_NAME = c.CONSTRAINT_NAME And k.TABLE_NAME = c.TABLE_NAME Where c.CONSTRAINT_TYPE = 'PRIMARY KEY' And c.TABLE_NAME = @Table", _
                Con, Nothing, "@Table", TableName))
            If KeyColumn = "" Then Return ""
            Dim Code As Object = ExecuteScalarWithParameters("Select [" & KeyColumn & "] From [" & TableName & "] Where [" & InputField & "] = @Value", Con, Nothing, "@Value", OldCode)
            If Code Is Nothing OrElse IsDBNull(Code) Then Return ""
            Return CStr(Code)
        Finally
            Con.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Imports one customer's balance (fields CustomerCode and Balance) as an open credit: a
    ''' positive balance is a pending bill of series C, a negative one a pending return of series R,
    ''' numbered from the series' counter for terminal 1. Returns True when a row was written.
    ''' </summary>
    Public Shared Function UpdateCustomerBalance(ByVal Result As DataView, ByVal SpData As FpSpread, ByVal Row As Integer, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction) As Boolean
        Dim CustomerCode As Integer = CInt(Val(GetSpValue(Result, SpData, "CustomerCode", Row)))
        Dim Balance As Double = Val(GetSpValue(Result, SpData, "Balance", Row))
        If CustomerCode = 0 Or Balance = 0 Then Return False
        Dim Customer As New Fennoren.DShopaid.Data4Sql.Customer("CustomerCode=" & CustomerCode, Con, Trans, False)

        Dim SeriesName As String = IIf(Balance > 0, "C", "R")
        Dim TransId As Integer = If(Balance > 0, Helper.TRANSID.BILL, Helper.TRANSID.SALES_RETURN)
        Dim BillNo As Long = Val(System.Convert.ToString(ExecuteScalarWithParameters("Select Max(LastBillNo) From NumberSeries4Terminal With (UpdLock) Where TerminalNo=1 And SeriesName=@Series", Con, Trans, "@Series", SeriesName))) + 1
        Dim TransNo As String = SeriesName & "01" & Format(BillNo, "000000")
        Dim Today As Date = GetDate(Con, Trans, "")

        ExecuteNonQueryWithParameters("Insert Into CPendingPayments (TransactionNumber, SeriesTransId, SeriesName, TransNo, TransactionDate, DueDate, TransactionDateTime, AmountPayable, CustomerCode) " & _
            "Values (@No, @TransId, @Series, @TransNo, @Date, @Date, @DateTime, @Amount, @Customer)", Con, Trans, _
            "@No", BillNo, "@TransId", TransId, "@Series", SeriesName, "@TransNo", TransNo, "@Date", Today, _
            "@DateTime", GetDateTime(Con, Trans), "@Amount", Balance, "@Customer", Customer.CustomerCode)
        ExecuteNonQueryWithParameters("Update NumberSeries4Terminal Set LastBillNo=@No Where TerminalNo=1 And SeriesName=@Series", Con, Trans, "@No", BillNo, "@Series", SeriesName)
        Return True
    End Function
#End Region

#Region " Purchase cancellation "
    ''' <summary>
    ''' The part of one invoice line (invoice TransNo, GRN date, product and batch) that went to
    ''' cover temporary stock when it was received, as a negative quantity; 0 when none did.
    ''' </summary>
    Public Shared Function GetAdjustedTempStkInInvoice(ByVal TransNo As String, ByVal GrnDate As Date, ByVal ProductCode As Integer, ByVal BatchCode As Integer, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal Remark As String = "") As Double
        Dim Adjusted As Object = ExecuteScalarWithParameters("Select Sum(AdjustedTempStock) From PurchaseTrans Where TransNo=@TransNo And GrnDate=@GrnDate And ProductCode=@ProductCode And BatchCode=@BatchCode", _
            Con, Trans, "@TransNo", TransNo, "@GrnDate", GrnDate.Date, "@ProductCode", ProductCode, "@BatchCode", BatchCode)
        If Adjusted Is Nothing OrElse IsDBNull(Adjusted) Then Return 0
        Return -Math.Abs(CDbl(Adjusted))
    End Function

    ''' <summary>
    ''' Gives back to the pending supplier DCs the lines that one goods receipt (GRN number, date
    ''' and invoice series) took from them: the processed DC lines and headers of that receipt are
    ''' put back as pending (a header only when its DC has none left) and removed from the
    ''' processed tables. Returns True when done, also when the receipt used no DC.
    ''' </summary>
    Public Shared Function RestorePendingSupplierDc(ByVal GrnNo As Long, ByVal GrnDate As Date, ByVal InvSeries As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal IsCancel As Boolean) As Boolean
        Const GrnFilter As String = " Where GrnNumber=@GrnNo And GrnDate=@GrnDate And InvoiceSeriesName=@Series"
        Dim Args() As Object = {"@GrnNo", GrnNo, "@GrnDate", GrnDate.Date, "@Series", InvSeries}
        ExecuteNonQueryWithParameters("Insert Into PendingSupplierDCHeader (DCNumber, DCDate, DCTime, RefNumber, SupplierCode, TotalItems, TotalQuantity, GrossAmt, TaxAmt, NetAmt, SeriesName, SeriesTransID, UserName, TerminalNo, TransactionValidity, TransNo) " & _
            "Select P.DCNumber, P.DCDate, P.DCTime, P.RefNumber, P.SupplierCode, P.TotalItems, P.TotalQuantity, P.GrossAmt, P.TaxAmt, P.NetAmt, P.SeriesName, P.SeriesTransID, P.UserName, P.TerminalNo, 0, P.TransNo From ProcessedSupplierDCHeader P" & _
            GrnFilter.Replace("GrnNumber", "P.GrnNumber").Replace("GrnDate=", "P.GrnDate=").Replace("InvoiceSeriesName", "P.InvoiceSeriesName") & _
            " And Not Exists (Select 1 From PendingSupplierDCHeader H Where H.DCNumber=P.DCNumber And H.DCDate=P.DCDate And H.SeriesName=P.SeriesName And H.SeriesTransID=P.SeriesTransID)", Con, Trans, Args)
        ExecuteNonQueryWithParameters("Insert Into PendingSupplierDCDetail (DCNumber, DCDate, DCTime, SupplierCode, ProductCode, Quantity, BatchCode, BatchDescription, PurchaseUnit, PurchasePrice, PurchaseTaxcode, SaleUnit, SalePrice, SaleTaxcode, MRP, ReferenceNumber, ProdDis, FreeQty, SeriesName, SeriesTransID, DiscountAmt, TransactionValidity, IsStatisticsUpdated, TotalAmount, TotalTax, TransNo, ExiseDuty) " & _
            "Select DCNumber, DCDate, DCTime, SupplierCode, ProductCode, Quantity, BatchCode, BatchDescription, PurchaseUnit, PurchasePrice, PurchaseTaxcode, SaleUnit, SalePrice, SaleTaxcode, MRP, ReferenceNumber, ProdDis, FreeQty, SeriesName, SeriesTransID, DiscountAmt, 0, IsStatisticsUpdated, TotalAmount, TotalTax, TransNo, ExiseDuty From ProcessedSupplierDCDetail" & GrnFilter, Con, Trans, Args)
        ExecuteNonQueryWithParameters("Delete From ProcessedSupplierDCDetail" & GrnFilter, Con, Trans, Args)
        ExecuteNonQueryWithParameters("Delete From ProcessedSupplierDCHeader" & GrnFilter, Con, Trans, Args)
        Return True
    End Function

    ''' <summary>
    ''' Marks the staged rows of SourceTable that are already in DestTable: FlagColumn is set to
    ''' FlagValue on each staged row whose two key columns match a row of DestTable (and that meets
    ''' Condition when one is given).
    ''' </summary>
    Public Shared Sub UpdateExistingRows(ByVal Con As IDbConnection, ByVal FlagColumn As String, ByVal FlagValue As Object, ByVal SourceTable As String, ByVal DestTable As String, _
                                         ByVal SourceKey1 As String, ByVal DestKey1 As String, ByVal SourceKey2 As String, ByVal DestKey2 As String, _
                                         ByVal Condition As String, ByVal Trans As IDbTransaction)
        Dim Sql As String = "Update " & SourceTable & " Set " & FlagColumn & "=@Flag Where Exists (Select 1 From " & DestTable & " D Where D." & DestKey1 & "=" & SourceTable & "." & SourceKey1 & _
                            " And D." & DestKey2 & "=" & SourceTable & "." & SourceKey2 & ")"
        If Not String.IsNullOrEmpty(Condition) Then Sql &= " And " & Condition
        ExecuteNonQueryWithParameters(Sql, Con, Trans, "@Flag", FlagValue)
    End Sub
#End Region

#Region " Backup run of BackupDB "
    ''' <summary>
    ''' Backs up the shop database to the path of the backup form (or the configured backup path)
    ''' and its audit log with it, reporting on the form from the backup thread. The form may close
    ''' once bBackupcompleted is True, also after a failure, whose message is shown on the form.
    ''' </summary>
    Public Shared Sub databasebackup(ByVal frm As BackupDB)
        Dim Con As IDbConnection = Nothing
        bBackupcompleted = False
        Try
            ShowOnBackupForm(frm, Sub() frm.updateLabel("Backup process started.."))
            ShowOnBackupForm(frm, Sub() frm.updateprogress("10"))
            Dim BackupPath As String = frm.Backuppath
            If String.IsNullOrEmpty(BackupPath) Then BackupPath = Globe.bakuppath
            Con = GetConnection()
            Con.Open()
            BackupDatabase(Con, BackupPath)
            ShowOnBackupForm(frm, Sub() frm.updateprogress("100"))
            ShowOnBackupForm(frm, Sub() frm.updatePercentlbl("100%"))
            ShowOnBackupForm(frm, Sub() frm.updateLabel("Backup process Completed.."))
        Catch ex As Exception
            ShowOnBackupForm(frm, Sub() frm.updateLabel1(FormatErrorMessage(ex, ErrorMsgFormat.Message)))
        Finally
            If Not Con Is Nothing Then Con.Dispose()
            bBackupcompleted = True
            ShowOnBackupForm(frm, Sub() frm.closeform())
        End Try
    End Sub

    Private Shared Sub ShowOnBackupForm(ByVal frm As BackupDB, ByVal Show As MethodInvoker)
        If frm.IsHandleCreated AndAlso frm.InvokeRequired Then frm.Invoke(Show) Else Show()
    End Sub
#End Region

#Region " Add-on service "
    ''' <summary>
    ''' True when a TCP connection to the host and port of Url can be opened within five seconds.
    ''' </summary>
    Public Shared Function IsConnectionAvailable(ByVal Url As String) As Boolean
        Try
            Dim Address As New Uri(Url)
            Using Client As New TcpClient()
                Dim Attempt As IAsyncResult = Client.BeginConnect(Address.Host, Address.Port, Nothing, Nothing)
                If Not Attempt.AsyncWaitHandle.WaitOne(5000) Then Return False
                Client.EndConnect(Attempt)
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Parameterised commands "
    Private Shared Function NewCommandWithParameters(ByVal Sql As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal NamesAndValues() As Object) As IDbCommand
        Dim Cmd As IDbCommand = Con.CreateCommand()
        Cmd.CommandText = Sql
        Cmd.Transaction = Trans
        For i As Integer = 0 To NamesAndValues.Length - 2 Step 2
            Dim P As IDbDataParameter = Cmd.CreateParameter()
            P.ParameterName = CStr(NamesAndValues(i))
            P.Value = IIf(NamesAndValues(i + 1) Is Nothing, DBNull.Value, NamesAndValues(i + 1))
            Cmd.Parameters.Add(P)
        Next
        Return Cmd
    End Function

    Private Shared Function ExecuteScalarWithParameters(ByVal Sql As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal ParamArray NamesAndValues() As Object) As Object
        Using Cmd As IDbCommand = NewCommandWithParameters(Sql, Con, Trans, NamesAndValues)
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    Friend Shared Function GetRowWithParameters(ByVal Sql As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal ParamArray NamesAndValues() As Object) As DataRow
        Dim Rows As New DataTable
        Using Cmd As IDbCommand = NewCommandWithParameters(Sql, Con, Trans, NamesAndValues)
            Rows.Load(Cmd.ExecuteReader())
        End Using
        If Rows.Rows.Count = 0 Then Return Nothing
        Return Rows.Rows(0)
    End Function

    Private Shared Function ExecuteNonQueryWithParameters(ByVal Sql As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal ParamArray NamesAndValues() As Object) As Integer
        Using Cmd As IDbCommand = NewCommandWithParameters(Sql, Con, Trans, NamesAndValues)
            Return Cmd.ExecuteNonQuery()
        End Using
    End Function
#End Region

End Class
