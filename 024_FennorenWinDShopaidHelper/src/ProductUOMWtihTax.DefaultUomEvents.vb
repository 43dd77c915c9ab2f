Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each time a drop-down in the default UOM grid closes, the chosen item's data goes into one
    ''' of three form fields, DPurchaseUOM, DSalesUOM or ReportingUOM, picked by the active row.
    ''' Cells outside rows 0 to 2 of column 1 leave all three unchanged.
    ''' </summary>
    Private Sub sprDefaultUOM_ComboCloseUp(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles sprDefaultUOM.ComboCloseUp
        Dim objcombo, objcombo1 As FarPoint.Win.FpCombo
        Dim objcombo2 As FarPoint.Win.FpCombo
        Try
            With sprDefaultUOM.ActiveSheet
                ' Only column 1 holds the drop-downs. Row 0 is the purchase UOM, row 1 the sales
                ' UOM and row 2 the reporting UOM.
                If .ActiveRowIndex = 0 And .ActiveColumnIndex = 1 Then
                    ' The type check means only combo editors are read, so the cast below is
                    ' reached only for them.
                    If TypeOf (e.EditingControl) Is FarPoint.Win.FpCombo Then
                        objcombo = CType(e.EditingControl, FarPoint.Win.FpCombo)
                        ' The stored value is the item's ItemData for the selected index, not its
                        ' displayed text.
                        DPurchaseUOM = objcombo.ItemData(objcombo.SelectedIndex)
                    End If
                End If
                ' The three row tests are separate Ifs, but the active row has a single value, so
                ' at most one of them matches on any close-up.
                If .ActiveRowIndex = 1 And .ActiveColumnIndex = 1 Then
                    If TypeOf (e.EditingControl) Is FarPoint.Win.FpCombo Then
                        objcombo1 = CType(e.EditingControl, FarPoint.Win.FpCombo)
                        DSalesUOM = objcombo1.ItemData(objcombo1.SelectedIndex)
                    End If
                End If
                If .ActiveRowIndex = 2 And .ActiveColumnIndex = 1 Then
                    If TypeOf (e.EditingControl) Is FarPoint.Win.FpCombo Then
                        objcombo2 = CType(e.EditingControl, FarPoint.Win.FpCombo)
                        ' The reporting UOM takes the same ItemData value as the purchase and
                        ' sales rows do.
                        ReportingUOM = objcombo2.ItemData(objcombo2.SelectedIndex)
                    End If
                End If
            End With
        Catch ex As Exception
            ' Errors are shown to the user as a detailed message box and are not rethrown, so the
            ' event handler returns normally.
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub sprDefaultUOM_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sprDefaultUOM.KeyUp
        Try
            ' Only Shift+Tab is handled here. Plain Tab and every other key are left to the grid's
            ' default handling.
            If e.Shift And e.KeyCode = Keys.Tab Then
                ' Shift+Tab moves back to the last row, column 1, of SprUOM.
                MoveFocus4ShiftTab(sprDefaultUOM, sprDefaultUOM.ActiveSheet.ActiveRowIndex, sprDefaultUOM.ActiveSheet.ActiveColumnIndex, SprUOM, SprUOM.ActiveSheet.RowCount - 1, 1, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub sprDefaultUOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprDefaultUOM.Enter
        Try
            ' Enter and Leave pair up: the highlight set here is cleared on Leave.
            SetFocusIndicator(sprDefaultUOM)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub sprDefaultUOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprDefaultUOM.Leave
        Try
            ' Exceptions from both focus indicator calls are swallowed, so a focus change is never
            ' interrupted by them.
            ReSetFocusIndicator(sprDefaultUOM)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' The save uses the form's current Productcode, and this handler shows nothing if the
            ' update throws.
            UpdateProductUOM(Productcode)
        Catch ex As Exception
        End Try
    End Sub
End Class
