' Builds rows of a FarPoint Spread sheet from MSXML field-definition elements, one element per
' call, and moves focus within such a sheet. The FieldName, FieldCaption, FieldType and
' DefaultValue attributes of each element decide the text written, the editor cell's type and its
' starting value. Both loaders add FieldName as a key to the caller's Hashtable, so reusing one
' table across calls makes a repeated field name throw. That exception reaches the caller. The
' first loader always appends a row with fixed columns 0 to 2, while the second writes at a given
' row and column offset and can reuse an existing row. ChangeFocusAutoList later reads the active
' row's cells to decide whether to step down a row.
Imports MSXML2
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports Fennoren.Win
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Public Class FormUtil

    ''' <summary>
    ''' Appends exactly one row to the active sheet per element. Column 0 holds the field name,
    ''' column 1 the caption and column 2 the editor cell, whose type and value depend on FieldType.
    ''' </summary>
    Shared Sub LoadStatSpreadSettings(ByRef spctrl As FarPoint.Win.Spread.FpSpread, _
                                      ByRef Node As MSXML2.IXMLDOMElement, _
                                      ByRef Hst As Hashtable)
        Try

            With spctrl.ActiveSheet

                
                ' The new row is always the last one, so every later step addresses it as RowCount
                ' - 1.
                .RowCount = .RowCount + 1
                ' Hashtable.Add throws on a key already present or on a null key, and the row has
                ' already been added when that happens.
                Hst.Add(Node.getAttribute("FieldName"), Nothing)
                .Cells(.RowCount - 1, 0).Value = Node.getAttribute("FieldName")
                ' The caption is trimmed and then gets one trailing space, so "Qty" shows as "Qty
                ' ".
                .Cells(.RowCount - 1, 1).Value = Trim(CStr(Node.getAttribute("FieldCaption"))) + " "
                .Cells(.RowCount - 1, 1).CanFocus = False
                ' Column 2 first holds the field type text. Only the branches below that write a
                ' default replace it, so a type without a default (for example Autosugestbox or
                ' AlphaNumeric) keeps the type text as its value.
                .Cells(.RowCount - 1, 2).Value = Node.getAttribute("FieldType")
                ' A FieldType matching none of these cases leaves column 2 with the default cell
                ' type and the type text written above.
                Select Case Node.getAttribute("FieldType")
                    Case OptParaType.Combobox

                        Dim i As Integer
                        ' PossibleValues is a ";"-separated list of "item-data" pairs. "1-A;2-B"
                        ' yields Items {"1","2"} and ItemData {"A","B"}.
                        Dim Str1() As String = Split(Node.getAttribute("PossibleValues"), ";")
                        Dim stritemval(UBound(Str1)) As String, DisplayVal(UBound(Str1)) As String

                        For i = 0 To UBound(Str1)

                            ' Only the first two "-" parts are kept, so "1-A-x" loses "-x". An
                            ' entry with no "-" makes myvals(1) throw IndexOutOfRangeException.
                            Dim myvals() As String = Split(Str1(i), "-")
                            stritemval(i) = myvals(0)
                            DisplayVal(i) = myvals(1)

                        Next

                        Dim ctlInfo2 = New ComboBoxCellType()
                        ctlInfo2.Items = stritemval
                        ctlInfo2.ItemData = DisplayVal
                        ctlInfo2.AutoSearch = FarPoint.Win.AutoSearch.SingleCharacter
                        ctlInfo2.Editable = False
                        ' With EditorValue set to ItemData, the cell's value is the second part of
                        ' the chosen pair, not the first.
                        ctlInfo2.EditorValue = EditorValue.ItemData
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo2

                        ' DefaultValue is used as a zero-based index into DisplayVal, not as the
                        ' value itself. For "1-A;2-B;3-C", a default of 2 stores "C", and an index
                        ' past the list throws. getAttribute yields DBNull when the attribute is
                        ' absent, which is why every default is guarded by IsDBNull.
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = DisplayVal(Node.getAttribute("DefaultValue"))

                    Case OptParaType.Number

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 0
                        ' Whole numbers from -999999 up to 99999999999999. The Pos variants below
                        ' differ only by a minimum of 0.
                        ctlInfo.MinimumValue = -999999.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")


                    ' Unlike the Pos variants, the plain float types set no minimum or maximum.
                    Case OptParaType.Floatfor2dec

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 2
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")


                    Case OptParaType.Floatfor3dec

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 3
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")


                    Case OptParaType.PosNumber

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 0
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.PosFloatfor2dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 2
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.PosFloatfor3dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 3
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")

                    ' Dates use "/" as separator in the short date format of the current culture.
                    Case OptParaType.Datetyp
                        Dim ctlInfo = New DateTimeCellType()
                        ctlInfo.DateSeparator = "/"
                        ctlInfo.DateTimeFormat = DateTimeFormat.ShortDate
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")
                    ' Text keeps the sheet's default cell type and only receives the default
                    ' value.
                    Case OptParaType.Text
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")
                    ' Autosugestbox only gets an Azure background. Its cell type and default value
                    ' are not set here.
                    Case OptParaType.Autosugestbox
                        .Cells(.RowCount - 1, 2).BackColor = Color.Azure
                    Case OptParaType.AlphaNumeric

                        Dim ctlInfo = New TextCellType()
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                    ' Percentage cells allow 0 to 100 with two decimals and a spin button.
                    Case OptParaType.Percentage
                        Dim ctlInfo = New PercentCellType()
                        ctlInfo.SpinButton = True
                        ctlInfo.DecimalPlaces = 2
                        ctlInfo.MinimumValue = 0
                        ctlInfo.MaximumValue = 100

                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.Floatfor4dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 4
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ctlInfo
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(.RowCount - 1, 2).Value = Node.getAttribute("DefaultValue")

                End Select

                ' The tooltip is attached as a popup note on the editor cell only, whatever the
                ' field type.
                If Not IsDBNull(Node.getAttribute("ToolTip")) Then
                    .Cells(.RowCount - 1, 2).Note = CStr(Node.getAttribute("ToolTip"))
                    .Cells(.RowCount - 1, 2).NoteStyle = NoteStyle.PopupNote
                End If

            End With
        Catch ex As Exception
            ' Any failure, including the duplicate-key case, goes to the caller. Rows and cells
            ' already changed stay as they are.
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Writes one field into a group of four columns starting at ColNo: caption at ColNo, value at
    ''' ColNo + 1, field name at ColNo + 2 and type at ColNo + 3. Calls with a nonzero Tag can place
    ''' several fields side by side in one row, for example ColNo 0 and ColNo 4 on the same RowNO.
    ''' </summary>
    Shared Sub LoadStatisticSettings(ByRef spctrl As FarPoint.Win.Spread.FpSpread, ByRef Node As MSXML2.IXMLDOMElement, ByRef HSt As Hashtable, _
                                     ByVal ColNo As Integer, Optional ByVal RowNO As Integer = 0, Optional ByVal Tag As Integer = 0)
        Try

            With spctrl.ActiveSheet

                ' A row is added when Tag is 0, or when RowNO lies past the last row. In both
                ' cases exactly one row is added. With Tag 0, a row is added even though the cells
                ' written are at RowNO, which need not be the new row.
                If Tag = 0 Or RowNO > .RowCount - 1 Then .RowCount = .RowCount + 1
                ' Throws on a FieldName already in HSt, before any cell of this field is written.
                HSt.Add(Node.getAttribute("FieldName"), Nothing)

                .Cells(RowNO, ColNo + 2).Value = Node.getAttribute("FieldName")
                ' Unlike LoadStatSpreadSettings, the caption is not trimmed before the space is
                ' appended.
                .Cells(RowNO, ColNo).Value = Node.getAttribute("FieldCaption") & " "
                .Cells(RowNO, ColNo + 3).Value = Node.getAttribute("FieldType")
                ' Only numeric, float, date and text types are handled here. Combobox,
                ' Autosugestbox, AlphaNumeric and Percentage elements get caption, name and type
                ' cells but no editor setup.
                Select Case Node.getAttribute("FieldType")

                    Case OptParaType.Number

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 0
                        ctlInfo.MinimumValue = -999999.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")


                    Case OptParaType.Floatfor2dec

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 2
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")


                    Case OptParaType.Floatfor3dec

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 3
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")


                    Case OptParaType.PosNumber

                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 0
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.PosFloatfor2dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 2
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.PosFloatfor3dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 3
                        ctlInfo.MinimumValue = 0.0
                        ctlInfo.MaximumValue = 99999999999999.0
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.Datetyp
                        Dim ctlInfo = New DateTimeCellType()
                        ctlInfo.DateSeparator = "/"
                        ctlInfo.DateTimeFormat = DateTimeFormat.ShortDate
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")
                    Case OptParaType.Text
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")

                    Case OptParaType.Floatfor4dec
                        Dim ctlInfo = New NumberCellType()
                        ctlInfo.DecimalPlaces = 4
                        ctlInfo.LeadingZero = LeadingZero.No
                        .Cells(RowNO, ColNo + 1).CellType = ctlInfo
                        .Cells(RowNO, ColNo + 1).HorizontalAlignment = CellHorizontalAlignment.Right
                        If Not IsDBNull(Node.getAttribute("DefaultValue")) Then .Cells(RowNO, ColNo + 1).Value = Node.getAttribute("DefaultValue")

                End Select
                ' Both the caption and value cells are locked and unfocusable, so the sheet only
                ' displays the value. The name and type cells are left as they are.
                .Cells(RowNO, ColNo).Locked = True
                .Cells(RowNO, ColNo).CanFocus = False
                .Cells(RowNO, ColNo + 1).Locked = True
                .Cells(RowNO, ColNo + 1).CanFocus = False
            End With
        Catch ex As Exception
            ' Exceptions from HSt.Add or cell access propagate to the caller.
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Inspects the active row: when its column 2 Tag is numeric and nonzero, KeyChk is True and
    ''' column 5 holds 11, the active cell moves to column 2 of the next row. Every path, including
    ''' the error path, returns False.
    ''' </summary>
    Shared Function ChangeFocusAutoList(ByVal SprCtrl1 As FarPoint.Win.Spread.FpSpread, ByVal KeyChk As Boolean) As Boolean
        Try
            With SprCtrl1.ActiveSheet

                ' Val turns the Tag into a number, so a Tag like "3" counts as set and "0" or
                ' non-numeric text does not. And evaluates both sides, unlike AndAlso.
                If Val(.Cells(.ActiveRowIndex, 2).Tag) <> 0 And KeyChk = True Then
                    ' Column 5 is compared with the number 11. Any other value skips the move, but
                    ' the function still returns False.
                    If .Cells(.ActiveRowIndex, 5).Value = 11 Then
                        .SetActiveCell(.ActiveRowIndex + 1, 2)
                        SprCtrl1.Focus()
                    End If
                    ' Falling past this block reaches End Function, which also yields False for a
                    ' Boolean function.
                    Return False
                End If
            End With

        Catch ex As Exception
            ' Errors are shown to the user instead of being rethrown, with the Information icon
            ' and msgheader as caption.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

End Class
