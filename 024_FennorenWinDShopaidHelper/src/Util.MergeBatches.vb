' Provides shared helpers for four jobs: filtering key codes for text input, applying a font
' recursively across a control tree (including spread grids), reading SQL Server facts (data file
' drive, free space, version, edition and size), and maintaining product batches. The batch
' routines first sum stock and stock-weighted item cost from the Batches table. They then merge a
' single-batch product's batches into its highest batch code through CalcUtil and write back a
' recomputed ItemCost, using the connection and transaction the caller passes. The information
' queries return a default on failure and IsSingleBatchProduct shows a message, while the batch
' routines rethrow.
Imports Fennoren
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.DShopaid.Helper.CommonFunctions
Imports DevExpress.XtraEditors


Partial Public Class Util


    ''Filter Function to accept only certain type of characters only

    Public Shared Function FilterKey(ByVal keyvalue As Integer, ByVal Mode As String) As Boolean
        ' Returns True when the key code is outside the mode's allowed set, meaning the key should
        ' be rejected. An allowed key, an unknown mode, or an exception (after a message box)
        ' falls through to the implicit False. The codes are ASCII: 48–57 are digits, 13 is Enter,
        ' 8 Backspace, 32 space, 40 and 41 parentheses, 43 plus, 45 minus and 46 period.
        Try


            ' Mode is upper-cased first, so "key_real" and "KEY_REAL" select the same case.
            Select Case UCase(Mode)
                Case "KEY_PHONE"
                    ' Phone input allows digits, space and parentheses; for example "(" (40)
                    ' returns False and is kept, while "-" (45) returns True.
                    If Not ((keyvalue > 47 And keyvalue < 58) Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 32 Or keyvalue = 40 Or keyvalue = 41) Then
                        Return True
                    End If
                Case "KEY_NUMBER_SIGN"
                    ' Signed integers accept + and - but not space or parentheses.
                    If Not ((keyvalue > 47 And keyvalue < 58) Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 43 Or keyvalue = 45) Then
                        Return True
                    End If
                Case "KEY_NUMBER"
                    ' KEY_NUMBER uses exactly the same allowed set as KEY_PHONE, so space and
                    ' parentheses are accepted here too.
                    If Not ((keyvalue > 47 And keyvalue < 58) Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 32 Or keyvalue = 40 Or keyvalue = 41) Then
                        Return True
                    End If

                Case "KEY_REAL_SIGN"
                    ' Signed reals add the decimal point to the signed-integer set; only single
                    ' keys are checked, never their count or position, so "1.2.3" passes key by
                    ' key.
                    If Not ((keyvalue > 47 And keyvalue < 58) Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 43 Or keyvalue = 45 Or keyvalue = 46) Then
                        Return True
                    End If

                Case "KEY_REAL"

                    ' Only digits, Enter, Backspace and the decimal point (46) pass here.
                    If Not ((keyvalue > 47 And keyvalue < 58) Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 46) Then
                        Return True
                    End If

            End Select
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Applies Fnt to Ctr and recursively to every child. Controls whose names start with "_", plus
    ''' lblmodcode, lblmodname and rtxtTotalPreview, keep their own font. The exception is
    ''' _lblHeader, which is themed and given the same face 4 points larger in bold, auto-sized and
    ''' docked right. No return type or value is given, so callers get Nothing.
    ''' </summary>
    Public Shared Function SetFont4AutoList(ByVal Ctr As Control, ByVal Fnt As Font)
        Dim ColFonrtset As Boolean
        Dim Ctrl As Control
        Dim objectList() As String = New String() {"lblmodcode", "lblmodname"}

        If String.Compare(Ctr.Name, "_lblHeader", True) = 0 Then
            SetTheme4Label(Ctr)
            Ctr.Font = New Font(Fnt.Name, Fnt.Size + 4, FontStyle.Bold)
            Ctr.AutoSize = True
            Ctr.Dock = DockStyle.Right
        End If

        ' The "_" prefix and objectList checks are case-sensitive; only rtxtTotalPreview is
        ' compared ignoring case.
        If Ctr.Name.StartsWith("_") = False And Array.IndexOf(objectList, Ctr.Name) = -1 Then
            If String.Compare(Ctr.Name, "rtxtTotalPreview", True) <> 0 Then
                Ctr.Font = Fnt
                ' For a spread grid, the sheet's default style and the whole column range also get
                ' Fnt; the ColumnCount > 0 test keeps an empty sheet from asking for the range 0
                ' to -1.
                If Ctr.GetType().Name.ToUpper = "FpSpread".ToUpper Then
                    CType(Ctr, Farpoint.Win.Spread.FpSpread).ActiveSheet.DefaultStyle.Font = Fnt
                    With CType(Ctr, Farpoint.Win.Spread.FpSpread).ActiveSheet
                        If .ColumnCount > 0 Then .Columns(0, .ColumnCount - 1).Font = Fnt

                    End With
                End If
            End If
        End If
        ' This block runs for any spread control, including one skipped by name above, so its
        ' columns get Fnt regardless of the name rules. Only the short type name is compared,
        ' ignoring case.
        If String.Compare(Ctr.GetType().Name, GetType(Farpoint.Win.Spread.FpSpread).Name, True) = 0 Then
            With CType(Ctr, Farpoint.Win.Spread.FpSpread)
                With .ActiveSheet
                    'set the font for each cell
                    For i As Integer = 0 To .ColumnCount - 1
                        ' Locked columns are unlocked around the font change and relocked
                        ' afterwards, so each column ends in the lock state it started with;
                        ' ColFonrtset marks which one to relock.
                        If .Columns(i).Locked = True Then
                            ColFonrtset = True
                            .Columns(i).Locked = False
                        End If
                        .Columns(i).Font = Fnt
                        If ColFonrtset = True Then
                            ColFonrtset = False
                            .Columns(i).Locked = True
                        End If
                    Next

                    .DefaultStyle.Font = Fnt
                End With
            End With
        End If

        ' Recursion reaches nested containers at any depth; a child skipped for its name still has
        ' its own children visited.
        If Ctr.HasChildren Then
            For Each Ctrl In Ctr.Controls
                SetFont4AutoList(Ctrl, Fnt)
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns the upper-cased first character of the path of the database's first file (FileId 1
    ''' in sysfiles), e.g. "d:\data\shop.mdf" gives "D". Any failure returns an empty string, which
    ''' GetDataBaseDriveFreeSpace treats as no drive.
    ''' </summary>
    Public Shared Function GetDataBaseDrive() As String
        Dim StrQry As String


        Try
            StrQry = "select  FileName from sysfiles where FileId=1"
            Return UCase(Trim(Mid(ExecuteQryNSP(UserCon, CmdType.Text, ExecuteMode.ExecuteScalar, Nothing, StrQry, Nothing, Nothing), 1, 1)))

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Finds DBDrive in the xp_fixeddrives result and divides its second column by 1024, so a drive
    ''' reporting 51200 gives 50. An empty DBDrive, an empty result, no matching drive (dv(0) then
    ''' fails) or any other error yields 0.
    ''' </summary>
    Public Shared Function GetDataBaseDriveFreeSpace(ByVal DBDrive As String) As Double
        Dim DtSet As DataSet
        Dim dt As DataTable
        Dim dv As DataView
        Dim Available As Double

        Try
            DtSet = New DataSet
            DtSet = GetDataSet4Query("EXEC master.dbo.xp_fixeddrives", UserCon, Nothing)
            If DtSet.Tables(0).Rows.Count > 0 And DBDrive <> "" Then
                dt = New DataTable
                dt = DtSet.Tables(0)
                If dt.Rows.Count > 0 Then
                    dv = New DataView(dt)
                    ' The drive text goes straight into the row filter, so it has to be a bare
                    ' letter matching the drive column, such as GetDataBaseDrive returns.
                    dv.RowFilter = "drive='" & DBDrive & "'"
                    Available = Val(dv(0)(1)) / 1024
                End If
            End If
            Return Available
        Catch ex As Exception
            Return 0.0
        End Try
    End Function

    Public Shared Function GetDataBaseVersion() As String
        Dim StrVersion As String

        Try
            StrVersion = ExecuteQryNSP(UserCon, CmdType.Text, ExecuteMode.ExecuteScalar, Nothing, "select @@version", Nothing, Nothing)
            If StrVersion <> "" Then
                If StrVersion.IndexOfAny("-") > 0 Then
                    StrVersion = Trim(StrVersion.Substring(0, StrVersion.IndexOfAny("-")))
                End If
            End If
            Return StrVersion
        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Returns SERVERPROPERTY('edition') as text, or "" on any error.
    ''' </summary>
    Public Shared Function GetDataBaseEdition() As String
        Dim StrEdition As String

        Try

            StrEdition = ExecuteQryNSP(UserCon, CmdType.Text, ExecuteMode.ExecuteScalar, Nothing, "SELECT SERVERPROPERTY ('edition')", Nothing, Nothing)

            Return StrEdition
        Catch ex As Exception
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Runs sp_helpdb for the current Database, keeps the row with that name and parses the size
    ''' text before "MB", divided by 1024. For example " 120.50 MB" gives 120.5 / 1024 ≈ 0.1177.
    ''' Text without "MB" makes Substring fail, so that case, a missing row or any error returns 0.
    ''' </summary>
    Public Shared Function GetDataBaseSize() As Double
        Dim DtSet As DataSet
        Dim dt As DataTable
        Dim dv As DataView
        Dim DBSize As Double
        Dim sp As MyParameterCollection

        Try
            DtSet = New DataSet
            sp = New MyParameterCollection
            sp.Add(New MyParameter("@DbName", Database))
            DtSet = GetDataSet4SP("sp_helpdb", sp, UserCon, Nothing)
            If DtSet.Tables(0).Rows.Count > 0 Then
                dt = New DataTable
                dt = DtSet.Tables(0)
                If dt.Rows.Count > 0 Then
                    dv = New DataView(dt)
                    dv.RowFilter = "name='" & Database & "'"
                    DBSize = Val(CStr(dv(0)(1)).Substring(0, CStr(dv(0)(1)).IndexOf("MB")).Trim()) / 1024
                End If
            End If
            Return DBSize
        Catch ex As Exception
            Return 0.0
        End Try


    End Function

    Public Shared Sub SaveTextToFile(ByVal strData As String)

    End Sub
    ''Function to Merge the Singlebatches 


    Public Shared Function MergeBatches4SingleBatch(ByVal PCode As Integer, ByVal IsSingleBatch As Boolean, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction, ByVal IsMultiLocation As Boolean, Optional ByVal MergeProd As Boolean = False) As Boolean
        ' Merges a single-batch product's batches into its highest batch code and rewrites that
        ' batch's ItemCost. With IsMultiLocation this happens per LocationID found in Batches;
        ' otherwise it covers all batches, and MergeProd forces the merge even for a product not
        ' flagged single-batch. When IsSingleBatch is False nothing is done. All queries and
        ' updates use TransCon and Trans.
        Dim CalcUtil As New CalcUtil
        Dim Dt As New DataSet
        Dim DtBatches As DataSet
        Dim DtLocationID As DataSet
        ' These are Integer, so each stock-times-cost product and the averaged ItemCost are
        ' rounded on assignment, with halves going to even (6.5 becomes 6, 7.5 becomes 8).
        Dim StockSum, ItemCost, totalItemcost, j, stock, stockValue As Integer
        Dim PurchasePrice As Double = 0
        Dim s As StockandStockValue
        Try
            If IsMultiLocation Then
                If IsSingleBatch Then

                    DtLocationID = New DataSet
                    DtLocationID = GetDataSet4Query("select LocationID from Batches where ProductCode=" & PCode & " group by Locationid ", TransCon, Trans)
                    If DtLocationID.Tables.Count > 0 Then
                        If DtLocationID.Tables(0).Rows.Count > 0 Then
                            For j = 0 To DtLocationID.Tables(0).Rows.Count - 1
                                ' Totals are reset for each location so one location's batches
                                ' never feed another's cost.
                                StockSum = 0
                                totalItemcost = 0
                                DtBatches = New DataSet
                                DtBatches = GetDataSet4Query("select * from Batches where ProductCode=" & PCode & " and LocationId=" & Val(DtLocationID.Tables(0).Rows(j)("LocationID")), TransCon, Trans)
                                If DtBatches.Tables.Count > 0 Then
                                    For i = 0 To DtBatches.Tables(0).Rows.Count - 1
                                        ' The sums are taken from the rows as they stand before
                                        ' SingleMergeBatches runs below. PurchasePrice comes from
                                        ' the first returned row only, and the query has no ORDER
                                        ' BY.
                                        StockSum = StockSum + DtBatches.Tables(0).Rows(i)("Stock")
                                        totalItemcost = totalItemcost + Val(DtBatches.Tables(0).Rows(i)("Stock")) * Val(DtBatches.Tables(0).Rows(i)("ItemCost"))
                                        If i = 0 Then
                                            PurchasePrice = Val(DtBatches.Tables(0).Rows(i)("PurchasePrice"))
                                        End If
                                    Next
                                End If
                                ' IsSingleBatchProduct is called without TransCon or Trans.
                                If IsSingleBatchProduct(Convert.ToString(PCode), False) Then
                                    ' Stock and StockValue come from CalcUtil for this product and
                                    ' location; the stock is then compared with the raw batch sum.
                                    s = CalcUtil.GettingStockandStockValue4SingleBatch(PCode, Val(DtLocationID.Tables(0).Rows(j)("LocationID")), TransCon, Trans)
                                    stock = s.Stock
                                    s = CalcUtil.GettingStockandStockValue4SingleBatch(PCode, Val(DtLocationID.Tables(0).Rows(j)("LocationID")), TransCon, Trans)
                                    stockValue = s.StockValue
                                    ' The highest batch code at this location is the batch passed
                                    ' to SingleMergeBatches and the one whose ItemCost is
                                    ' rewritten.
                                    Dt = GetDataSet4Query("select max(batchcode)as Batchcode from batches where productcode=" & PCode & " and LocationId=" & Val(DtLocationID.Tables(0).Rows(j)("LocationID")), TransCon, Trans)
                                    If Dt.Tables(0).Rows.Count > 0 Then
                                        CalcUtil.SingleMergeBatches(PCode, Dt.Tables(0).Rows(0)("Batchcode"), TransCon, Trans, GetDate(Nothing, Nothing, ""), "SingleBatchMerge")

                                    End If
                                    ' When CalcUtil's stock differs from the summed batch stock,
                                    ' ComputeItemCost gets the difference, the first row's
                                    ' purchase price and the stock value. Otherwise the
                                    ' stock-weighted average is used: batches of 10 at 5 and 30 at
                                    ' 9 give (50 + 270) / 40 = 8. A total of zero stock gives 0
                                    ' instead of dividing by zero.
                                    If stock - StockSum <> 0 Then
                                        ItemCost = CalcUtil.ComputeItemCost(stock - StockSum, PurchasePrice, 0, 0, 0, 0, False, False, False, True, 0, False, False, False, stockValue, stock)
                                    Else
                                        If StockSum <> 0 Then
                                            ItemCost = totalItemcost / StockSum
                                        Else
                                            ItemCost = 0
                                        End If
                                    End If

                                    ' Only the surviving batch is updated, matched by BatchCode
                                    ' alone.
                                    Update("Batches", "Itemcost=" & ItemCost, TransCon, Trans, "BatchCode = " & Dt.Tables(0).Rows(0)("BatchCode"), Nothing)
                                End If
                            Next
                        End If
                    End If
                End If
            Else
                ' Same steps as the per-location loop, over all of the product's batches
                ' regardless of location.
                If IsSingleBatch Then
                    StockSum = 0
                    totalItemcost = 0
                    DtBatches = New DataSet
                    DtBatches = GetDataSet4Query("select * from Batches where ProductCode=" & PCode, TransCon, Trans)
                    If DtBatches.Tables.Count > 0 Then
                        For i = 0 To DtBatches.Tables(0).Rows.Count - 1
                            StockSum = StockSum + DtBatches.Tables(0).Rows(i)("Stock")
                            totalItemcost = totalItemcost + Val(DtBatches.Tables(0).Rows(i)("Stock")) * Val(DtBatches.Tables(0).Rows(i)("ItemCost"))
                            If i = 0 Then
                                PurchasePrice = Val(DtBatches.Tables(0).Rows(i)("PurchasePrice"))
                            End If
                        Next
                    End If
                    ' MergeProd lets a caller merge a product not flagged single-batch; the
                    ' multi-location branch has no such override.
                    If IsSingleBatchProduct(Convert.ToString(PCode), False) Or MergeProd Then
                        s = CalcUtil.GettingStockandStockValue4SingleBatch(PCode, TransCon, Trans)
                        stock = s.Stock
                        s = CalcUtil.GettingStockandStockValue4SingleBatch(PCode, TransCon, Trans)
                        stockValue = s.StockValue
                        Dt = GetDataSet4Query("select max(batchcode)as Batchcode from batches where productcode=" & PCode, TransCon, Trans)
                        If Dt.Tables(0).Rows.Count > 0 Then
                            CalcUtil.SingleMergeBatches(PCode, Dt.Tables(0).Rows(0)("Batchcode"), TransCon, Trans, GetDate(Nothing, Nothing, ""), "SingleBatchMerge")
                        End If
                        If stock - StockSum <> 0 Then
                            ItemCost = CalcUtil.ComputeItemCost(stock - StockSum, PurchasePrice, 0, 0, 0, 0, False, False, False, True, 0, False, False, False, stockValue, stock)
                        Else
                            If StockSum <> 0 Then
                                ItemCost = totalItemcost / StockSum
                            Else
                                ItemCost = 0
                            End If
                        End If
                        Update("Batches", "Itemcost=" & ItemCost, TransCon, Trans, "BatchCode = " & Dt.Tables(0).Rows(0)("BatchCode"), Nothing)
                    End If


                End If
            End If
        Catch ex As Exception
            ' Errors are rethrown rather than shown, so rolling back Trans is left to the caller.
            Throw ex

        End Try
    End Function


    ''' <summary>
    ''' Performs the same merge and cost update as MergeBatches4SingleBatch, limited to batches
    ''' whose SalePrice equals SPrice, so batches at other rates stay separate. It acts only when
    ''' IsMultiLocation is True and otherwise does nothing. The single-batch test is
    ''' IsSingleBatchProductBasedOnRate.
    ''' </summary>
    Public Shared Function MergeBatches4SingleBatchBasedOnRate(ByVal PCode As Integer, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction, ByVal IsMultiLocation As Boolean, ByVal SPrice As Double) As Boolean
        Dim DtBatches As DataSet
        Dim DtLocationID As DataSet
        Dim DtBatches1 As DataSet
        Dim StockSum, ItemCost, totalItemcost, j, stock, stockValue As Integer
        Dim PurchasePrice As Double = 0
        Dim CalcUtil As New CalcUtil
        Dim s As StockandStockValue
        Try

            If IsMultiLocation Then

                DtLocationID = New DataSet
                DtLocationID = GetDataSet4Query("select LocationID from Batches where ProductCode=" & PCode & " group by Locationid ", TransCon, Trans)
                If DtLocationID.Tables.Count > 0 Then
                    If DtLocationID.Tables(0).Rows.Count > 0 Then
                        For j = 0 To DtLocationID.Tables(0).Rows.Count - 1
                            StockSum = 0
                            totalItemcost = 0
                            DtBatches = New DataSet
                            ' The SalePrice filter is an exact equality on the price written into
                            ' the query text, so only batches stored at exactly that price are
                            ' summed.
                            DtBatches = GetDataSet4Query("select * from Batches where ProductCode=" & PCode & " and LocationId=" & Val(DtLocationID.Tables(0).Rows(j)("LocationID")) & _
                                                              " and SalePrice = " & Val(SPrice), TransCon, Trans)
                            If DtBatches.Tables.Count > 0 Then
                                For i = 0 To DtBatches.Tables(0).Rows.Count - 1
                                    StockSum = StockSum + DtBatches.Tables(0).Rows(i)("Stock")
                                    totalItemcost = totalItemcost + Val(DtBatches.Tables(0).Rows(i)("Stock")) * Val(DtBatches.Tables(0).Rows(i)("ItemCost"))
                                    If i = 0 Then
                                        PurchasePrice = Val(DtBatches.Tables(0).Rows(i)("PurchasePrice"))
                                    End If
                                Next
                            End If
                            If IsSingleBatchProductBasedOnRate(Convert.ToString(PCode), False) Then
                                s = CalcUtil.GettingStockandStockValue4SingleBatchBasedOnRate(PCode, Val(DtLocationID.Tables(0).Rows(j)("LocationID")), SPrice, TransCon, Trans)
                                stock = s.Stock
                                s = CalcUtil.GettingStockandStockValue4SingleBatchBasedOnRate(PCode, Val(DtLocationID.Tables(0).Rows(j)("LocationID")), SPrice, TransCon, Trans)
                                stockValue = s.StockValue
                                ' The surviving batch is the highest batch code at this location
                                ' and rate.
                                DtBatches1 = GetDataSet4Query("select max(batchcode)as Batchcode from batches where productcode=" & PCode & " and LocationId=" & Val(DtLocationID.Tables(0).Rows(j)("LocationID")) & _
                                                              " and SalePrice = " & SPrice, TransCon, Trans)
                                If DtBatches1.Tables(0).Rows.Count > 0 Then
                                    CalcUtil.SingleMergeBatches(PCode, DtBatches1.Tables(0).Rows(0)("Batchcode"), TransCon, Trans, GetDate(Nothing, Nothing, ""), "SingleBatchMerge")

                                End If
                                ' Same cost rule as MergeBatches4SingleBatch: the stock difference
                                ' goes to ComputeItemCost, otherwise the stock-weighted average is
                                ' used, and zero stock gives 0.
                                If stock - StockSum <> 0 Then
                                    ItemCost = CalcUtil.ComputeItemCost(stock - StockSum, PurchasePrice, 0, 0, 0, 0, False, False, False, True, 0, False, False, False, stockValue, stock)
                                Else
                                    If StockSum <> 0 Then
                                        ItemCost = totalItemcost / StockSum
                                    Else
                                        ItemCost = 0
                                    End If

                                End If

                                Update("Batches", "Itemcost=" & ItemCost, TransCon, Trans, "BatchCode = " & DtBatches1.Tables(0).Rows(0)("BatchCode"), Nothing)
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex

        End Try
    End Function




    ''Function to Move History batches to Live Batches from Uploaded Inventory

    Public Shared Function MoveHistoryBatchestoLiveBatches(ByVal ProductCode As String, ByVal Batchcode As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction) As Boolean
        ' Moves one batch row from h_batches back to batches. It returns False without changes
        ' when the batch is not in history or is already live. Otherwise it copies the row with
        ' Util1.InsertTable, deletes the history row and returns True. The two existence checks
        ' pass Nothing rather than Con and Trans, while the copy and delete use them.
        Dim DtHist As DataSet
        Dim DtLive As DataSet
        Try
            ' Single quotes are doubled for the SQL string literals, e.g. "AB'C" becomes "AB''C".
            Dim SafeProductCode As String = Replace(ProductCode, "'", "''")
            Dim SafeBatchcode As String = Replace(Batchcode, "'", "''")

            DtHist = GetDataSet4Query("select * from h_batches where productcode='" & SafeProductCode & "' and batchcode='" & SafeBatchcode & "'", Nothing)
            If DtHist.Tables(0).Rows.Count = 0 Then
                Return False
            End If

            DtLive = GetDataSet4Query("select * from batches where productcode='" & SafeProductCode & "' and batchcode='" & SafeBatchcode & "'", Nothing)
            ' Refusing a batch that is already live keeps the copy from creating a second row with
            ' the same product and batch code.
            If DtLive.Tables(0).Rows.Count > 0 Then
                Return False
            End If


            ' The insert comes before the delete so the history row still exists if the copy
            ' fails; exceptions propagate so the caller can roll back Trans.
            Util1.InsertTable(Con, Trans, "h_batches", "batches", "productcode ='" & SafeProductCode & "' and batchcode='" & SafeBatchcode & "'", Nothing, Nothing, Nothing, Nothing)
            Delete("h_batches", Con, Trans, "productcode ='" & SafeProductCode & "' and batchcode='" & SafeBatchcode & "'")

            Return True
        Catch ex As Exception
            Throw ex

        End Try


    End Function

    'Function to check Singlebatch or not
    Public Shared Function IsSingleBatchProduct(ByVal Pcode As Integer, Optional ByVal Msg_Prompt As Boolean = False) As Boolean
        ' Returns True when an active product has ISSingleBatch set, optionally telling the user
        ' that no new batch can be created. A NULL flag counts as 0. A missing or inactive
        ' product, or an error (shown in a message box), falls through to the implicit False.
        Try
            Dim Dt As New DataSet

            ' "with (nolock)" reads without waiting on other sessions' locks, and no transaction
            ' is passed, so uncommitted changes made elsewhere can be seen.
            Dt = GetDataSet4Query("Select isnull(ISSingleBatch,0) from Products with (nolock) where Productcode =" & Pcode & " and Isactive = 1", Nothing)
            If Dt.Tables(0).Rows.Count > 0 Then
                If CBool(Dt.Tables(0).Rows(0)(0)) Then
                    If Msg_Prompt = True Then
                        XtraMessageBox.Show("Can't create new batch for single batch Products", "SHOPAID.NET", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                    Return True
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

End Class
