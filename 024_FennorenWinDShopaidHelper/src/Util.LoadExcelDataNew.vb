' Turns one row of an imported table into a Hashtable of field values for a form, then offers two
' small helpers: one centres a form on the primary screen and one exports a bill's transfer-out
' data as an XML file. For the row conversion, each column is matched to a MasterSettings entry
' for the given form. That entry's FieldType decides how the cell is converted, or which default
' fills an empty cell. Spreadsheet imports match columns by their spread caption with punctuation
' stripped. XML imports match them by MasterSettings FieldName. The XML export runs a stored
' procedure and writes its result to the folder held in the "TransferOut Path" option.
Option Strict Off
Imports System.IO
Imports System.Timers
Imports System.Drawing.Brush
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.ShopaidExceptions
Imports WsCreditCardValidator4Plutus
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports FarPoint.Win.Spread
Imports Fennoren.Win.DShopaid.Helper.CatStYle

Partial Public Class Util

#Region "Load the Excel values to Spread"

    ''' <summary>
    ''' Returns the record for row n of DT. On any error it shows a message box and returns Nothing,
    ''' because the function then ends without a Return.
    ''' </summary>
    Public Shared Function LoadExcelDataNew(ByVal SpData As FpSpread, ByVal DT As DataTable, ByVal n As Short, ByVal FrmId As Short, Optional ByVal IsXML As Boolean = False, Optional ByVal isUpdDfltValue As Boolean = True) As Hashtable
        ' Declared outside the Try so that the Finally block can dispose the DataSet that was
        ' assigned last.
        Dim DS4FieldType As DataSet
        Try
            Dim ERecord As Hashtable = New Hashtable
            Dim FieldValue As String
            Dim FieldName As String
            Dim FieldType As String
            Dim i As Short
            Dim j As Short
            Dim PrimaryCode As String
            If IsXML = False Then
                ' In spreadsheet mode the last column of DT is never read. With 5 columns, only
                ' indexes 0 to 3 are processed.
                For i = 0 To DT.Columns.Count - 2
                    FieldName = GetColumnNameFromSpread(SpData, DT.Columns(i).ColumnName)
                    If FieldName <> "" Then
                        ' Strips %, _, ., comma, / and - so the caption can be compared with
                        ' DefaultCaption after the SQL query strips the same characters. For
                        ' example, "Cost_Price%" becomes "CostPrice".
                        FieldName = Replace(Replace(Replace(Replace(Replace(Replace(FieldName, "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")

                        If Not IsDBNull(DT.Rows(n)(i)) Then
                            DS4FieldType = New DataSet
                            ' Result columns by index are 0 DefaultCaption, 1 FieldName, 2
                            ' FieldType, 3 ParameterValue, 4 AsbMasterClass and 5 AsbInputField.
                            ' Rows(0) is read with no count check, so a caption with no match ends
                            ' in the outer Catch.
                            DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,AsbMasterClass,AsbInputField From MasterSettings where Formid=" & FrmId & " and replace(replace(replace(replace(replace(replace( DefaultCaption,'%',''),'_',''),'.',''),',',''),'/',''),'-','')='" & Replace(FieldName, "'", "''") & "'", Nothing)
                            ' FieldType 1 removes "![CDATA[" and every "]" from the text. For
                            ' example, "![CDATA[ABC]]" becomes "ABC".
                            If Val(DS4FieldType.Tables(0).Rows(0)(2)) = 1 Then
                                FieldValue = Replace(DT.Rows(n)(i), "![CDATA[", "")
                                FieldValue = Replace(FieldValue, "]", "")
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), FieldValue)
                            ElseIf Val(DS4FieldType.Tables(0).Rows(0)(2)) = 2 Then
                                ' FieldType 2 converts value types with Val. Text becomes 1 only
                                ' when it equals "TRUE" in any letter case, so "true" gives 1 and
                                ' "Yes" gives 0.
                                If DT.Rows(n)(i).GetType().IsValueType Then
                                    ERecord.Add(GetFieldNameFromHashtable(FieldName), Val(DT.Rows(n)(i)))
                                Else
                                    If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                        ERecord.Add(GetFieldNameFromHashtable(FieldName), 1)
                                    Else
                                        ERecord.Add(GetFieldNameFromHashtable(FieldName), 0)
                                    End If
                                End If
                            ElseIf Val(DS4FieldType.Tables(0).Rows(0)(2)) = 9 Then
                                ' FieldType 9 is converted with CDate. Text that cannot be read as
                                ' a date goes to the outer Catch.
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), CDate(DT.Rows(n)(i)))
                            ElseIf Val(DS4FieldType.Tables(0).Rows(0)(2)) = 11 Then
                                ' FieldType 11 passes AsbMasterClass and AsbInputField with the
                                ' cell text to GetPrimayColumn4OldCode. A non-empty result
                                ' replaces the cell value; otherwise the raw cell is kept.
                                PrimaryCode = GetPrimayColumn4OldCode(CShort(DS4FieldType.Tables(0).Rows(0)(4)), CStr(DS4FieldType.Tables(0).Rows(0)(5)), CStr(DT.Rows(n)(i)))
                                If PrimaryCode <> "" Then
                                    ERecord.Add(GetFieldNameFromHashtable(FieldName), PrimaryCode)
                                Else
                                    ERecord.Add(GetFieldNameFromHashtable(FieldName), DT.Rows(n)(i))
                                End If

                            Else
                                ' Any other FieldType, including 3 and 4, stores the cell object
                                ' unchanged.
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), DT.Rows(n)(i))

                            End If

                        Else
                            ' For a null cell, a default is chosen from the settings row.
                            ' FieldType 2 gets ParameterValue, FieldType 3 or 4 gets 0, and a
                            ' FieldName of CREATIONDATE or MODIFIEDDATE gets GetDate. Any other
                            ' field adds no key.
                            DS4FieldType = New DataSet
                            DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " " & "and replace(replace(replace(replace(replace(replace( DefaultCaption,'%',''),'_',''),'.',''),',',''),'/',''),'-','')='" & Replace(FieldName, "'", "''") & "'", Nothing)
                            If Val(DS4FieldType.Tables(0).Rows(0)(2)) = 2 Then
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), DS4FieldType.Tables(0).Rows(0)(3))
                            ElseIf (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 3) Or (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 4) Then
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), 0)
                            ElseIf UCase(Trim(DS4FieldType.Tables(0).Rows(0)(1))) = "CREATIONDATE" Or UCase(Trim(DS4FieldType.Tables(0).Rows(0)(1))) = "MODIFIEDDATE" Then
                                ERecord.Add(GetFieldNameFromHashtable(FieldName), GetDate(Nothing, Nothing, ""))
                            End If
                        End If
                    End If
                Next

                ' Adds Val(ParameterValue) for every FieldType 2 setting of the form, keyed
                ' through GetFieldNameFromHashtable.
                If isUpdDfltValue Then
                    DS4FieldType = New DataSet
                    DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,MaxLength From MasterSettings where Formid=" & FrmId & "  and FieldType=2", Nothing)
                    For j = 0 To DS4FieldType.Tables(0).Rows.Count - 1
                        FieldName = Replace(Replace(Replace(Replace(Replace(Replace(DS4FieldType.Tables(0).Rows(j)(0), "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")
                        ' Hashtable.Add throws on a duplicate key. The empty Catch therefore keeps
                        ' any value already taken from the row and skips only that default.
                        Try
                            ERecord.Add(GetFieldNameFromHashtable(FieldName), Val(DS4FieldType.Tables(0).Rows(j)(3)))
                        Catch ex As Exception

                        End Try
                    Next
                End If
            Else
                ' XML mode reads every column. The column name is the MasterSettings FieldName and
                ' is used directly as the key.
                For i = 0 To DT.Columns.Count - 1
                    FieldName = DT.Columns(i).ColumnName
                    If FieldName <> "IsUpdated" Then
                        ' Null cells in XML mode add no key at all.
                        If Not IsDBNull(DT.Rows(n)(i)) Then
                            If Trim(DT.Rows(n)(i)) <> "" Then
                                DS4FieldType = New DataSet
                                DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,AsbMasterClass,AsbInputField From MasterSettings where Formid=" & FrmId & " and FieldName='" & Replace(DT.Columns(i).ColumnName, "'", "''") & "'", Nothing)
                                ' A column with no settings row is stored with its raw value.
                                If DS4FieldType.Tables(0).Rows.Count > 0 Then
                                    If Val(DS4FieldType.Tables(0).Rows(0)(2)) = 1 Then
                                        FieldValue = Replace(DT.Rows(n)(i), "![CDATA[", "")
                                        FieldValue = Replace(FieldValue, "]", "")

                                        ERecord.Add(FieldName, FieldValue)
                                    ElseIf Val(DS4FieldType.Tables(0).Rows(0)(2)) = 2 Then
                                        If DT.Rows(n)(i).GetType().IsValueType Then
                                            ERecord.Add(FieldName, Val(DT.Rows(n)(i)))
                                        Else
                                            If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                                ERecord.Add(FieldName, 1)
                                            Else
                                                ERecord.Add(FieldName, 0)
                                            End If
                                        End If
                                    ElseIf Val(DS4FieldType.Tables(0).Rows(0)(2)) = 9 Then
                                        ERecord.Add(FieldName, CDate(DT.Rows(n)(i)))
                                    ElseIf (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 3) Or (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 4) Then
                                        ERecord.Add(FieldName, Val(DT.Rows(n)(i)))
                                    Else
                                        ERecord.Add(FieldName, DT.Rows(n)(i))
                                    End If
                                Else
                                    ERecord.Add(FieldName, DT.Rows(n)(i))
                                End If
                            Else
                                ' A blank or whitespace cell gets a default only when exactly one
                                ' settings row matches. With zero or several matches, nothing is
                                ' added.
                                DS4FieldType = New DataSet
                                DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and FieldName='" & Replace(DT.Columns(i).ColumnName, "'", "''") & "'", Nothing)
                                If DS4FieldType.Tables(0).Rows.Count = 1 Then
                                    If Val(DS4FieldType.Tables(0).Rows(0)(2)) = 2 Then
                                        ERecord.Add(FieldName, DS4FieldType.Tables(0).Rows(0)(3))
                                    ElseIf (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 3) Or (Val(DS4FieldType.Tables(0).Rows(0)(2)) = 4) Then
                                        ERecord.Add(FieldName, 0)
                                    ElseIf UCase(Trim(DS4FieldType.Tables(0).Rows(0)(1))) = "CREATIONDATE" Or UCase(Trim(DS4FieldType.Tables(0).Rows(0)(1))) = "MODIFIEDDATE" Then
                                        ERecord.Add(FieldName, GetDate(Nothing, Nothing, ""))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next


                If isUpdDfltValue Then
                    DS4FieldType = New DataSet
                    ' Only settings with isVisible=0 are defaulted here, keyed by FieldName (index
                    ' 1) rather than by caption.
                    DS4FieldType = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,MaxLength From MasterSettings where Formid=" & FrmId & " and isVisible=0 and FieldType=2", Nothing)
                    For j = 0 To DS4FieldType.Tables(0).Rows.Count - 1
                        FieldName = DS4FieldType.Tables(0).Rows(j)(1)
                        Try
                            ERecord.Add(FieldName, Val(DS4FieldType.Tables(0).Rows(j)(3)))
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If

            Return ERecord
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown. Callers receive Nothing.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Message), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not (DS4FieldType Is Nothing) Then
                DS4FieldType.Dispose()
            End If
        End Try
    End Function

#End Region

#Region "Set Centrerscreen"
    ''' <summary>
    ''' To set the center screen.
    ''' </summary>
    Public Shared Sub SetCenterscreen(ByVal ActiveFrm As Form)
        Try

            ' Restoring the normal state first makes the Top and Left computed below apply to the
            ' form's normal-sized window.
            ActiveFrm.WindowState = FormWindowState.Normal
            ActiveFrm.StartPosition = FormStartPosition.CenterScreen
            ' Half of the free vertical space. For a 1080-pixel screen and a 600-pixel form, Top
            ' is 240. The Double result is converted to Integer implicitly under Option Strict
            ' Off.
            ActiveFrm.Top = (Screen.PrimaryScreen.Bounds.Height - ActiveFrm.Height) / 2
            ' Same centring horizontally. For a 1920-pixel screen and an 800-pixel form, Left is
            ' 560.
            ActiveFrm.Left = (Screen.PrimaryScreen.Bounds.Width - ActiveFrm.Width) / 2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region


#Region "Download Items"

    Public Shared Function GetUniversalSupplierCode(ByVal SCode As String) As String
        Try

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Message), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Runs dsp_Transoutfile for the bill number and date and saves the whole DataSet as XML named
    ''' after the bill. A folder X and bill "B100" give X\B100.xml.
    ''' </summary>
    Public Shared Function CreateTransferOut(ByVal BillNo As String, ByVal Billdate As Date)
        Dim dbC As IDbConnection = Nothing
        Try
            ' The connection is opened here and passed to GetDataSet4SP, which runs the procedure
            ' on it.
            dbC = GetConnection()
            dbC.Open()
            Dim MPC As MyParameterCollection = New MyParameterCollection
            MPC.Add(New MyParameter("@BillNumber", CObj(BillNo)))
            MPC.Add(New MyParameter("@BillDate", CObj(Billdate)))
            Dim DS As DataSet = New DataSet
            DS = GetDataSet4SP("dsp_Transoutfile", MPC, dbC, Nothing)
            Dim OutPath As String
            ' The output folder comes from the "TransferOut Path" option parameter.
            OutPath = GetOptionParameter(1, "TransferOut Path", True, False, Nothing, Nothing, Nothing)
            ' Creates the folder when it is missing, so WriteXml has a directory to write into.
            If Directory.Exists(OutPath) = False Then
                Directory.CreateDirectory(OutPath)
            End If
            ' Only the first table's row count is checked. When it is empty, no file is written
            ' and an earlier file with that name stays untouched.
            If DS.Tables(0).Rows.Count > 0 Then
                DS.WriteXml(OutPath & "\" & BillNo & ".xml")
            End If


        Catch ex As Exception
            ' Failures from the procedure, the folder or the file write are only shown in a
            ' message box.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Message), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally
            ' The connection is disposed whether or not the export succeeded.
            If Not (dbC Is Nothing) Then
                dbC.Dispose()
            End If
        End Try

    End Function

End Class
