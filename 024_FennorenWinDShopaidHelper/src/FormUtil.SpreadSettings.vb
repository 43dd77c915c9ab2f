' Turns one XML field-definition element into a row of a Spread grid where a parameter value is
' entered, with the input cell's type chosen from the element's FieldType. Each call appends to
' the end of the active sheet, so calling it once per element builds the grid in call order. The
' hashtable passed in is shared across calls and gathers the names of fields whose FieldType is
' nonzero. Columns beside the caption and input cell hold the mandatory flag, field type, stored
' value and lookup settings for later reading. The SingleSelectionCombo case fills its choices
' from two database queries.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class FormUtil

    '2501 Code change added to load setting for spread
    ''' <summary>
    ''' Adds one row to the end of the active sheet for the given field element, or two rows when
    ''' the field falls to Case Else. Columns: 0 field name, 1 caption, 2 input cell, 3 mandatory
    ''' marker, 4 mandatory flag (1 or 0), 5 field type, 6 stored value, 7 to 9 the Asb master
    ''' class, input field and output field. The Node parameter hides the shared Node field, so
    ''' every read below uses the caller's element.
    ''' </summary>
    Public Shared Sub LoadSpreadSettings(ByRef spctrl As FarPoint.Win.Spread.FpSpread, ByRef Node As MSXML2.IXMLDOMElement, ByRef Hmod As System.Collections.Hashtable)
        ' One GeneralCellType instance is made per call and reused for column 3 of every
        ' non-mandatory row this call adds, including the Re-Type row, so a change to it affects
        ' all those cells.
        Dim hColumns As New FarPoint.Win.Spread.CellType.GeneralCellType
        Try
            ' Rows always go to whichever sheet is active when the call is made.
            With spctrl.ActiveSheet
                ' RowCount grows first, so every RowCount - 1 index below points at the new last
                ' row. For example, an empty sheet goes from 0 to 1 rows and the new row is index
                ' 0.
                .RowCount = .RowCount + 1
                ' Hashtable.Add throws when the key is already present, so a second element with
                ' the same FieldName and a nonzero FieldType makes the call fail after the row has
                ' been added. The value stored under the key is Nothing.
                If Node.getAttribute("FieldType") <> 0 Then
                    Hmod.Add(Node.getAttribute("FieldName"), Nothing)
                End If
                .Cells(.RowCount - 1, 0).Value = Trim(Node.getAttribute("FieldName"))
                ' The caption gets a trailing space. The Case Else branch reads this cell's text
                ' back when it builds the Re-Type caption, so the space is carried into that
                ' caption too.
                .Cells(.RowCount - 1, 1).Value = Trim(Node.getAttribute("FieldCaption")) & " "
                ' An IsMandatory of -1 (VB True) marks the field mandatory and stores 1 in column
                ' 4. Any other value stores 0 and puts the image-less general cell type in column
                ' 3.
                If Node.getAttribute("IsMandatory") <> -1 Then
                    hColumns.BackgroundImage = Nothing
                    .Cells(.RowCount - 1, 3).CellType = hColumns
                    .Cells(.RowCount - 1, 4).Value = 0
                Else
                    .Cells(.RowCount - 1, 4).Value = 1
                End If
                .Cells(.RowCount - 1, 5).Value = Node.getAttribute("FieldType")
                .Cells(.RowCount - 1, 6).Value = Node.getAttribute("ParameterValue")
                .Cells(.RowCount - 1, 7).Value = Node.getAttribute("AsbMasterClass")
                .Cells(.RowCount - 1, 8).Value = Node.getAttribute("AsbInputField")
                .Cells(.RowCount - 1, 9).Value = Node.getAttribute("AsbOutputField")
                ' These locals are filled only when the attribute is present. Only the
                ' SingleSelectionCombo case reads them, to build its two queries.
                Dim AsbInputField As String
                Dim AsbOutputField As String
                Dim AsbMasterClass As String
                If IsDBNull(Node.getAttribute("AsbMasterClass")) = False Then
                    AsbMasterClass = Node.getAttribute("AsbMasterClass")
                End If
                If IsDBNull(Node.getAttribute("AsbInputField")) = False Then
                    AsbInputField = Node.getAttribute("AsbInputField")
                End If
                If IsDBNull(Node.getAttribute("AsbOutputField")) = False Then
                    AsbOutputField = Node.getAttribute("AsbOutputField")
                End If
                ' The tooltip is attached only to the input cell in column 2, as a popup note.
                If IsDBNull(Node.getAttribute("ToolTip")) = False Then
                    .Cells(.RowCount - 1, 2).Note = Node.getAttribute("ToolTip")
                    .Cells(.RowCount - 1, 2).NoteStyle = FarPoint.Win.Spread.NoteStyle.PopupNote
                End If
                ' A Locked value of -1 makes the input cell read-only and skips it during keyboard
                ' focus, and any other present value unlocks it. When the attribute is absent, the
                ' cell keeps the sheet's default lock and focus settings.
                If IsDBNull(Node.getAttribute("Locked")) = False Then
                    If Val(Node.getAttribute("Locked")) = -1 Then
                        .Cells(.RowCount - 1, 2).Locked = True
                        .Cells(.RowCount - 1, 2).CanFocus = False
                    Else
                        .Cells(.RowCount - 1, 2).Locked = False
                        .Cells(.RowCount - 1, 2).CanFocus = True
                    End If
                End If
                ' Each case below chooses column 2's cell type. Most cases then copy
                ' ParameterValue into that cell. The Autosugestbox, AlphaNumeric, Number4Password,
                ' SingleSelectionCombo, ColorCell and Else cases leave column 2 empty and keep the
                ' value only in column 6.
                Select Case Node.getAttribute("FieldType")

                    Case OptParaType.Combobox
                        ' PossibleValues is split on ";" into entries, and each entry is split on
                        ' "-". The first part becomes the shown item and the second becomes its
                        ' item data, and any further parts are dropped. For example, "Yes-1;No-0"
                        ' gives items Yes and No with data 1 and 0.
                        Dim StrMasterNumData() As String = Split(Node.getAttribute("PossibleValues"), ";")
                        Dim MasterNumData(UBound(StrMasterNumData)) As String
                        Dim MasterNumDataId(UBound(StrMasterNumData)) As String
                        For i As Integer = 0 To UBound(StrMasterNumData)
                            Dim Tmp_Delimeter() As String = Split(StrMasterNumData(i), "-")
                            MasterNumData(i) = Tmp_Delimeter(0)
                            MasterNumDataId(i) = Tmp_Delimeter(1)
                        Next
                        Dim StrMasterNumDataAutoSearchAutoSearch As New FarPoint.Win.Spread.CellType.ComboBoxCellType
                        StrMasterNumDataAutoSearchAutoSearch.Items = MasterNumData
                        StrMasterNumDataAutoSearchAutoSearch.ItemData = MasterNumDataId
                        StrMasterNumDataAutoSearchAutoSearch.AutoSearch = FarPoint.Win.AutoSearch.SingleCharacter
                        StrMasterNumDataAutoSearchAutoSearch.Editable = False
                        ' With ItemData as the editor value, the cell's value is the id, not the
                        ' shown text. So a ParameterValue stored for this field is expected to be
                        ' an id such as 1.
                        StrMasterNumDataAutoSearchAutoSearch.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
                        .Cells(.RowCount - 1, 2).CellType = StrMasterNumDataAutoSearchAutoSearch
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Whole numbers only, from -999999 up to 99999999999999.
                    Case OptParaType.Number
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 0
                        ANumberCellType.MinimumValue = -999999
                        ANumberCellType.MaximumValue = 99999999999999
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' No minimum or maximum is set here, so the cell type's own defaults bound the
                    ' value, and two decimal places are shown.
                    Case OptParaType.Floatfor2dec
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 2
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    Case OptParaType.Floatfor3dec
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 3
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Same as the Number case except that the minimum is 0, so negative entries
                    ' are outside the range.
                    Case OptParaType.PosNumber
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 0
                        ANumberCellType.MinimumValue = 0
                        ANumberCellType.MaximumValue = 99999999999999
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Non-negative with two decimal places and the same upper bound as the
                    ' whole-number cases.
                    Case OptParaType.PosFloatfor2dec
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.MaximumValue = 99999999999999
                        ANumberCellType.DecimalPlaces = 2
                        ANumberCellType.MinimumValue = 0
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Non-negative with three decimal places. No maximum is set, so the cell
                    ' type's default upper bound applies.
                    Case OptParaType.PosFloatfor3dec
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 3
                        ANumberCellType.MinimumValue = 0
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Short date display with "/" as the separator.
                    Case OptParaType.Datetyp
                        Dim Date1 As New FarPoint.Win.Spread.CellType.DateTimeCellType
                        Date1.DateSeparator = "/"
                        Date1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate
                        .Cells(.RowCount - 1, 2).CellType = Date1
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' The user-defined format shows a 12-hour time with AM/PM. For example, 14:05
                    ' is shown as 02:05 PM.
                    Case OptParaType.Timecell
                        Dim tim As New FarPoint.Win.Spread.CellType.DateTimeCellType
                        tim.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                        tim.UserDefinedFormat = "hh:mm tt"
                        .Cells(.RowCount - 1, 2).CellType = tim
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    Case OptParaType.Text
                        ' The shared MinLength field is reset before the attribute is read.
                        ' Without this, a Text element lacking MinLength would keep the value left
                        ' by an earlier element. The attribute sets both this field and the cell's
                        ' MaxLength.
                        MinLength = 0
                        Dim hTextCell As New FarPoint.Win.Spread.CellType.TextCellType
                        If IsDBNull(Node.getAttribute("MinLength")) = False Then
                            hTextCell.MaxLength = Val(Node.getAttribute("MinLength"))
                            MinLength = Val(Node.getAttribute("MinLength"))
                        End If
                        .Cells(.RowCount - 1, 2).CellType = hTextCell
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' A plain text cell tinted AliceBlue, with no length limit. No stored value is
                    ' loaded into it.
                    Case OptParaType.Autosugestbox
                        Dim hTextCell As New FarPoint.Win.Spread.CellType.TextCellType
                        .Cells(.RowCount - 1, 2).BackColor = Color.AliceBlue
                        .Cells(.RowCount - 1, 2).CellType = hTextCell
                    ' Only letters and digits are accepted, and MinLength caps the length.
                    Case OptParaType.AlphaNumeric
                        Dim CText1 As New FarPoint.Win.Spread.CellType.TextCellType
                        CText1.CharacterSet = CharacterSet.AlphaNumeric
                        If IsDBNull(Node.getAttribute("MinLength")) = False Then
                            CText1.MaxLength = Val(Node.getAttribute("MinLength"))
                        End If
                        .Cells(.RowCount - 1, 2).CellType = CText1
                    ' The value is placed before the percent cell type is assigned. The range 0 to
                    ' 1 limits the stored number to a fraction with two decimal places.
                    Case OptParaType.Percentage
                        Dim percentagecelTyp As New FarPoint.Win.Spread.CellType.PercentCellType()
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                        percentagecelTyp.DecimalPlaces = 2
                        percentagecelTyp.MinimumValue = 0
                        percentagecelTyp.MaximumValue = 1
                        .Cells(.RowCount - 1, 2).CellType = percentagecelTyp
                    ' Typed text is turned to upper case, MinLength caps the length, and the
                    ' stored value is loaded.
                    Case OptParaType.UpperCaseText
                        Dim UpperCaseCell As New FarPoint.Win.Spread.CellType.TextCellType()
                        UpperCaseCell.CharacterCasing = CharacterCasing.Upper
                        If IsDBNull(Node.getAttribute("MinLength")) = False Then
                            UpperCaseCell.MaxLength = Val(Node.getAttribute("MinLength"))
                        End If
                        .Cells(.RowCount - 1, 2).CellType = UpperCaseCell
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    ' Only digits are accepted, and each one is shown as "*". MinLength caps the
                    ' length, and no stored value is loaded.
                    Case OptParaType.Number4Password
                        Dim NumberCell As New FarPoint.Win.Spread.CellType.TextCellType()
                        NumberCell.CharacterSet = CharacterSet.Numeric
                        NumberCell.PasswordChar = "*"c
                        If IsDBNull(Node.getAttribute("MinLength")) = False Then
                            NumberCell.MaxLength = Val(Node.getAttribute("MinLength"))
                        End If
                        .Cells(.RowCount - 1, 2).CellType = NumberCell
                    ' Four decimal places, with no minimum or maximum set.
                    Case OptParaType.Floatfor4dec
                        Dim ANumberCellType As New FarPoint.Win.Spread.CellType.NumberCellType
                        ANumberCellType.DecimalPlaces = 4
                        ANumberCellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No
                        .Cells(.RowCount - 1, 2).CellType = ANumberCellType
                        .Cells(.RowCount - 1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                        If IsDBNull(Node.getAttribute("ParameterValue")) = False Then
                            .Cells(.RowCount - 1, 2).Value = Node.getAttribute("ParameterValue")
                        End If
                    Case OptParaType.SingleSelectionCombo
                        Dim _rs As New DataSet
                        Dim _rs1 As New DataSet
                        ' The first query finds the tableName row in masterforms whose formid
                        ' equals AsbMasterClass, and the first column of its first row names the
                        ' table. The second query selects the AsbInputField and AsbOutputField
                        ' columns from that table.
                        _rs = Util.GetDataSet4Query("select tableName from masterforms where formid=" & AsbMasterClass & "", Nothing)
                        _rs1 = Util.GetDataSet4Query("select " & AsbInputField & "," & AsbOutputField & " from " & _rs.Tables(0).Rows(0).Item(0) & "", Nothing)
                        Dim oCombo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
                        ' Both arrays are sized to the row count of the second result, one entry
                        ' per row.
                        Dim MasterNumData(_rs1.Tables(0).Rows.Count - 1) As String
                        Dim MasterNumDataId(_rs1.Tables(0).Rows.Count - 1) As String
                        Dim StrMasterNumDataAutoSearchAutoSearch As New FarPoint.Win.Spread.CellType.ComboBoxCellType
                        Dim i As Integer = 0
                        For i = 0 To (_rs1.Tables(0).Rows.Count - 1)
                            ' Each shown item joins the two columns with " - ", and its item data
                            ' is the input column alone. For example, a row (5, Steel) shows "5 -
                            ' Steel" and stores 5 as the cell's value.
                            MasterNumData(i) = _rs1.Tables(0).Rows(i).Item(0) & " - " & _rs1.Tables(0).Rows(i).Item(1)
                            MasterNumDataId(i) = _rs1.Tables(0).Rows(i).Item(0)
                        Next
                        ' _rs1 is disposed once its rows have been copied into the arrays, before
                        ' the arrays are handed to the combo.
                        If _rs1 IsNot Nothing Then _rs1.Dispose()
                        StrMasterNumDataAutoSearchAutoSearch.Items = MasterNumData
                        StrMasterNumDataAutoSearchAutoSearch.ItemData = MasterNumDataId
                        StrMasterNumDataAutoSearchAutoSearch.AutoSearch = FarPoint.Win.AutoSearch.SingleCharacter
                        StrMasterNumDataAutoSearchAutoSearch.Editable = False
                        StrMasterNumDataAutoSearchAutoSearch.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
                        .Cells(.RowCount - 1, 2).CellType = StrMasterNumDataAutoSearchAutoSearch
                    ' The color picker allows the full custom color dialog and shows every palette
                    ' style.
                    Case OptParaType.ColorCell
                        Dim roCellColorPicker As New FarPoint.Win.Spread.CellType.ColorPickerCellType
                        roCellColorPicker.AllowFullOpen = True
                        roCellColorPicker.Style = FarPoint.Win.Spread.CellType.ColorPickerStyle.All
                        .Cells(.RowCount - 1, 2).CellType = roCellColorPicker
                    ' Any other FieldType becomes a masked text entry backed by a second
                    ' confirmation row. No value is placed in the input cell of either row.
                    Case Else
                        Dim hTextCell As New FarPoint.Win.Spread.CellType.TextCellType
                        hTextCell.PasswordChar = "*"c

                        If IsDBNull(Node.getAttribute("MinLength")) = False Then
                            hTextCell.MaxLength = Val(Node.getAttribute("MinLength"))
                        End If
                        .Cells(.RowCount - 1, 2).CellType = hTextCell
                        ' A second row is added, so RowCount - 1 now means the confirmation row
                        ' and RowCount - 2 the row just filled.
                        .RowCount = .RowCount + 1
                        ' Both the name and the caption use the first row's caption text,
                        ' including its trailing space. For example, a caption of Password gives
                        ' "Re-TypePassword " in both columns 0 and 1. This row's name is not added
                        ' to the hashtable.
                        .Cells(.RowCount - 1, 0).Value = "Re-Type" & .Cells(.RowCount - 2, 1).Text
                        .Cells(.RowCount - 1, 1).Value = "Re-Type" & .Cells(.RowCount - 2, 1).Text
                        ' The tooltip and lock rules are applied again so the confirmation cell
                        ' behaves like the original input cell.
                        If IsDBNull(Node.getAttribute("ToolTip")) = False Then
                            .Cells(.RowCount - 1, 2).Note = Node.getAttribute("ToolTip")
                            .Cells(.RowCount - 1, 2).NoteStyle = FarPoint.Win.Spread.NoteStyle.PopupNote
                        End If
                        If IsDBNull(Node.getAttribute("Locked")) = False Then
                            If Val(Node.getAttribute("Locked")) = -1 Then
                                .Cells(.RowCount - 1, 2).Locked = True
                                .Cells(.RowCount - 1, 2).CanFocus = False
                            Else
                                .Cells(.RowCount - 1, 2).Locked = False
                                .Cells(.RowCount - 1, 2).CanFocus = True
                            End If
                        End If
                        ' The same TextCellType instance is given to both input cells, so both
                        ' share the "*" mask and MaxLength.
                        .Cells(.RowCount - 1, 2).CellType = hTextCell

                        ' The mandatory marker and flag are repeated for the confirmation row,
                        ' using the same rule as the first row.
                        If Node.getAttribute("IsMandatory") <> -1 Then
                            hColumns.BackgroundImage = Nothing
                            .Cells(.RowCount - 1, 3).CellType = hColumns
                            .Cells(.RowCount - 1, 4).Value = 0
                        Else
                            .Cells(.RowCount - 1, 4).Value = 1
                        End If
                        ' Columns 5 to 9 are copied from the element, so the confirmation row
                        ' carries the same type, stored value and lookup settings as the original.
                        .Cells(.RowCount - 1, 5).Value = Node.getAttribute("FieldType")
                        .Cells(.RowCount - 1, 6).Value = Node.getAttribute("ParameterValue")
                        .Cells(.RowCount - 1, 7).Value = Node.getAttribute("AsbMasterClass")
                        .Cells(.RowCount - 1, 8).Value = Node.getAttribute("AsbInputField")
                        .Cells(.RowCount - 1, 9).Value = Node.getAttribute("AsbOutputField")

                End Select
            End With
        Catch ex As Exception
            ' Any failure, such as a duplicate hashtable key, a query failure or a bad
            ' PossibleValues entry, reaches the caller. The rows added before the failure stay on
            ' the sheet, because RowCount was raised before the cells were filled.
            Throw ex
        End Try
    End Sub


End Class
