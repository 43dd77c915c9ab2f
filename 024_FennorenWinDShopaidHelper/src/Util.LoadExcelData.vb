' Converts one row of an imported DataTable into a Hashtable of field name to typed value for a
' given form, using that form's MasterSettings rows to decide how each column is converted. Both
' functions read the row cell by cell, look up the matching settings row with GetDataSet4Query and
' convert by FieldType: 1 strips CDATA markers, 2 becomes a number or a 0/1 flag, 9 becomes a
' date, and anything else passes through. IsXML chooses how columns are matched: by caption with
' punctuation stripped for spreadsheet data, or by exact field name for XML data. LoadExcelData
' also fills defaults for empty cells and adds FieldType 2 settings afterwards;
' LoadExcelDataWithoutDefault does neither. Any error is shown in a message box and the caller
' gets Nothing.
Imports System
Imports System.Collections
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Management
Imports Fennoren.Win.ShopaidExceptions

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Excel

Imports System.Security.Cryptography

Imports System.Data.Common

Imports DevExpress.XtraEditors

Imports Microsoft.VisualBasic.FileIO

Imports Fennoren.win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.InwardCopies

Partial Public Class Util


    ''' <summary>
    ''' Builds the Hashtable for row n (zero-based) of DT. Hashtable.Add throws on a duplicate key,
    ''' so two columns that reduce to the same key end the call in the catch. In the spreadsheet
    ''' path, so does a column whose caption matches a hidden FieldType 2 setting that is added
    ''' after the loop.
    ''' </summary>
    Public Shared Function LoadExcelData(ByVal DT As Data.DataTable, ByVal n As Int16, ByVal FrmId As Int16, Optional ByVal IsXML As Boolean = False) As Hashtable

        Dim hT As Hashtable
        Dim ds As DataSet = Nothing

        Dim i As Int16
        Dim FieldName As String
        Dim DStr As String

        Try
            hT = New Hashtable
            If IsXML = False Then
                ' Stops at Count - 2, so the last column of the sheet is never read.
                For i = 0 To CInt(DT.Columns.Count - 2)
                    ' Removes % _ . , / and - from the header so it can be compared with
                    ' DefaultCaption stripped the same way in SQL; for example the header
                    ' Rate/Qty-% becomes RateQty.
                    FieldName = Replace(Replace(Replace(Replace(Replace(Replace(DT.Columns(i).ColumnName, "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")
                    If Not IsDBNull(DT.Rows(n)(i)) Then
                        ds = New DataSet
                        ' Single quotes in the header are doubled so the caption stays one SQL
                        ' string literal. If no settings row matches, Rows(0) below throws and the
                        ' call ends in the catch, returning Nothing; when several rows match, only
                        ' the first is used.
                        ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and replace(replace(replace(replace(replace(replace( DefaultCaption,'%',''),'_',''),'.',''),',',''),'/',''),'-','')='" & Replace(FieldName, "'", "''") & "'", Nothing)
                        ' Item(2) is FieldType; Val turns non-numeric setting text into 0, which
                        ' falls to the pass-through branch.
                        If Val(ds.Tables(0).Rows(0).Item(2)) = 1 Then
                            ' FieldType 1 drops the CDATA opening marker and every ], so
                            ' ![CDATA[Blue]] becomes Blue, and a ] inside the text is removed as
                            ' well.
                            DStr = Replace(DT.Rows(n)(i), "![CDATA[", "")
                            DStr = Replace(DStr, "]", "")
                            hT.Add(GetFieldNameFromHashtable(FieldName), DStr)


                        ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then

                            ' Value-type cells go through Val; any other cell, such as text,
                            ' becomes 1 only when it reads TRUE in any letter case and 0
                            ' otherwise, so Yes yields 0.
                            If DT.Rows(n)(i).GetType.IsValueType = True Then
                                hT.Add(GetFieldNameFromHashtable(FieldName), Val(DT.Rows(n)(i)))
                            Else
                                If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                    hT.Add(GetFieldNameFromHashtable(FieldName), 1)
                                Else
                                    hT.Add(GetFieldNameFromHashtable(FieldName), 0)
                                End If
                            End If

                        ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 9 Then
                            ' FieldType 9 needs a value CDate accepts; anything else throws and
                            ' ends in the catch.
                            hT.Add(GetFieldNameFromHashtable(FieldName), CDate(DT.Rows(n)(i)))
                        Else
                            hT.Add(GetFieldNameFromHashtable(FieldName), DT.Rows(n)(i))
                        End If
                    Else
                        ' For an empty cell, the settings row supplies a default instead of the
                        ' cell's value.
                        ds = New DataSet
                        ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and replace(replace(replace(replace(replace(replace( DefaultCaption,'%',''),'_',''),'.',''),',',''),'/',''),'-','')='" & Replace(FieldName, "'", "''") & "'", Nothing)
                        If Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then
                            ' Unlike the other branches, the key here is the stripped caption
                            ' itself rather than the result of GetFieldNameFromHashtable, and the
                            ' value is ParameterValue as stored.
                            hT.Add(FieldName, ds.Tables(0).Rows(0).Item(3))
                        ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 3 Or Val(ds.Tables(0).Rows(0).Item(2)) = 4 Then
                            ' FieldTypes 3 and 4 default to 0, the CREATIONDATE and MODIFIEDDATE
                            ' fields take GetDate's value, and any other empty cell adds no key.
                            hT.Add(GetFieldNameFromHashtable(FieldName), 0)
                        ElseIf UCase(Trim(ds.Tables(0).Rows(0).Item(1))) = "CREATIONDATE" Or UCase(Trim(ds.Tables(0).Rows(0).Item(1))) = "MODIFIEDDATE" Then
                            hT.Add(GetFieldNameFromHashtable(FieldName), GetDate(Nothing, Nothing, ""))
                        End If
                    End If
                Next
                ds = New DataSet
                ' Adds every hidden (isVisible=0) FieldType 2 setting of the form with Val of its
                ' ParameterValue, for example 5 for a ParameterValue of 5; a key already added
                ' from the sheet makes Add throw.
                ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,MaxLength From MasterSettings where Formid=" & FrmId & " and isVisible=0 and FieldType=2", Nothing)

                For i = 0 To ds.Tables(0).Rows.Count - 1
                    FieldName = Replace(Replace(Replace(Replace(Replace(Replace(ds.Tables(0).Rows(i).Item(0), "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")
                    hT.Add(GetFieldNameFromHashtable(FieldName), Val(ds.Tables(0).Rows(i).Item(3)))
                Next

            Else


                ' The XML path reads every column and uses the column name itself as both lookup
                ' and key, skipping the IsUpdated column.
                For i = 0 To CInt(DT.Columns.Count - 1)
                    FieldName = DT.Columns(i).ColumnName
                    If FieldName <> "IsUpdated" Then


                        If Not IsDBNull(DT.Rows(n)(i)) Then
                            ' Blank or whitespace-only text is treated like an empty cell and goes
                            ' to the default branch below.
                            If Trim(DT.Rows(n)(i)) <> "" Then
                                ds = New DataSet
                                ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and FieldName='" & Replace(DT.Columns(i).ColumnName, "'", "''") & "'", Nothing)
                                ' Unlike the spreadsheet path, a column with no settings row is
                                ' kept unchanged rather than failing.
                                If ds.Tables(0).Rows.Count > 0 Then
                                    If Val(ds.Tables(0).Rows(0).Item(2)) = 1 Then
                                        DStr = Replace(DT.Rows(n)(i), "![CDATA[", "")
                                        DStr = Replace(DStr, "]", "")
                                        hT.Add(FieldName, DStr)
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then
                                        ' The test is the reverse of the spreadsheet path: string
                                        ' columns go through Val, so 12 becomes 12 and abc becomes
                                        ' 0, while non-string columns become 1 only when they read
                                        ' TRUE.
                                        If DT.Columns(i).DataType.Name = "String" Then
                                            hT.Add(FieldName, Val(DT.Rows(n)(i)))
                                        Else
                                            If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                                hT.Add(FieldName, 1)
                                            Else
                                                hT.Add(FieldName, 0)
                                            End If
                                        End If
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 9 Then
                                        hT.Add(FieldName, CDate(DT.Rows(n)(i)))
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 3 Or Val(ds.Tables(0).Rows(0).Item(2)) = 4 Then
                                        ' FieldTypes 3 and 4 keep the raw value, the same as any
                                        ' unlisted type.
                                        hT.Add(FieldName, DT.Rows(n)(i))
                                    Else
                                        hT.Add(FieldName, DT.Rows(n)(i))
                                    End If
                                Else
                                    hT.Add(FieldName, DT.Rows(n)(i))
                                End If
                            Else
                                ds = New DataSet
                                ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and FieldName='" & Replace(DT.Columns(i).ColumnName, "'", "''") & "'", Nothing)
                                ' Defaults are applied only when exactly one settings row matches;
                                ' a null cell gets no entry at all.
                                If ds.Tables(0).Rows.Count = 1 Then
                                    If Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then
                                        hT.Add(FieldName, ds.Tables(0).Rows(0).Item(3))
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 3 Or Val(ds.Tables(0).Rows(0).Item(2)) = 4 Then
                                        hT.Add(FieldName, 0)
                                    ElseIf UCase(Trim(ds.Tables(0).Rows(0).Item(1))) = "CREATIONDATE" Or UCase(Trim(ds.Tables(0).Rows(0).Item(1))) = "MODIFIEDDATE" Then
                                        hT.Add(FieldName, GetDate(Nothing, Nothing, ""))
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next
                ds = New DataSet
                ' Adds each FieldType 2 setting of the form, visible or not, keyed by its
                ' FieldName with Val of its ParameterValue.
                ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue,MaxLength From MasterSettings where Formid=" & FrmId & "  and FieldType=2", Nothing)

                For i = 0 To ds.Tables(0).Rows.Count - 1
                    FieldName = ds.Tables(0).Rows(i).Item(1)
                    ' Add throws on a key already filled from the row; the empty catch skips it,
                    ' so a value read from the data wins over the setting.
                    Try
                        hT.Add(FieldName, Val(ds.Tables(0).Rows(i).Item(3)))
                    Catch ex As Exception

                    End Try

                Next


            End If
            Return hT
        Catch exception As Exception
            ' Every failure is reported here, and execution leaves the function with no Return, so
            ' callers receive Nothing.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(exception, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally
            ' ds holds the most recent query result; it is Nothing only when the failure came
            ' before the first query.
            If Not (ds Is Nothing) Then
                ds.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Uses the same conversion as LoadExcelData, but skips empty cells and adds no FieldType 2
    ''' settings afterwards, so the Hashtable holds keys only for cells that carry data. In the
    ''' spreadsheet path the last column is still skipped, and an unmatched caption still ends in
    ''' the catch.
    ''' </summary>
    Public Shared Function LoadExcelDataWithoutDefault(ByVal DT As Data.DataTable, ByVal n As Int16, ByVal FrmId As Int16, Optional ByVal IsXML As Boolean = False) As Hashtable

        Dim hT As Hashtable
        Dim ds As DataSet = Nothing


        Dim i As Int16
        Dim FieldName As String
        Dim DStr As String

        Try
            hT = New Hashtable
            If IsXML = False Then
                For i = 0 To CInt(DT.Columns.Count - 2)
                    FieldName = Replace(Replace(Replace(Replace(Replace(Replace(DT.Columns(i).ColumnName, "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")
                    ' A null cell adds nothing, since there is no default branch here.
                    If Not IsDBNull(DT.Rows(n)(i)) Then
                        ds = New DataSet
                        ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and replace(replace(replace(replace(replace(replace( DefaultCaption,'%',''),'_',''),'.',''),',',''),'/',''),'-','')='" & Replace(FieldName, "'", "''") & "'", Nothing)
                        If Val(ds.Tables(0).Rows(0).Item(2)) = 1 Then
                            DStr = Replace(DT.Rows(n)(i), "![CDATA[", "")
                            DStr = Replace(DStr, "]", "")
                            hT.Add(GetFieldNameFromHashtable(FieldName), DStr)



                        ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then

                            If DT.Rows(n)(i).GetType.IsValueType = True Then
                                hT.Add(GetFieldNameFromHashtable(FieldName), Val(DT.Rows(n)(i)))
                            Else
                                If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                    hT.Add(GetFieldNameFromHashtable(FieldName), 1)
                                Else
                                    hT.Add(GetFieldNameFromHashtable(FieldName), 0)
                                End If
                            End If

                        ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 9 Then
                            hT.Add(GetFieldNameFromHashtable(FieldName), CDate(DT.Rows(n)(i)))
                        Else
                            hT.Add(GetFieldNameFromHashtable(FieldName), DT.Rows(n)(i))
                        End If

                    End If
                Next

            Else


                For i = 0 To CInt(DT.Columns.Count - 1)
                    FieldName = DT.Columns(i).ColumnName
                    If FieldName <> "IsUpdated" Then


                        If Not IsDBNull(DT.Rows(n)(i)) Then
                            ' Blank text is skipped as well, so the XML result has no key for it.
                            If Trim(DT.Rows(n)(i)) <> "" Then
                                ds = New DataSet
                                ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId & " and FieldName='" & Replace(DT.Columns(i).ColumnName, "'", "''") & "'", Nothing)
                                If ds.Tables(0).Rows.Count > 0 Then
                                    If Val(ds.Tables(0).Rows(0).Item(2)) = 1 Then
                                        DStr = Replace(DT.Rows(n)(i), "![CDATA[", "")
                                        DStr = Replace(DStr, "]", "")
                                        hT.Add(FieldName, DStr)
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 2 Then
                                        If DT.Columns(i).DataType.Name = "String" Then
                                            hT.Add(FieldName, Val(DT.Rows(n)(i)))
                                        Else
                                            If UCase(DT.Rows(n)(i)) = "TRUE" Then
                                                hT.Add(FieldName, 1)
                                            Else
                                                hT.Add(FieldName, 0)
                                            End If
                                        End If
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 9 Then
                                        hT.Add(FieldName, CDate(DT.Rows(n)(i)))
                                    ElseIf Val(ds.Tables(0).Rows(0).Item(2)) = 3 Or Val(ds.Tables(0).Rows(0).Item(2)) = 4 Then
                                        hT.Add(FieldName, DT.Rows(n)(i))
                                    Else
                                        hT.Add(FieldName, DT.Rows(n)(i))
                                    End If
                                Else
                                    hT.Add(FieldName, DT.Rows(n)(i))
                                End If

                            End If
                        End If
                    End If

                Next

            End If


            ' The result can be empty when every cell in the row is null or blank.
            Return hT

        Catch exception As Exception
            ' As in LoadExcelData, the error is shown and the function returns Nothing.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(exception, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not (ds Is Nothing) Then
                ds.Dispose()
            End If
        End Try

    End Function
End Class
