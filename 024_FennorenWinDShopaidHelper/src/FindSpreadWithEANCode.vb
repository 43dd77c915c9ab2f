' A pick-list dialog that finds a spread-sheet row by product code, by name or by a scanned
' barcode, and leaves the chosen sheet row index in SearchIndex. One of the GetValuesFrom...
' loaders runs first: it copies rows with a non-empty code into Dt, with an Id column holding the
' sheet row index, and binds Dt to Lookup. Load then picks the search mode from option parameter
' 7. The option handlers switch the lookup's display column and show or hide the scan box, and
' BtnFind (or Enter) resolves the selection back to its Id and hides the form. SearchIndex stays
' -1 when nothing resolves.
Imports FarPoint.Win.Spread
Public Class FindSpreadWithEANCode
    Public Shared ColIndex As Integer
    Dim CodeColName As String
    Dim NameColName As String
    Dim EANcolName As String
    Dim Dt As DataTable
    Dim msgheader As String
    ''' <summary>
    ''' Result of the last find: the sheet row index of the chosen entry, or -1 when nothing was
    ''' resolved or the lookup failed.
    ''' </summary>
    Public SearchIndex As Int32 = -1

    ''' <summary>
    ''' Makes Escape work in two steps: the first Escape only sets this flag and the second hides
    ''' the form. Load clears it each time the form loads.
    ''' </summary>
    Dim EscPressed As Boolean = False
    Private Sub FindinSpread_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter has character code 13, the same value as Keys.Enter, so pressing Enter runs the
        ' same path as clicking BtnFind.
        If Asc(e.KeyChar) = Keys.Enter Then
            BtnFind_Click(sender, e)
        End If
    End Sub
    Private Sub FindinSpread_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                ' The first Escape only arms the flag and leaves the form open.
                If EscPressed = False Then
                    EscPressed = True
                    Exit Sub
                Else
                    Me.Hide()
                    EscPressed = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FindinSpread_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Val returns 0 for a non-numeric option value, so such a value falls back to code
            ' mode. A value other than 0, 1 or 2 sets up no mode at all.
            FindOption = Val(Util.GetOptionParameter(7, "Default Find Product Option In Stock Correction", True, False, Nothing, Nothing, Nothing))
            If FindOption = 0 Then
                EscPressed = False
                ' Setting Checked raises OptCode_CheckedChanged only when the value changes. The
                ' lines below set the same display and value members directly, so they still apply
                ' when the option was already checked.
                OptCode.Checked = True
                ' With no rows, Hide is queued through BeginInvoke so it runs after Load returns.
                ' SearchIndex is not reset here and keeps the value from any earlier find. If no
                ' loader has set Dt, this access throws and the Catch ends Load quietly.
                If Dt.Rows.Count = 0 Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
                    Exit Sub
                End If
                Lookup.Properties.DisplayMember = CodeColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
                Lookup.EditValue = ""
            ElseIf FindOption = 1 Then
                EscPressed = False
                OptName.Checked = True
                If Dt.Rows.Count = 0 Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
                    Exit Sub
                End If
                Lookup.Properties.DisplayMember = NameColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
                Lookup.EditValue = ""
            ElseIf FindOption = 2 Then
                EscPressed = False
                OptEAN.Checked = True
                If Dt.Rows.Count = 0 Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
                    Exit Sub
                End If
                ' EAN mode also shows the code column, because a scanned barcode is turned into a
                ' product code and matched on that column.
                Lookup.Properties.DisplayMember = CodeColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
                Lookup.EditValue = ""
            End If

            If (Util.PackageId = 1) Or (Util.PackageId = 6) Then
                msgheader = "Shopaid.Net-DE"
            Else
                msgheader = "Shopaid.Net-RE"
            End If
            ' A zero width keeps the Id key out of the visible drop-down columns while it stays
            ' the value member.
            Lookup.Properties.Columns("Id").Width = 0

        Catch ex As Exception

        End Try
    End Sub
    Private findbasedonindx As Boolean
    Dim FindOption As Int32
    ''' <summary>
    ''' Lists every sheet row with a non-empty code and keeps duplicate codes. A sheet with no rows
    ''' binds a fresh empty table, so Load will hide the form. The EAN option is hidden for this
    ''' loader.
    ''' </summary>
    Public Function GetValuesFromSpread(ByVal Spr As FpSpread, ByVal CodeColIndex As Int32, ByVal NameColIndex As Int32)
        Try

            OptEAN.Visible = False
            If Spr.ActiveSheet.RowCount > 0 Then

                CodeColName = Spr.ActiveSheet.Columns(CodeColIndex).Label
                NameColName = Spr.ActiveSheet.Columns(NameColIndex).Label
                Dt = New DataTable
                Dim Dc As DataColumn
                ' Column order matters: Id must be the third column (index 2), because
                ' BtnFind_Click reads the key back with Rw.Item(2).
                Dc = New DataColumn(CodeColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn(NameColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn("Id", System.Type.GetType("System.Int32"))
                Dt.Columns.Add(Dc)
                Dim Dr As DataRow

                For Index As Integer = 0 To Spr.ActiveSheet.RowCount - 1
                    ' Rows with an empty code are skipped, so Id values can have gaps. For
                    ' example, sheet rows 0, 2 and 3 give Ids 0, 2 and 3.
                    If (Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value) <> "") Then
                        Dr = Dt.NewRow
                        Dr(CodeColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value)
                        Dr(NameColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, NameColIndex).Value)
                        ' Id stores the sheet row index, not the position in Dt, so the caller can
                        ' jump straight to that sheet row.
                        Dr("Id") = Index
                        Dt.Rows.Add(Dr)
                    End If

                Next
            Else
                Dt = New DataTable
            End If
            Lookup.Properties.DataSource = Dt
            Lookup.EditValue = ""
            findbasedonindx = False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Like GetValuesFromSpread, but keeps only the first sheet row for each code and adds one
    ''' column per Extracol key, where each key maps to a sheet column index. Example: codes A100,
    ''' empty, A100, B7 in rows 0 to 3 give two entries, A100 with Id 0 and B7 with Id 3.
    ''' </summary>
    Public Function GetValuesFromSpreadWithoutduplicate(ByVal Spr As FpSpread, ByVal CodeColIndex As Int32, ByVal NameColIndex As Int32, ByVal Extracol As Hashtable)
        Try

            OptEAN.Visible = False
            If Spr.ActiveSheet.RowCount > 0 Then

                CodeColName = Spr.ActiveSheet.Columns(CodeColIndex).Label
                NameColName = Spr.ActiveSheet.Columns(NameColIndex).Label
                Dt = New DataTable
                Dim Dc As DataColumn
                Dc = New DataColumn(CodeColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn(NameColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn("Id", System.Type.GetType("System.Int32"))
                Dt.Columns.Add(Dc)
                If Not Extracol Is Nothing Then
                    For Each keycolname As String In Extracol.Keys
                        ' An extra column named exactly "S.Price" is typed Double. Every other
                        ' extra column is a string.
                        If keycolname = "S.Price" Then
                            Dc = New DataColumn(keycolname, System.Type.GetType("System.Double"))
                            Dt.Columns.Add(Dc)
                        Else
                            Dc = New DataColumn(keycolname, System.Type.GetType("System.String"))
                            Dt.Columns.Add(Dc)
                        End If
                    Next
                End If

                ' Holds each code already added, so a later row with the same code is skipped.
                Dim tablevw As New Hashtable
                Dim cnt As Integer = 1
                Dim Dr As DataRow

                For Index As Integer = 0 To Spr.ActiveSheet.RowCount - 1
                    If (Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value) <> "") Then
                        If Not tablevw.Contains(Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value)) Then
                            Dr = Dt.NewRow

                            Dr(CodeColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value)
                            Dr(NameColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, NameColIndex).Value)
                            Dr("Id") = Index
                            If Not Extracol Is Nothing Then
                                For Each keycolname As String In Extracol.Keys
                                    If keycolname = "S.Price" Then
                                        ' Val reads the leading number of the cell text using a
                                        ' period as the decimal sign. "12.50" gives 12.5, "12,50"
                                        ' gives 12 and "abc" gives 0.
                                        Dr(keycolname) = Val(Spr.ActiveSheet.Cells(Index, Extracol.Item(keycolname)).Text)
                                    Else
                                        Dr(keycolname) = Convert.ToString(Spr.ActiveSheet.Cells(Index, Extracol.Item(keycolname)).Value)
                                    End If
                                Next
                            End If
                            Dt.Rows.Add(Dr)
                            cnt = cnt + 1
                            ' Adding the code to tablevw here is what makes the Contains check
                            ' skip later duplicates.
                            tablevw.Add(Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value), Convert.ToString(Spr.ActiveSheet.Cells(Index, NameColIndex).Value))
                        End If
                    End If

                Next
            End If
            ' When the sheet has no rows, Dt is not replaced and keeps whatever table an earlier
            ' call left, or Nothing.
            Lookup.Properties.DataSource = Dt
            Lookup.EditValue = ""
            findbasedonindx = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' CheckedChanged also fires when the option is unchecked, so the work is done only for the
    ''' option that became checked.
    ''' </summary>
    Private Sub OptCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCode.CheckedChanged
        Try
            If OptCode.Checked = True Then
                Lookup.Properties.DisplayMember = CodeColName
                Lookup.Properties.ValueMember = "Id"
                ' The scan box's visibility is the mode flag: BtnFind_Click takes the barcode path
                ' only while txtscaneancode is visible.
                txtscaneancode.Visible = False
                BtnFind.Text = "F&ind"
                _lblCaption.Text = "Select"
                btncancel.Visible = False
                Lookup.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OptName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptName.CheckedChanged
        Try
            If OptName.Checked = True Then
                Lookup.Properties.DisplayMember = NameColName
                Lookup.Properties.ValueMember = "Id"
                txtscaneancode.Visible = False
                BtnFind.Text = "F&ind"
                _lblCaption.Text = "Select"
                btncancel.Visible = False
                Lookup.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Dim Ds As DataSet
    Dim Param As MyParameterCollection
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Try
            ' Reset first, so any path that fails to resolve a row leaves -1.
            SearchIndex = -1
            If txtscaneancode.Visible = True Then
                Ds = New DataSet
                Param = New MyParameterCollection
                Param.Add(New MyParameter("@Barcode", Trim(txtscaneancode.Text)))
                ' The stored procedure maps the trimmed barcode to a product code. If it returns
                ' no rows, SearchIndex stays -1.
                Ds = Util.GetDataSet4SP("Dsp_GetProductCode", Param, Util.UserCon, Nothing)
                If Ds.Tables(0).Rows.Count > 0 Then
                    ' In EAN mode the display member is the code column. Setting Text makes the
                    ' editor select the row with that code, which updates EditValue to that row's
                    ' Id key.
                    Lookup.Text = Ds.Tables(0).Rows(0).Item("Productcode")
                    Dim Rw As Object = Lookup.Properties.GetDataSourceRowByKeyValue(Lookup.EditValue)
                    ' Item(2) is the Id column, which holds the sheet row index. If the key
                    ' matches no row, Rw is Nothing and this access throws into the Catch.
                    SearchIndex = Rw.Item(2)
                End If
            Else
                ' The loaders set EditValue to an empty string rather than Nothing, so this test
                ' passes even before the user picks an entry. An unmatched key then fails inside
                ' the lookup and ends in the Catch.
                If Lookup.EditValue Is Nothing = False Then
                    Dim Rw As Object = Lookup.Properties.GetDataSourceRowByKeyValue(Lookup.EditValue)
                    SearchIndex = Rw.Item(2)
                End If

            End If
        Catch ex As Exception
            ' Any failure while resolving the row, such as no matching row or a database error,
            ' reports nothing found.
            SearchIndex = -1
        Finally
            ' The form hides on every path: success, no match or exception.
            Me.Hide()
        End Try
    End Sub

    Private Sub OptEAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptEAN.CheckedChanged
        Try
            If OptEAN.Checked = True Then

                ' Showing the scan box switches BtnFind_Click to the barcode path, and the Ok and
                ' cancel captions fit a scan-and-confirm flow.
                txtscaneancode.Visible = True
                BtnFind.Text = "&Ok"
                _lblCaption.Text = "Scan"
                btncancel.Visible = True
                Lookup.Properties.DisplayMember = CodeColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same as GetValuesFromSpreadWithoutduplicate, except that the EAN option is shown and the
    ''' label of the EAN column is read. The EAN column itself is not copied into Dt.
    ''' </summary>
    Public Function GetValuesFromSpreadWithoutduplicatewithEANCode(ByVal Spr As FpSpread, ByVal CodeColIndex As Int32, ByVal NameColIndex As Int32, ByVal Extracol As Hashtable, ByVal EANColIndex As Integer)
        Try

            OptEAN.Visible = True
            If Spr.ActiveSheet.RowCount > 0 Then

                CodeColName = Spr.ActiveSheet.Columns(CodeColIndex).Label
                NameColName = Spr.ActiveSheet.Columns(NameColIndex).Label
                EANcolName = Spr.ActiveSheet.Columns(EANColIndex).Label
                Dt = New DataTable
                Dim Dc As DataColumn
                Dc = New DataColumn(CodeColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn(NameColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(Dc)
                Dc = New DataColumn("Id", System.Type.GetType("System.Int32"))
                Dt.Columns.Add(Dc)


                If Not Extracol Is Nothing Then
                    For Each keycolname As String In Extracol.Keys
                        If keycolname = "S.Price" Then
                            Dc = New DataColumn(keycolname, System.Type.GetType("System.Double"))
                            Dt.Columns.Add(Dc)
                        Else
                            Dc = New DataColumn(keycolname, System.Type.GetType("System.String"))
                            Dt.Columns.Add(Dc)
                        End If
                    Next
                End If

                Dim tablevw As New Hashtable
                Dim cnt As Integer = 1
                Dim Dr As DataRow

                For Index As Integer = 0 To Spr.ActiveSheet.RowCount - 1
                    If (Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value) <> "") Then
                        If Not tablevw.Contains(Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value)) Then
                            Dr = Dt.NewRow

                            Dr(CodeColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value)
                            Dr(NameColName) = Convert.ToString(Spr.ActiveSheet.Cells(Index, NameColIndex).Value)
                            Dr("Id") = Index
                            If Not Extracol Is Nothing Then
                                For Each keycolname As String In Extracol.Keys
                                    If keycolname = "S.Price" Then
                                        Dr(keycolname) = Val(Spr.ActiveSheet.Cells(Index, Extracol.Item(keycolname)).Text)
                                    Else
                                        Dr(keycolname) = Convert.ToString(Spr.ActiveSheet.Cells(Index, Extracol.Item(keycolname)).Value)
                                    End If
                                Next
                            End If
                            Dt.Rows.Add(Dr)
                            cnt = cnt + 1
                            tablevw.Add(Convert.ToString(Spr.ActiveSheet.Cells(Index, CodeColIndex).Value), Convert.ToString(Spr.ActiveSheet.Cells(Index, NameColIndex).Value))
                        End If
                    End If

                Next
            End If
            Lookup.Properties.DataSource = Dt
            Lookup.EditValue = ""
            findbasedonindx = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Binds the supplied table as it is and ignores the sheet and column-index arguments. Dt and
    ''' the column names are left unchanged, so Load's row-count check and display members come from
    ''' an earlier loader. The supplied table needs an "Id" column at index 2 for BtnFind_Click and
    ''' Load to resolve rows.
    ''' </summary>
    Public Function GetValuesFromSpreadWithoutduplicatewithEANCode1(ByVal Spr As FpSpread, ByVal CodeColIndex As Int32, ByVal NameColIndex As Int32, ByVal Extracol As Hashtable, ByVal EANColIndex As Integer, Optional ByVal DView As DataTable = Nothing)
        Try
            OptEAN.Visible = True
            Lookup.Properties.DataSource = DView
            Lookup.EditValue = ""
            findbasedonindx = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clears only the scanned text so the user can scan again. The form stays open and SearchIndex
    ''' is unchanged.
    ''' </summary>
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            txtscaneancode.Text = ""
        Catch ex As Exception

        End Try
    End Sub
End Class
