' Shows a search dialog over a spreadsheet: one of the two GetValuesFromSpread methods copies the
' active sheet's code and name cells into a DataTable and binds it to the Lookup editor. Each
' table row keeps its sheet row number in an "Id" column. The Load handler reads that table, so a
' Get method must run before the form is first shown. The option buttons switch the Lookup's
' display column between code and name. Find, or Enter, writes the chosen row's sheet index to
' SearchIndex and hides the form, and the caller reads SearchIndex afterwards.
Imports DevExpress.XtraEditors.Repository
Imports Fennoren.Win.Shopaid
Public Class FindinSpread
    Public Shared ColIndex As Integer
    ''' <summary>
    ''' Holds the sheet column labels, used both as DataTable column names and as Lookup
    ''' DisplayMember values.
    ''' </summary>
    Dim CodeColName As String
    Dim NameColName As String
    Dim EANcolName As String
    Dim Dt As DataTable
    Dim msgheader As String
    ''' <summary>
    ''' Holds the sheet row of the last selection, or -1 when lookup failed; it keeps its previous
    ''' value when the Lookup has no value at all.
    ''' </summary>
    Public SearchIndex As Integer = -1
    ''' <summary>
    ''' Makes Escape need two presses to hide the dialog; Load clears it again.
    ''' </summary>
    Dim EscPressed As Boolean = False
    Dim findbasedonindx As Boolean
    Dim FindOption As Integer
    Private Sub FindinSpread_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Asc of the Enter character is 13, the same value as Keys.Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            BtnFind_Click(sender, e)
        End If
    End Sub

    Private Sub FindinSpread_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                ' The first Escape only arms the flag, and the second hides and disarms.
                If EscPressed = False Then
                    EscPressed = True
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
            EscPressed = False
            OptName.Checked = True
            ' Hide is queued with BeginInvoke so it runs after Load has returned, rather than from
            ' inside Load.
            If Dt.Rows.Count = 0 Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide)) : Exit Sub
            Lookup.Properties.DisplayMember = NameColName
            Lookup.Properties.ValueMember = "Id"
            Lookup.Focus()
            Lookup.EditValue = ""
            ' Package ids 1 and 6 get the DE header and all others get RE.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                msgheader = "Shopaid.Net-DE"
            Else
                msgheader = "Shopaid.Net-RE"
            End If
            ' Width 0 hides the Id column in the drop-down while it stays the ValueMember.
            Lookup.Properties.Columns("Id").Width = 0
        Catch ex As Exception

        End Try

    End Sub

    Public Function GetValuesFromSpread(ByVal Spr As FarPoint.Win.Spread.FpSpread, ByVal CodeColIndex As Integer, ByVal NameColIndex As Integer)
        Try
            OptEAN.Visible = False
            ' With no rows, an empty table is bound.
            Dt = New DataTable
            If Spr.ActiveSheet.RowCount > 0 Then

                CodeColName = Spr.ActiveSheet.Columns(CodeColIndex).Label
                NameColName = Spr.ActiveSheet.Columns(NameColIndex).Label
                Dt = New DataTable
                Dim col As DataColumn
                Dim Row As DataRow

                col = New DataColumn(CodeColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(col)

                col = New DataColumn(NameColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(col)

                ' Id is the third column (index 2), which BtnFind_Click reads back as the sheet
                ' row number.
                col = New DataColumn("Id", System.Type.GetType("System.Int32"))
                Dt.Columns.Add(col)

                For i As Integer = 0 To Spr.ActiveSheet.RowCount - 1
                    ' Rows with an empty code are skipped, so Ids can have gaps: filled rows 0 and
                    ' 2 give Ids 0 and 2.
                    If Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value) = "" Then
                    Else
                        Row = Dt.NewRow
                        Row(CodeColName) = Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value)
                        Row(NameColName) = Convert.ToString(Spr.ActiveSheet.Cells(i, NameColIndex).Value)
                        Row("Id") = i
                        Dt.Rows.Add(Row)
                    End If
                Next
            End If
            Lookup.Properties.DataSource = Dt
            Lookup.EditValue = ""
            findbasedonindx = False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Extracol maps extra DataTable column names to sheet column indexes. Those columns are added
    ''' after Id, so Id stays at index 2.
    ''' </summary>
    Public Function GetValuesFromSpreadWithoutduplicate(ByVal Spr As FarPoint.Win.Spread.FpSpread, ByVal CodeColIndex As Integer, ByVal NameColIndex As Integer, ByVal Extracol As Hashtable)
        Try
            OptEAN.Visible = False
            If Spr.ActiveSheet.RowCount > 0 Then
                CodeColName = Spr.ActiveSheet.Columns(CodeColIndex).Label
                NameColName = Spr.ActiveSheet.Columns(NameColIndex).Label
                Dt = New DataTable
                Dim col As DataColumn
                Dim Row As DataRow

                col = New DataColumn(CodeColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(col)

                col = New DataColumn(NameColName, System.Type.GetType("System.String"))
                Dt.Columns.Add(col)

                col = New DataColumn("Id", System.Type.GetType("System.Int32"))
                Dt.Columns.Add(col)
                If Extracol IsNot Nothing Then


                    For Each key As String In Extracol.Keys
                        ' "S.Price" is typed Double so it sorts and filters numerically, while
                        ' every other extra column is text.
                        If key = "S.Price" Then
                            col = New DataColumn(key, System.Type.GetType("System.Double"))
                            Dt.Columns.Add(col)
                        Else
                            col = New DataColumn(key, System.Type.GetType("System.String"))
                            Dt.Columns.Add(col)
                        End If
                    Next
                End If

                ' Keyed by code, so only the first row with a given code is kept: codes A, B, A on
                ' rows 0 to 2 give Ids 0 and 1.
                Dim hshCND As New Hashtable
                Dim sno As Integer = 1
                For i As Integer = 0 To Spr.ActiveSheet.RowCount - 1
                    If Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value) = "" Then
                    Else

                        If hshCND.Contains(Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value)) = False Then
                            Row = Dt.NewRow
                            Row(CodeColName) = Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value)
                            Row(NameColName) = Convert.ToString(Spr.ActiveSheet.Cells(i, NameColIndex).Value)
                            Row("Id") = i
                            If Extracol IsNot Nothing Then
                                For Each key As String In Extracol.Keys
                                    If key = "S.Price" Then
                                        ' Val reads the leading number of the displayed text:
                                        ' "12.50" gives 12.5 and text with no leading number gives
                                        ' 0.
                                        Row(key) = Val(Spr.ActiveSheet.Cells(i, CInt(Extracol(key))).Text)
                                    Else
                                        Row(key) = Convert.ToString(Spr.ActiveSheet.Cells(i, CInt(Extracol(key))).Value)
                                    End If
                                Next
                            End If
                            Dt.Rows.Add(Row)
                            sno = sno + 1
                            hshCND.Add(Convert.ToString(Spr.ActiveSheet.Cells(i, CodeColIndex).Value), Convert.ToString(Spr.ActiveSheet.Cells(i, NameColIndex).Value))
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

    Private Sub OptCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCode.CheckedChanged
        Try
            ' Only the displayed column changes; the bound data and ValueMember stay the same.
            If OptCode.Checked Then
                Lookup.Properties.DisplayMember = CodeColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OptName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptName.CheckedChanged
        Try
            If OptName.Checked Then
                Lookup.Properties.DisplayMember = NameColName
                Lookup.Properties.ValueMember = "Id"
                Lookup.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Try
            Dim row As Object
            Try
                ' Looks up the bound row by its Id key and reads index 2, the Id column. An empty
                ' or unmatched EditValue leaves row as Nothing, so the late-bound call throws and
                ' SearchIndex becomes -1.
                If Lookup.EditValue IsNot Nothing Then
                    row = Lookup.Properties.GetDataSourceRowByKeyValue(Lookup.EditValue)
                    SearchIndex = row.item(2)
                End If
            Catch ex As Exception
                SearchIndex = -1
            End Try
        Finally
            ' The dialog hides whether or not a row was found.
            Me.Hide()
        End Try
    End Sub

End Class
