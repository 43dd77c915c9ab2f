' Fills shared marquee state from the database, and also holds form and spread colouring helpers
' and ADO.NET factory functions of the shared Util class. LoadMarqueeInTable calls Delete on
' MarqueeMaster and runs the stored procedure named by each active MarqueeSettings row, then calls
' LoadMarqueeSetting. LoadMarqueeSetting fills shared per-slot arrays (effect, colour, font,
' header text, parameter list), indexed by the settings rows in Id order.
' LoadMarqueeProductsInDataSet then reads MarqueeMaster into one DataSet per slot, using the same
' index, and adds a text column from dsp_GetMarqueeValue. That step reads MarqueeParamList, so
' LoadMarqueeSetting must have run first.
Imports System.data
Imports System.io

Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.win.DShopaid.Maintainence
Imports Fennoren.Win.DShopaid.Transactions
Imports Fennoren.Win.DShopaid.Reports
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.win.DShopaid.AppSettings
Imports System.Web.Mail
imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.DShopaid.AnalyticReports
Imports Fennoren.Win.DShopaid.SalesPanel
Imports Fennoren.win.DShopaid.Salary
Imports Fennoren.Win.ShopaidExceptions

Partial Public Class Util
#Region "Declarations"
#End Region
#Region "Marquee"
#End Region
#Region "Marquee"

    ''' <summary>
    ''' Delete is called on MarqueeMaster through UserCon before any settings are read. Each active
    ''' settings row then names a stored procedure (SPName), and its parameter names and values come
    ''' as two parallel "|"-separated strings.
    ''' </summary>
    Public Shared Sub LoadMarqueeInTable()
        Try
            Delete("MarqueeMaster", UserCon, Nothing, Nothing)
            Dim DsMarquee As New DataSet
            Dim sp() As String = Nothing
            Dim spa() As String = Nothing
            Dim q As String
            Dim qa As String
            Dim sName As String
            Dim i As Int16
            ' Only active rows (Status=1) run a procedure here, while LoadMarqueeSetting reads
            ' every settings row so its slots line up with all Ids.
            DsMarquee = GetDataSet4Query("Select * from MarqueeSettings  where Status=1", Nothing)
            If DsMarquee.Tables(0).Rows.Count > 0 Then
                For i = 0 To DsMarquee.Tables(0).Rows.Count - 1
                    q = Trim(DsMarquee.Tables(0).Rows(i)("SPParameter"))
                    qa = Trim(DsMarquee.Tables(0).Rows(i)("SPParamValue"))
                    sName = Trim(DsMarquee.Tables(0).Rows(i)("SPName"))
                    sp = Split(q, "|")
                    spa = Split(qa, "|")
                    Dim p As New MyParameterCollection
                    ' Parameters are built only when the name string has at least one "|". The
                    ' last split piece is never used. Example: SPParameter "@From|@To|" and
                    ' SPParamValue "3||" split to three pieces each (UBound 2), so j runs 0..1 and
                    ' gives @From=3 and @To=0, then @Mid is added.
                    If UBound(sp) > 0 Then
                        For j As Int16 = 0 To UBound(sp) - 1
                            ' SPParamValue must split into at least UBound(sp) pieces, and each
                            ' non-empty piece must be numeric for CInt. Otherwise the exception
                            ' goes to the catch below and the remaining rows are not run.
                            If spa(j) <> "" Then
                                p.Add(New MyParameter(sp(j), CInt(spa(j))))
                            Else
                                p.Add(New MyParameter(sp(j), 0))
                            End If
                        Next
                        ' @Mid carries the settings row Id. Procedures run through the
                        ' no-parameter branch get no @Mid.
                        p.Add(New MyParameter("@Mid", Val(DsMarquee.Tables(0).Rows(i)("Id"))))
                        GetDataSet4SP(sName, p, UserCon, Nothing)
                    Else
                        GetDataSet4SP(sName, Nothing, UserCon, Nothing)
                    End If
                Next
                ' Runs only when at least one active row exists, so with none the shared marquee
                ' arrays keep their previous contents.
                LoadMarqueeSetting()
            End If

        Catch ex As Exception
            ' Errors are shown and swallowed, so the caller continues with whatever state was
            ' reached before the failure.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Shared Sub LoadMarqueeSetting()
        Try
            Dim DsMarquee As DataSet
            Dim DsMarquee1 As New DataSet
            Dim sp() As String = Nothing
            Dim spa() As String = Nothing
            DsMarquee1 = GetDataSet4Query("Select * From MarqueeSettings", Nothing)
            ' ReDim without Preserve clears all earlier values and makes Count+1 slots (0..Count).
            ' The extra slot keeps default values.
            ReDim MarqueeThreadEffect(DsMarquee1.Tables(0).Rows.Count)
            ReDim MarqueeTextColor(DsMarquee1.Tables(0).Rows.Count)
            ReDim MarqueeFontSize(DsMarquee1.Tables(0).Rows.Count)
            ReDim MarqueeFontStyle(DsMarquee1.Tables(0).Rows.Count)
            ReDim MarqueeHeaderText(DsMarquee1.Tables(0).Rows.Count)
            ReDim MarqueeParamList(DsMarquee1.Tables(0).Rows.Count)
            ' Only effect and colour get defaults. Font size, font style, header text and
            ' parameter list stay Nothing unless a row supplies them.
            For i = 0 To DsMarquee1.Tables(0).Rows.Count - 1
                MarqueeThreadEffect(i) = 0
                MarqueeTextColor(i) = "255,0,0,"
            Next
            DsMarquee = New DataSet
            ' Slot i is the i-th row in Id order. The first query has no ORDER BY and is used only
            ' for its row count.
            DsMarquee = GetDataSet4Query("Select * from MarqueeSettings order by Id", Nothing)
            If DsMarquee.Tables(0).Rows.Count > 0 Then
                For i = 0 To DsMarquee.Tables(0).Rows.Count - 1

                    MarqueeThreadEffect(i) = Val(DsMarquee.Tables(0).Rows(i)("Effect"))
                    If Not IsDBNull(DsMarquee.Tables(0).Rows(i)("ColorOfText")) Then MarqueeTextColor(i) = DsMarquee.Tables(0).Rows(i)("ColorOfText")
                    If Not IsDBNull(DsMarquee.Tables(0).Rows(i)("SizeOfText")) Then MarqueeFontSize(i) = DsMarquee.Tables(0).Rows(i)("SizeOfText")
                    If Not IsDBNull(DsMarquee.Tables(0).Rows(i)("StyleOfText")) Then MarqueeFontStyle(i) = DsMarquee.Tables(0).Rows(i)("StyleOfText")
                    ' Inactive rows get a Nothing parameter list. Active rows whose MarqueeName
                    ' matches no Case below also keep the Nothing left by ReDim.
                    If DsMarquee.Tables(0).Rows(i)("Status") = True Then
                        If Not IsDBNull(DsMarquee.Tables(0).Rows(i)("OptionDescription")) Then MarqueeHeaderText(i) = Trim(DsMarquee.Tables(0).Rows(i)("OptionDescription"))
                        Dim q As String = Trim(DsMarquee.Tables(0).Rows(i)("SPParameter"))
                        Dim qa As String = Trim(DsMarquee.Tables(0).Rows(i)("SPParamValue"))
                        sp = Split(q, "|")
                        spa = Split(qa, "|")
                        Select Case DsMarquee.Tables(0).Rows(i)("MarqueeName")
                            Case "Short Expiry"
                                ' Values are month offsets added to GetDate. Example: SPParamValue
                                ' "0|3|" splits to three pieces (UBound 2 > 1), so the list
                                ' becomes "today|today+3 months". With fewer pieces only spa(0) is
                                ' used.
                                If UBound(spa) > 1 Then
                                    ' Dates are joined as strings in the current culture's format
                                    ' and parsed back with CType(..., Date) in
                                    ' LoadMarqueeProductsInDataSet. The two ends therefore agree
                                    ' only under the same culture.
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(0), Integer), GetDate(Nothing, Nothing, "")) & "|" & DateAdd(DateInterval.Month, CType(spa(1), Integer), GetDate(Nothing, Nothing, ""))
                                Else
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(0), Integer), GetDate(Nothing, Nothing, ""))
                                End If
                            Case "Customer Outstanding BillDate"
                                ' These cases skip piece 0 and use pieces 1 and 2. Example:
                                ' "x|-1|0|" has UBound 3 > 2, giving "today-1 month|today". With
                                ' UBound 2 or less only piece 1 is used.
                                If UBound(spa) > 2 Then
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(1), Integer), GetDate(Nothing, Nothing, "")) & "|" & DateAdd(DateInterval.Month, CType(spa(2), Integer), GetDate(Nothing, Nothing, ""))
                                Else
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(1), Integer), GetDate(Nothing, Nothing, ""))
                                End If
                            Case "Customer Outstanding DueDate"
                                If UBound(spa) > 2 Then
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(1), Integer), GetDate(Nothing, Nothing, "")) & "|" & DateAdd(DateInterval.Month, CType(spa(2), Integer), GetDate(Nothing, Nothing, ""))
                                Else
                                    MarqueeParamList(i) = DateAdd(DateInterval.Month, CType(spa(1), Integer), GetDate(Nothing, Nothing, ""))
                                End If
                            Case "Nil Stock LastBillDate"
                                If UBound(spa) > 2 Then
                                    ' These cases keep plain integers, not dates. A non-numeric
                                    ' piece makes CType throw, and the catch ends the loop early.
                                    MarqueeParamList(i) = CType(spa(1), Integer) & "|" & CType(spa(2), Integer)
                                Else
                                    MarqueeParamList(i) = CType(spa(1), Integer)
                                End If
                            Case "Nil Stock LastGrnDate"
                                If UBound(spa) > 2 Then
                                    MarqueeParamList(i) = CType(spa(1), Integer) & "|" & CType(spa(2), Integer)
                                Else
                                    MarqueeParamList(i) = CType(spa(1), Integer)
                                End If
                            Case "Un Printed Bills"
                                If UBound(spa) > 2 Then
                                    MarqueeParamList(i) = CType(spa(1), Integer) & "|" & CType(spa(2), Integer)
                                Else
                                    MarqueeParamList(i) = CType(spa(1), Integer)
                                End If
                        End Select
                    Else
                        MarqueeParamList(i) = Nothing
                    End If
                Next
            End If

            ' CurrencyFormat is refreshed on every call, after the marquee arrays.
            CurrencyFormat = GetOptionParameter(1, "Currencysymbol", False, False, Nothing, Nothing, Nothing)
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Builds MarqueeDataSet(i) and MarqueeType(i) for slots 0..MaxMarqueeCount, and adds a
    ''' computed Marqueetext column to each slot that has rows.
    ''' </summary>
    Public Shared Sub LoadMarqueeProductsInDataSet()
        Dim DsMarkeeSetting As DataSet = Nothing
        Try
            Dim i As Int16
            DsMarkeeSetting = New DataSet
            DsMarkeeSetting = GetDataSet4Query("Select * from MarqueeSettings order by Id", Nothing)
            If DsMarkeeSetting.Tables(0).Rows.Count > 0 Then
                Dim DsSettings As DataSet = DsMarkeeSetting
                DsMarkeeSetting = New DataSet
                DsMarkeeSetting = GetDataSet4Query("Select max(MId) from MarqueeMaster", UserCon, Nothing)
                ' When MarqueeMaster is empty the maximum is DBNull, and MaxMarqueeCount keeps its
                ' previous value before being capped below.
                If Not IsDBNull(DsMarkeeSetting.Tables(0).Rows(0)(0)) Then MaxMarqueeCount = DsMarkeeSetting.Tables(0).Rows(0)(0)
                ' Caps the slot count at the settings row count. Example: 5 settings rows and max
                ' MId 3 give slots 0..3. Max MId 9 gives slots 0..5, where slot 5 uses the empty
                ' query.
                MaxMarqueeCount = Math.Min(MaxMarqueeCount, DsSettings.Tables(0).Rows.Count)
                ReDim MarqueeType(MaxMarqueeCount)
                ReDim MarqueeDataSet(MaxMarqueeCount)
                ' The loop runs to MaxMarqueeCount inclusive. The last slot normally has no rows
                ' and gets type -1.
                For i = 0 To MaxMarqueeCount
                    MarqueeDataSet(i) = New DataSet
                    ' Group slot i holds the rows of the i-th settings row in Id order, and it is
                    ' read together with MarqueeParamList(i), which LoadMarqueeSetting fills in
                    ' the same order.
                    If i < DsSettings.Tables(0).Rows.Count Then
                        MarqueeDataSet(i) = GetDataSet4Query("Select Id,ProductCode,ProductName,RefreshDateTime,Type,Mid from MarqueeMaster where Mid= " & Val(DsSettings.Tables(0).Rows(i)("Id")), UserCon, Nothing)
                    Else
                        ' The "1=0" condition returns the column layout with zero rows, so
                        ' Tables(0) exists for the second loop.
                        MarqueeDataSet(i) = GetDataSet4Query("Select Id,ProductCode,ProductName,RefreshDateTime,Type,Mid from MarqueeMaster where 1=0", UserCon, Nothing)
                    End If
                    If MarqueeDataSet(i).Tables(0).Rows.Count > 0 Then
                        MarqueeType(i) = CType(MarqueeDataSet(i).Tables(0).Rows(0)("Type"), Int16)
                        ' MarqueeRefreshTime is overwritten by each slot that has rows, so the
                        ' last such slot decides its value.
                        MarqueeRefreshTime = CType(MarqueeDataSet(i).Tables(0).Rows(0)("RefreshDateTime"), Date)
                    Else
                        MarqueeType(i) = -1
                    End If
                Next
            Else
                ' With no settings rows there is a single empty slot of type -1.
                MaxMarqueeCount = 0
                ReDim MarqueeType(0)
                ReDim MarqueeDataSet(0)
                MarqueeType(0) = -1
                MarqueeDataSet(0) = New DataSet
                ' An empty table is added so that Tables(0).Rows.Count in the second loop reads 0
                ' instead of failing.
                MarqueeDataSet(0).Tables.Add()
            End If

            Dim j As Int16
            Dim spa() As String = Nothing
            For i = 0 To MaxMarqueeCount
                If MarqueeDataSet(i).Tables(0).Rows.Count > 0 Then
                    ' Only slots with rows get the Marqueetext column, and each of their rows gets
                    ' a value below.
                    MarqueeDataSet(i).Tables(0).Columns.Add("Marqueetext")
                    For j = 0 To MarqueeDataSet(i).Tables(0).Rows.Count - 1
                        ' In VB a Nothing string compares equal to "", so slots with a Nothing
                        ' parameter list pass no date parameters. Types above 6 are not split
                        ' either.
                        If MarqueeParamList(i) <> "" And MarqueeType(i) <= 6 Then
                            spa = Split(MarqueeParamList(i), "|")
                        End If
                        Dim p As New MyParameterCollection
                        p.Add(New MyParameter("@Param", MarqueeType(i)))
                        p.Add(New MyParameter("@Code", Val(MarqueeDataSet(i).Tables(0).Rows(j)("Productcode"))))
                        If MarqueeParamList(i) <> "" And MarqueeType(i) <= 6 Then
                            ' One or two pieces pass only @FromDate from the first piece. Three or
                            ' more pieces also pass @ToDate from the second. Empty pieces are left
                            ' out.
                            If UBound(spa) <= 1 Then
                                If spa(0) <> "" Then p.Add(New MyParameter("@FromDate", CType(spa(0), Date)))
                            Else
                                If spa(0) <> "" Then p.Add(New MyParameter("@FromDate", CType(spa(0), Date)))
                                If spa(1) <> "" Then p.Add(New MyParameter("@ToDate", CType(spa(1), Date)))

                            End If
                        End If
                        Dim DsTemp As DataSet
                        ' Types above 6 skip dsp_GetMarqueeValue and get an empty text. Type -1
                        ' never reaches here, because only slots with rows are visited.
                        If MarqueeType(i) <= 6 Then
                            DsTemp = GetDataSet4SP("dsp_GetMarqueeValue", p, UserCon, Nothing)
                            If DsTemp.Tables(0).Rows.Count > 0 Then
                                ' The first column of the first returned row becomes the text. No
                                ' rows or DBNull give "".
                                If Not IsDBNull(DsTemp.Tables(0).Rows(0)(0)) Then
                                    MarqueeDataSet(i).Tables(0).Rows(j)("Marqueetext") = DsTemp.Tables(0).Rows(0)(0)
                                Else
                                    MarqueeDataSet(i).Tables(0).Rows(j)("Marqueetext") = ""
                                End If
                            Else
                                MarqueeDataSet(i).Tables(0).Rows(j)("Marqueetext") = ""
                            End If
                        Else
                            MarqueeDataSet(i).Tables(0).Rows(j)("Marqueetext") = ""
                        End If
                    Next

                End If

            Next i
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' By this point the variable refers to the max(MId) DataSet, or to the settings
            ' DataSet when no settings rows exist.
            If Not DsMarkeeSetting Is Nothing Then DsMarkeeSetting.Dispose()
        End Try
    End Sub
#End Region
#Region "Sub Format"
    ''' <summary>
    ''' Sets the form back colour and recolours Label, RadioButton and CheckBox controls. Names
    ''' starting with "_" get FColorNew and all others get FColor. Only top-level controls, group
    ''' box children and one further group box level are reached, so other containers and other
    ''' control types are left unchanged.
    ''' </summary>
    Public Shared Function ApplyColorsToFrm(ByRef ActFrm As System.Windows.Forms.Form, ByVal BkColor As System.Drawing.Color, ByVal FColor As System.Drawing.Color, ByVal FColorNew As System.Drawing.Color)
        Try
            Dim ctrlGrp As System.Windows.Forms.GroupBox
            Dim ctrl, ctrlgrpTab, ctrlGrp1Tab As System.Windows.Forms.Control
            Dim ctrlTab As System.Windows.Forms.TabControl
            ActFrm.BackColor = BkColor
            For Each ctrl In ActFrm.Controls
                If TypeOf (ctrl) Is System.Windows.Forms.GroupBox Then
                    ctrlGrp = CType(ctrl, System.Windows.Forms.GroupBox)
                    If TypeOf (ctrlGrp) Is System.Windows.Forms.GroupBox Then
                        For Each ctrlgrpTab In ctrlGrp.Controls
                            ' For a nested group box, its own labels, radio buttons and checkboxes
                            ' are coloured.
                            If TypeOf (ctrlgrpTab) Is System.Windows.Forms.GroupBox Then
                                For Each ctrlGrp1Tab In ctrlgrpTab.Controls
                                    If TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.Label Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.RadioButton Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.CheckBox Then
                                        If Microsoft.VisualBasic.Left(ctrlGrp1Tab.Name, 1) = "_" Then ctrlGrp1Tab.ForeColor = FColorNew Else ctrlGrp1Tab.ForeColor = FColor
                                    End If
                                Next
                            Else
                                ' For any other child, all of the outer group's direct labels,
                                ' radio buttons and checkboxes are recoloured. This repeats once
                                ' per such child, with the same result each time.
                                For Each ctrlGrp1Tab In ctrlGrp.Controls
                                    If TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.Label Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.RadioButton Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.CheckBox Then
                                        If Microsoft.VisualBasic.Left(ctrlGrp1Tab.Name, 1) = "_" Then ctrlGrp1Tab.ForeColor = FColorNew Else ctrlGrp1Tab.ForeColor = FColor
                                    End If
                                Next
                            End If
                        Next
                    End If
                    ' Colours the outer group's direct children once more, so a group with no
                    ' children of its own kind still gets this pass.
                    For Each ctrlGrp1Tab In ctrlGrp.Controls
                        If TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.Label Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.RadioButton Or TypeOf (ctrlGrp1Tab) Is System.Windows.Forms.CheckBox Then
                            If Microsoft.VisualBasic.Left(ctrlGrp1Tab.Name, 1) = "_" Then ctrlGrp1Tab.ForeColor = FColorNew Else ctrlGrp1Tab.ForeColor = FColor
                        End If
                    Next
                Else
                    If TypeOf (ctrl) Is System.Windows.Forms.TabControl Then
                        ctrlTab = CType(ctrl, System.Windows.Forms.TabControl)
                        ' Only the tab control's direct children (its pages) get the back colour.
                        ' Controls placed inside the pages are not visited.
                        For Each ctrlgrpTab In ctrlTab.Controls
                            ctrlgrpTab.BackColor = BkColor
                            If TypeOf (ctrlgrpTab) Is System.Windows.Forms.Label Or TypeOf (ctrlgrpTab) Is System.Windows.Forms.RadioButton Or TypeOf (ctrlgrpTab) Is System.Windows.Forms.CheckBox Then
                                If Microsoft.VisualBasic.Left(ctrlgrpTab.Name, 1) = "_" Then ctrlgrpTab.ForeColor = FColorNew Else ctrlgrpTab.ForeColor = FColor
                            End If
                        Next
                    Else
                        ' Top-level labels, radio buttons and checkboxes get the back colour as
                        ' well as the fore colour.
                        If TypeOf (ctrl) Is System.Windows.Forms.Label Or TypeOf (ctrl) Is System.Windows.Forms.RadioButton Or TypeOf (ctrl) Is System.Windows.Forms.CheckBox Then
                            ctrl.BackColor = BkColor
                            If Microsoft.VisualBasic.Left(ctrl.Name, 1) = "_" Then ctrl.ForeColor = FColorNew Else ctrl.ForeColor = FColor
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Only the active sheet is styled: column and row headers and the corner get the header
    ''' colours.
    ''' </summary>
    Public Shared Function ApplyColorsToSpread(ByRef ActiveSpread As FarPoint.Win.Spread.FpSpread, ByVal HeaderBkColor As System.Drawing.Color, ByVal HeaderFColor As System.Drawing.Color, ByVal NormalBkColor As System.Drawing.Color, ByVal AlterBkColor As System.Drawing.Color, ByVal CellFcolor As System.Drawing.Color)
        Try
            ActiveSpread.ActiveSheet.ColumnHeader.DefaultStyle.BackColor = HeaderBkColor
            ActiveSpread.ActiveSheet.ColumnHeader.DefaultStyle.ForeColor = HeaderFColor
            ActiveSpread.ActiveSheet.SheetCornerStyle.BackColor = HeaderBkColor
            ActiveSpread.ActiveSheet.RowHeader.DefaultStyle.BackColor = HeaderBkColor
            ActiveSpread.ActiveSheet.RowHeader.DefaultStyle.ForeColor = HeaderFColor
            ' The two alternating-row entries stripe data rows, with entry 0 using NormalBkColor
            ' and entry 1 using AlterBkColor. CellFcolor is the text colour for both.
            ActiveSpread.ActiveSheet.AlternatingRows(0).BackColor = NormalBkColor
            ActiveSpread.ActiveSheet.AlternatingRows(0).ForeColor = CellFcolor
            ActiveSpread.ActiveSheet.AlternatingRows(1).BackColor = AlterBkColor
            ActiveSpread.ActiveSheet.AlternatingRows(1).ForeColor = CellFcolor
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function
#End Region
#Region "DBFuctions"
    ''' <summary>
    ''' These factories return SqlClient objects through ADO.NET interfaces, so callers code only
    ''' against IDbCommand, IDbDataAdapter and IDbConnection.
    ''' </summary>
    Public Shared Function GetCommand() As IDbCommand
        Return New SqlClient.SqlCommand
    End Function
    Public Shared Function GetCommandBuilder(ByVal Adapter As IDbDataAdapter) As IDbCommand
        Return New SqlClient.SqlCommandBuilder(Adapter)
    End Function
    Public Shared Function GetDataAdapter() As IDbDataAdapter
        Return New SqlClient.SqlDataAdapter
    End Function
    ''' <summary>
    ''' The connection is created but not opened. The caller opens it and is responsible for closing
    ''' or disposing it.
    ''' </summary>
    Public Shared Function GetConnection() As IDbConnection
        Return New SqlClient.SqlConnection(GetConnectionString())
    End Function

    Public Shared Function GetWebConnection(ByVal ConnectionString As String) As IDbConnection
        Try
            ' A malformed connection string makes the SqlConnection constructor throw, and the
            ' catch turns that into Nothing. Callers must therefore check for Nothing before use.
            Return New SqlClient.SqlConnection(ConnectionString)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
#End Region
End Class
