' Lets the user choose which columns of another FarPoint spread are shown, how wide and locked
' they are and in what order, then saves the choice through SpreadHeaderInfo under the module and
' spread name. LaodSprSettings copies each column of the target spread into one row of sprsettings
' and one MasterField node of an XML document in the same order. Ctrl+Up/Down and row drags
' reorder the XML nodes; key moves and drops onto a locked position then rebuild the sheet from
' the XML. OK joins the rows into pipe-separated strings and updates or creates the stored record.
' The connection is opened on Load and closed when the form is disposed, so ModuleName and
' Lockedcol must be set before the form loads, and LaodSprSettings must run before any reorder.
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Public Class sprDisplaysettings
    Private sprtemp As FarPoint.Win.Spread.FpSpread
    Private LCCOL() As String
    ''' <summary>
    ''' Keys are "i" plus each entry of the locked list. A row whose 1-based position matches a key
    ''' cannot be dragged, and a drop onto it is undone.
    ''' </summary>
    Private hLockcol As Hashtable
    ''' <summary>
    ''' Pipe-separated 1-based row positions, e.g. "1|2" protects the first two rows; read in Load.
    ''' </summary>
    Public Lockedcol As String
    Public ModuleName As String
    ''' <summary>
    ''' Holds one MasterField node per sheet row in the current row order; the reorder handlers move
    ''' its nodes and rebuild the sheet from it.
    ''' </summary>
    Private XmlDoc As MSXML2.DOMDocument
    Private XmlDoc2 As MSXML2.DOMDocument
    ''' <summary>
    ''' Reassigned by each loop that fills or rebuilds rows, so it holds no value between calls.
    ''' </summary>
    Private Node As MSXML2.IXMLDOMElement
    Private Nodes As MSXML2.IXMLDOMNodeList
    Private poschg As Boolean
    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Private MsgHeader As String
    ''' <summary>
    ''' Opened in Load and closed in the Disposed handler; SpreadHeaderInfo uses it on OK.
    ''' </summary>
    Private modcon As IDbConnection
    ''' <summary>
    ''' Name of the target spread, set by LaodSprSettings; part of the key of the saved record.
    ''' </summary>
    Private spreadName As String

    Private Sub FpSpread1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprsettings.CellClick

    End Sub

    ''' <summary>
    ''' Runs after both Cancel and a successful OK, because both dispose the form.
    ''' </summary>
    Private Sub sprDisplaysettings_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If modcon IsNot Nothing Then
                If modcon.State = ConnectionState.Open Then modcon.Close()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub sprDisplaysettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The connection stays open for the life of the form.
            modcon = Util.GetConnection()
            modcon.Open()
            Dim I As Integer
            hLockcol = New Hashtable
            ' Each call creates a new table, and LaodSprSettings does the same from its own
            ' argument, so whichever runs last decides the locked positions.
            LCCOL = Split(Lockedcol, "|")
            For I = 0 To LCCOL.Length - 1
                hLockcol.Add("i" & LCCOL(I), I)
            Next
            lblHeader.Text = ModuleName
            Util.SetCursorMovementForSpread(sprsettings, ORIENTATION.HORIZONTAL)
            Util.SetFocusIndicator(sprsettings)
            ' Sets the caption used by every error box on this form.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                MsgHeader = "Shopaid.Net-DE"
            Else
                MsgHeader = "Shopaid.Net-RE"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Discards all edits: nothing is written, and disposing closes the connection.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Saves one entry per row in the current row order. E.g. rows A (selected, width 80,
    ''' unlocked), B (hidden row) and C (not selected) give names "A|B|C", visible "1|0|0", widths
    ''' "80|0|0" and locked "0|1|x", where x is C's Locked cell.
    ''' </summary>
    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim strcolname As String
            Dim strcolnames As String
            Dim strcolwidth As String
            Dim strvisible As String
            Dim strLockedcols As String
            strcolnames = ""
            strvisible = ""
            strLockedcols = ""
            strcolwidth = ""
            Dim I As Integer
            For I = 0 To sprsettings.ActiveSheet.RowCount - 1
                strcolnames = strcolnames & sprsettings.ActiveSheet.Cells(I, 1).Text & "|"
                ' Rows hidden because their column is not resizable are saved as not visible,
                ' width 0 and locked, whatever their cells hold.
                If sprsettings.ActiveSheet.Rows(I).Visible Then
                    strvisible = strvisible & IIf(Val(sprsettings.ActiveSheet.Cells(I, 0).Value) <> 0, 1, 0) & "|"
                    ' An unselected column is stored with width 0, so any width typed for it is
                    ' lost.
                    If Val(sprsettings.ActiveSheet.Cells(I, 0).Value) <> 0 Then
                        strcolwidth = strcolwidth & sprsettings.ActiveSheet.Cells(I, 2).Text & "|"
                    Else
                        strcolwidth = strcolwidth & "0|"
                    End If
                    strLockedcols = strLockedcols & IIf(Val(sprsettings.ActiveSheet.Cells(I, 4).Value) <> 0, 1, 0) & "|"

                Else
                    strvisible = strvisible & "0|"
                    strcolwidth = strcolwidth & "0|"
                    strLockedcols = strLockedcols & "1|"
                End If

            Next
            ' Drops the trailing pipe. With no rows the length would be -1, so Mid throws, the
            ' catch shows the error and nothing is saved.
            strcolwidth = Mid(strcolwidth, 1, Len(strcolwidth) - 1)
            strcolnames = Mid(strcolnames, 1, Len(strcolnames) - 1)
            strLockedcols = Mid(strLockedcols, 1, Len(strLockedcols) - 1)
            strvisible = Mid(strvisible, 1, Len(strvisible) - 1)
            ' Without a module name nothing is saved and the form stays open.
            If ModuleName = "" Then
                Exit Sub
            End If
            ' Filter for the stored record; single quotes are doubled so names containing them
            ' stay inside the string literals.
            strcolname = "ModuleName = '" & Replace(ModuleName, "'", "''") & "' and SpreadName = '" & Replace(spreadName, "'", "''") & "'"
            Dim colinfo As Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo
            ' Loads the matching record; if none exists, a new one is created and given the module
            ' and spread name that the filter above looks for.
            Try
                colinfo = New Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(strcolname, modcon, Nothing, False)
            Catch ex As SpreadHeaderInfoNotFoundException
                colinfo = New Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(modcon, Nothing)

                With colinfo
                    .ModuleName = ModuleName
                    .SpreadName = spreadName
                End With
            End Try

            With colinfo
                .ColumnIndexes = strcolnames
                .ColumnWidth = strcolwidth
                .LockedColumn = strLockedcols
                .VisibleColumn = strvisible
                .Update()
            End With

            ' Reached only after Update succeeds; on an exception the form stays open with the
            ' message.
            Me.Dispose()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub


    ''' <summary>
    ''' Each column of spr's active sheet becomes a row and a MasterField node, and lockedcol sets
    ''' the positions that cannot be dragged. It creates XmlDoc, which the reorder handlers need.
    ''' </summary>
    Public Sub LaodSprSettings(ByRef spr As FarPoint.Win.Spread.FpSpread, ByVal lockedcol As String)
        Try
            Dim colIndex As Integer
            Dim counter As Integer
            LCCOL = Split(lockedcol, "|")
            ' Clears rows from any earlier call so sheet rows and XML nodes start together.
            sprsettings.ActiveSheet.RowCount = 0
            spreadName = spr.Name
            sprtemp = New FarPoint.Win.Spread.FpSpread
            sprtemp = spr
            XmlDoc = New MSXML2.DOMDocument
            XmlDoc.loadXML("<MasterXMLIsland></MasterXMLIsland>")
            counter = 0
            For colIndex = 0 To spr.ActiveSheet.ColumnCount - 1
                sprsettings.ActiveSheet.RowCount += 1
                Node = XmlDoc.createElement("MasterField")
                ' Both branches fill the row the same way. Only the XML IsVisible differs: it
                ' comes from width, while the Select cell comes from the Visible flag. Each rebuild
                ' from XML first copies the rows into it, so the Select cell is what it shows.
                If spr.ActiveSheet.ColumnHeader.Columns(colIndex).Width <= 0 Then
                    sprsettings.ActiveSheet.Cells(counter, 0).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Visible, 1, 0)
                    sprsettings.ActiveSheet.Cells(counter, 1).Text = spr.ActiveSheet.ColumnHeader.Columns(colIndex).Label
                    sprsettings.ActiveSheet.Cells(counter, 1).Locked = True
                    sprsettings.ActiveSheet.Cells(counter, 1).CanFocus = False
                    sprsettings.ActiveSheet.Cells(counter, 2).Text = spr.ActiveSheet.ColumnHeader.Columns(colIndex).Width
                    sprsettings.ActiveSheet.Cells(counter, 3).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).CanFocus, 1, 0)
                    sprsettings.ActiveSheet.Cells(counter, 4).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Locked, 1, 0)
                    Node.setAttribute("IsVisible", 0)
                    Node.setAttribute("FieldCaption", spr.ActiveSheet.ColumnHeader.Columns(colIndex).Label)
                    Node.setAttribute("Width", spr.ActiveSheet.ColumnHeader.Columns(colIndex).Width)
                    Node.setAttribute("Focus", IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).CanFocus, 1, 0))
                    Node.setAttribute("Locked", IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Locked, 1, 0))
                Else
                    sprsettings.ActiveSheet.Cells(counter, 0).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Visible, 1, 0)
                    sprsettings.ActiveSheet.Cells(counter, 1).Text = spr.ActiveSheet.ColumnHeader.Columns(colIndex).Label
                    sprsettings.ActiveSheet.Cells(counter, 1).Locked = True
                    sprsettings.ActiveSheet.Cells(counter, 1).CanFocus = False
                    sprsettings.ActiveSheet.Cells(counter, 2).Text = spr.ActiveSheet.ColumnHeader.Columns(colIndex).Width
                    sprsettings.ActiveSheet.Cells(counter, 3).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).CanFocus, 1, 0)
                    sprsettings.ActiveSheet.Cells(counter, 4).Value = IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Locked, 1, 0)
                    Node.setAttribute("IsVisible", 1)
                    Node.setAttribute("FieldCaption", spr.ActiveSheet.ColumnHeader.Columns(colIndex).Label)
                    Node.setAttribute("Width", spr.ActiveSheet.ColumnHeader.Columns(colIndex).Width)
                    Node.setAttribute("Focus", IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).CanFocus, 1, 0))
                    Node.setAttribute("Locked", IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Locked, 1, 0))
                End If
                ' A column that cannot be resized is marked Hidden and its row is hidden; rebuilds
                ' read this attribute to hide the row again.
                Node.setAttribute("Hidden", IIf(spr.ActiveSheet.ColumnHeader.Columns(colIndex).Resizable, 0, 1))
                If Not spr.ActiveSheet.ColumnHeader.Columns(colIndex).Resizable Then
                    sprsettings.ActiveSheet.Rows(counter).Visible = False
                End If

                counter = counter + 1
                XmlDoc.documentElement.appendChild(Node)

            Next
            XmlDoc2 = New MSXML2.DOMDocument
            XmlDoc2 = XmlDoc
            Dim I As Integer
            ' Keys match the "i" & (index + 1) form tested by the drag handlers. A repeated
            ' position makes Add throw, and the catch reports it.
            hLockcol = New Hashtable
            For I = 0 To LCCOL.Length - 1
                hLockcol.Add("i" & LCCOL(I).ToString, I)
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub


    Private Sub sprsettings_ColumnDragMove(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.DragMoveEventArgs) Handles sprsettings.ColumnDragMove

    End Sub

    Private Sub sprsettings_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprsettings.GotFocus
        Util.SetFocusIndicator(sprsettings)
    End Sub

    ''' <summary>
    ''' Ctrl+Up or Ctrl+Down moves a column one place in the XML and rebuilds the sheet from it.
    ''' </summary>
    Private Sub sprsettings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sprsettings.KeyUp
        Try
            ' Rows 0 and 1 never move by keys: the active row must be past 1, and at row 2 Down is
            ' refused because it would move node 1.
            If sprsettings.ActiveSheet.ActiveRowIndex > 1 And Not (sprsettings.ActiveSheet.ActiveRowIndex = 2 And e.KeyCode = Keys.Down) Then
                Dim rowindex As Int64
                rowindex = sprsettings.ActiveSheet.ActiveRowIndex
                If e.Control And (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) Then
                    ' Copies every row's edits into the XML first, because the rebuild below
                    ' overwrites the sheet from it. The order still matches, so both indexes are
                    ' 0.
                    SyncXmlFromSheet(0, 0)

                    If e.Control And e.KeyCode = Keys.Up Then
                        Dim Node1 As MSXML2.IXMLDOMNode
                        Dim Node2 As MSXML2.IXMLDOMElement
                        Dim Nroot As MSXML2.IXMLDOMElement
                        Nroot = XmlDoc.documentElement

                        ' Moves the node below the active row in front of the active row's node,
                        ' e.g. active row 3 swaps nodes 3 and 4.
                        Node1 = Nroot.childNodes.item(sprsettings.ActiveSheet.ActiveRowIndex + 1)
                        Node2 = Nroot.childNodes.item(sprsettings.ActiveSheet.ActiveRowIndex)
                        Nroot.insertBefore(Node1, Node2)
                        poschg = True
                    ElseIf e.Control And e.KeyCode = Keys.Down Then
                        Dim Node1 As MSXML2.IXMLDOMNode
                        Dim Node2 As MSXML2.IXMLDOMElement
                        Dim Nroot As MSXML2.IXMLDOMElement
                        Nroot = XmlDoc.documentElement
                        ' Moves the node above the active row to just before node active+1, e.g.
                        ' active row 3 swaps nodes 2 and 3. At the last row item returns Nothing,
                        ' and insertBefore then appends.
                        Node1 = Nroot.childNodes.item(sprsettings.ActiveSheet.ActiveRowIndex - 1)
                        Node2 = Nroot.childNodes.item(sprsettings.ActiveSheet.ActiveRowIndex + 1)
                        Nroot.insertBefore(Node1, Node2)
                        poschg = True

                    End If
                    Nodes = XmlDoc.selectNodes("//MasterXMLIsland/MasterField")
                    ' Clearing the rows also drops their hidden state, so Hidden is applied again
                    ' row by row and the active row is restored afterwards.
                    sprsettings.ActiveSheet.RowCount = 0
                    With sprsettings.ActiveSheet
                        For Each Node In Nodes
                            .RowCount += 1
                            ' Any IsVisible value other than 1 shows as unselected.
                            .Cells(.RowCount - 1, 0).Value = IIf(Node.getAttribute("IsVisible") <> 1, 0, 1)
                            .Cells(.RowCount - 1, 1).Value = Node.getAttribute("FieldCaption")
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("Width")
                            .Cells(.RowCount - 1, 3).Value = Node.getAttribute("Focus")
                            .Cells(.RowCount - 1, 4).Value = Node.getAttribute("Locked")
                            .Cells(.RowCount - 1, 1).Locked = True
                            .Cells(.RowCount - 1, 1).CanFocus = False
                            If Node.getAttribute("Hidden") = 1 Then .Rows(.RowCount - 1).Visible = False

                        Next


                    End With
                    ' Restores the active row saved before the rebuild.
                    sprsettings.ActiveSheet.SetActiveCell(rowindex, 0)

                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub sprsettings_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprsettings.Move

    End Sub

    Private Sub sprsettings_RowDragMove(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.DragMoveEventArgs) Handles sprsettings.RowDragMove
        ' Refuses to start dragging a row whose 1-based position is in the locked list.
        If hLockcol.ContainsKey("i" & (e.Index + 1)) Then
            e.Cancel = True

        End If
    End Sub

    Private Sub sprsettings_RowDragMoveCompleted(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.DragMoveCompletedEventArgs) Handles sprsettings.RowDragMoveCompleted
        Try
            ' The XML still has the old order, so syncing with the move mapping and rebuilding
            ' puts every row back in place while keeping its edits.
            If hLockcol.ContainsKey("i" & (e.ToIndex + 1)) Then
                SyncXmlFromSheet(e.FromIndex, e.ToIndex)
                Nodes = XmlDoc.selectNodes("//MasterXMLIsland/MasterField")
                sprsettings.ActiveSheet.RowCount = 0
                With sprsettings.ActiveSheet
                    For Each Node In Nodes
                        .RowCount += 1
                        .Cells(.RowCount - 1, 0).Value = IIf(Node.getAttribute("IsVisible") <> 1, 0, 1)
                        .Cells(.RowCount - 1, 1).Value = Node.getAttribute("FieldCaption")
                        .Cells(.RowCount - 1, 2).Value = Node.getAttribute("Width")
                        .Cells(.RowCount - 1, 3).Value = Node.getAttribute("Focus")
                        .Cells(.RowCount - 1, 4).Value = Node.getAttribute("Locked")
                        .Cells(.RowCount - 1, 1).Locked = True
                        .Cells(.RowCount - 1, 1).CanFocus = False
                        If Node.getAttribute("Hidden") = 1 Then .Rows(.RowCount - 1).Visible = False
                    Next
                End With
                Exit Sub
            End If
            poschg = True
            ' Moving up, the node goes before the node at ToIndex; moving down, before ToIndex+1.
            ' E.g. From 1 To 3 on A B C D E gives A C D B E; at the last row item returns Nothing
            ' and insertBefore appends.
            If e.FromIndex > e.ToIndex Then
                Dim Node1 As MSXML2.IXMLDOMNode
                Dim Node2 As MSXML2.IXMLDOMElement
                Dim Nroot As MSXML2.IXMLDOMElement
                Nroot = XmlDoc.documentElement

                Node1 = Nroot.childNodes.item(e.FromIndex)
                Node2 = Nroot.childNodes.item(e.ToIndex)
                Nroot.insertBefore(Node1, Node2)

            Else
                Dim Node1 As MSXML2.IXMLDOMNode
                Dim Node2 As MSXML2.IXMLDOMElement
                Dim Nroot As MSXML2.IXMLDOMElement
                Nroot = XmlDoc.documentElement
                Node1 = Nroot.childNodes.item(e.FromIndex)
                Node2 = Nroot.childNodes.item(e.ToIndex + 1)
                Nroot.insertBefore(Node1, Node2)

            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the Select, Width and Locked cells of each row into its XML node. fromIndex and
    ''' toIndex describe a row move already made in the sheet but not in the XML; pass equal values
    ''' when both are in the same order.
    ''' </summary>
    Private Sub SyncXmlFromSheet(ByVal fromIndex As Integer, ByVal toIndex As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim N As MSXML2.IXMLDOMElement
        With sprsettings.ActiveSheet
            For I = 0 To .RowCount - 1
                J = I
                ' The dropped row came from fromIndex.
                If I = toIndex Then
                    J = fromIndex
                ElseIf fromIndex > toIndex And I > toIndex And I <= fromIndex Then
                    J = I - 1
                ElseIf fromIndex < toIndex And I >= fromIndex And I < toIndex Then
                    J = I + 1
                End If
                N = XmlDoc.documentElement.childNodes.item(J)
                ' Only Select, Width and Locked are copied; FieldCaption, Focus and Hidden keep
                ' their node values.
                N.setAttribute("IsVisible", IIf(Val(.Cells(I, 0).Value) <> 0, 1, 0))
                N.setAttribute("Width", .Cells(I, 2).Text)
                N.setAttribute("Locked", IIf(Val(.Cells(I, 4).Value) <> 0, 1, 0))
            Next
        End With
    End Sub

End Class
