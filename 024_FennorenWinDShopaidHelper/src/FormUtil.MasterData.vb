' Fills FarPoint spread sheets with field values from a hashtable keyed by code, and controls
' which cells of those sheets a user may edit. SetMasterData and SetStatisticDatas follow one
' pattern. Each reads a row's code, looks it up in the hashtable, and writes the value into a
' display column in a form chosen by a per-row type code kept in another column.
' SetMasterCorrections locks the value columns, then unlocks only the fields listed in the
' mastercorrections table for the given form. All three work on each spread's ActiveSheet, so the
' intended sheet must be active before the call.
Imports Fennoren.Win.ShopAid
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.win.DShopaid.printsetting.miscsetting
Imports DevExpress.XtraEditors

Imports Microsoft.Win32

Imports System.Management

Imports Fennoren.Win.Shopaid4Sql
Partial Public Class FormUtil

#Region "Set Master Data"
    ''' <summary>
    ''' Column 0 holds the code, column 5 the type code, and column 2 receives the value; columns 7
    ''' to 9 are passed to GetASBText for type 11 rows. Any exception ends processing of all
    ''' remaining rows and of the second spread, then shows a message.
    ''' </summary>
    Public Shared Sub SetMasterData(ByRef con As IDbConnection, ByRef HMod As Hashtable, ByVal SpCtrl1 As FpSpread, Optional ByVal SpCtrl2 As FpSpread = Nothing)
        Dim codeentr As String
        Try

            Dim SpreadActvSht As SheetView
            Dim SpreadActvSht2 As SheetView

            SpreadActvSht = SpCtrl1.ActiveSheet
            ' The first spread starts at row 1, so its row 0 is never filled; the second spread
            ' starts at row 0.
            For CntRows = 1 To SpreadActvSht.RowCount - 1
                codeentr = SpreadActvSht.Cells(CntRows, 0).Value

                If codeentr <> "" Then
                    ' Codes missing from HMod leave the row's value cell unchanged.
                    If Not HMod(codeentr) Is Nothing Then
                        ' Type 11 rows hold a code that is resolved to text through GetASBText;
                        ' every other type copies the hashtable value directly.
                        If Not SpreadActvSht.Cells(CntRows, 5).Value = 11 Then
                            If SpreadActvSht.Cells(CntRows, 5).Value = 2 Then
                                Try
                                    ' Type 2 clamps negative numbers to 1: -3 becomes 1, while 0
                                    ' and 7 stay as they are. If CInt throws, for example on
                                    ' non-numeric text, the Catch writes the raw value instead.
                                    SpreadActvSht.Cells(CntRows, 2).Value = IIf(CInt(HMod(codeentr)) < 0, 1, CInt(HMod(codeentr)))
                                Catch ex As Exception
                                    SpreadActvSht.Cells(CntRows, 2).Value = HMod(codeentr)
                                End Try
                            ElseIf HMod(codeentr).GetType().Name = "DateTime" Then
                                ' A VB date literal with only a time means midnight of 1 January
                                ' of year 1, the default DateTime, so an unset date leaves the
                                ' cell unchanged.
                                If HMod(codeentr) = #12:00:00 AM# Then
                                Else
                                    SpreadActvSht.Cells(CntRows, 2).Value = HMod(codeentr)
                                End If
                            ElseIf SpreadActvSht.Cells(CntRows, 5).Value = 1 Then
                                ' Type 1 assigns Text rather than Value, so the cell type parses
                                ' the value the way typed input would be parsed.
                                SpreadActvSht.Cells(CntRows, 2).Text = HMod(codeentr)
                            Else
                                SpreadActvSht.Cells(CntRows, 2).Value = HMod(codeentr)
                            End If
                        ElseIf (Not IsDBNull(HMod(codeentr))) AndAlso (Not CStr(HMod(codeentr)) = "0") AndAlso (Not Trim(CStr(HMod(codeentr))) = "") Then

                            ' Tag keeps the raw code and Value shows its looked-up text. If the
                            ' lookup returns an empty string, Value keeps its previous content
                            ' while Tag already holds the new code.
                            SpreadActvSht.Cells(CntRows, 2).Tag = HMod(codeentr)
                            ' GetASBText runs twice with the same arguments, once to test for an
                            ' empty result and once to assign it.
                            If Not GetASBText(con, HMod(codeentr), SpreadActvSht.Cells(CntRows, 7).Value, Trim(SpreadActvSht.Cells(CntRows, 8).Value), Trim(SpreadActvSht.Cells(CntRows, 9).Value)) = "" Then
                                SpreadActvSht.Cells(CntRows, 2).Value = GetASBText(con, HMod(codeentr), SpreadActvSht.Cells(CntRows, 7).Value, Trim(SpreadActvSht.Cells(CntRows, 8).Value), Trim(SpreadActvSht.Cells(CntRows, 9).Value))
                            End If
                        End If
                    End If
                End If

            Next
            SpreadActvSht = Nothing
            ' The second spread is filled only when it is passed and Visible; a hidden spread is
            ' skipped entirely.
            If Not SpCtrl2 Is Nothing Then
                If SpCtrl2.Visible Then
                    SpreadActvSht2 = SpCtrl2.ActiveSheet
                    For CntRows = 0 To SpreadActvSht2.RowCount - 1
                        codeentr = SpreadActvSht2.Cells(CntRows, 0).Value
                        If codeentr <> "" Then

                            If Not HMod(codeentr) Is Nothing Then
                                If Not SpreadActvSht2.Cells(CntRows, 5).Value = 11 Then
                                    If SpreadActvSht2.Cells(CntRows, 5).Value = 2 Then
                                        ' This branch has no inner Try, so a CInt failure reaches
                                        ' the outer Catch and stops the method. The clamped value
                                        ' is also stored in customercst.
                                        customercst = CInt(IIf(CInt(HMod(codeentr)) < 0, 1, CInt(HMod(codeentr))))
                                        SpreadActvSht2.Cells(CntRows, 2).Value = customercst
                                    ElseIf HMod(codeentr).GetType().Name = "DateTime" Then

                                        If HMod(codeentr) = #12:00:00 AM# Then

                                        Else
                                            SpreadActvSht2.Cells(CntRows, 2).Value = HMod(codeentr)
                                        End If
                                    ElseIf SpreadActvSht2.Cells(CntRows, 5).Value = 1 Then
                                        SpreadActvSht2.Cells(CntRows, 2).Text = HMod(codeentr)
                                    Else
                                        SpreadActvSht2.Cells(CntRows, 2).Value = HMod(codeentr)
                                    End If
                                Else
                                    If Not IsDBNull(HMod(codeentr)) Then
                                        ' Unlike the first spread, the code is not trimmed here,
                                        ' so a whitespace-only value still goes to the lookup.
                                        If (Not CStr(HMod(codeentr)) = "0") And (Not CStr(HMod(codeentr)) = "") Then
                                            SpreadActvSht2.Cells(CntRows, 2).Tag = HMod(codeentr)
                                            If Not GetASBText(con, HMod(codeentr), SpreadActvSht2.Cells(CntRows, 7).Value, Trim(SpreadActvSht2.Cells(CntRows, 8).Value), Trim(SpreadActvSht2.Cells(CntRows, 9).Value)) = "" Then
                                                SpreadActvSht2.Cells(CntRows, 2).Value = GetASBText(con, HMod(codeentr), SpreadActvSht2.Cells(CntRows, 7).Value, Trim(SpreadActvSht2.Cells(CntRows, 8).Value), Trim(SpreadActvSht2.Cells(CntRows, 9).Value))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    SpreadActvSht2 = Nothing
                End If
            End If
        Catch ex As Exception
            ' The exception is shown and not rethrown, so callers cannot tell that filling stopped
            ' partway.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Rows of the result carry fieldname as a pipe-separated list: the first row names codes for
    ''' SpCtrl1 and SpCtrl2, and the second names column labels for SpCtrl3. Unlocked cells and
    ''' columns get a Lavender background.
    ''' </summary>
    Public Shared Sub SetMasterCorrections(ByRef con As IDbConnection, ByRef frmid As Integer, ByVal SpCtrl1 As FpSpread, Optional ByVal SpCtrl2 As FpSpread = Nothing, _
                                           Optional ByVal SpCtrl3 As FpSpread = Nothing)
        Dim arr() As String
        Dim arr2() As String
        Dim sql As String
        Dim ds As New DataSet
        Dim CntRows, CntRows1, CntRows2, CntRows3, CntRows4 As Integer
        Dim okgo As Boolean
        Dim hscor As New Hashtable
        okgo = False
        ' Form 2 also picks up rows stored under formid 0.
        If frmid = 2 Then
            ds = Util.GetDataSet4Query("select fieldid,fieldname from mastercorrections where formid=2 or formid=0", Nothing)
        Else
            ds = Util.GetDataSet4Query("select fieldid,fieldname from mastercorrections where formid=" & frmid & "", Nothing)
        End If
        If (SpCtrl1.ActiveSheet.Columns.Count > 0 And SpCtrl1.ActiveSheet.Rows.Count) Then
            SpCtrl1.ActiveSheet.Columns(2).Locked = True
        End If


        If Not SpCtrl2 Is Nothing Then
            If (SpCtrl2.ActiveSheet.Columns.Count > 0 And SpCtrl2.ActiveSheet.Rows.Count) Then
                SpCtrl2.ActiveSheet.Columns(2).Locked = True
            End If
        End If

        ' Every column of the third spread is locked first; only columns whose label matches the
        ' second result row are reopened below.
        If Not SpCtrl3 Is Nothing Then
            If SpCtrl3.ActiveSheet.Columns.Count > 0 Then
                For CntRows4 = 0 To SpCtrl3.ActiveSheet.Columns.Count - 1
                    SpCtrl3.ActiveSheet.Columns(CntRows4).Locked = True
                Next
            End If
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            ' For example, "QTY|PRICE" splits into two codes. Each code is compared with the
            ' column 0 text of SpCtrl1.
            arr = Split(ds.Tables(0).Rows(0).Item(1), "|")
            For CntRows = 0 To arr.Length - 1
                okgo = False
                For CntRows1 = 0 To SpCtrl1.ActiveSheet.Rows.Count - 1
                    If arr(CntRows) = SpCtrl1.ActiveSheet.Cells(CntRows1, 0).Text Then
                        SpCtrl1.ActiveSheet.Cells(CntRows1, 2).Locked = False
                        SpCtrl1.ActiveSheet.Cells(CntRows1, 2).BackColor = Color.Lavender


                        ' Only the first matching row per code is unlocked. okgo records the match
                        ' so that SpCtrl2 is searched only for codes that SpCtrl1 does not
                        ' contain.
                        okgo = True
                        Exit For
                    End If
                Next
                If Not okgo Then
                    If Not SpCtrl2 Is Nothing Then

                        For CntRows2 = 0 To SpCtrl2.ActiveSheet.Rows.Count - 1
                            If arr(CntRows) = SpCtrl2.ActiveSheet.Cells(CntRows2, 0).Text Then

                                SpCtrl2.ActiveSheet.Cells(CntRows2, 2).Locked = False
                                SpCtrl2.ActiveSheet.Cells(CntRows2, 2).BackColor = Color.Lavender

                                Exit For
                            End If
                        Next

                    End If
                End If
            Next
        End If
        ' The second row is used only when the query returns exactly two rows; any other count
        ' skips SpCtrl3.
        If ds.Tables(0).Rows.Count = 2 AndAlso Not SpCtrl3 Is Nothing Then
            arr2 = Split(ds.Tables(0).Rows(1).Item(1), "|")
            For CntRows = 0 To arr2.Length - 1
                For CntRows3 = 0 To SpCtrl3.ActiveSheet.Columns.Count - 1
                    ' There is no Exit For here, so every column with a matching label is
                    ' unlocked.
                    If arr2(CntRows) = SpCtrl3.ActiveSheet.Columns(CntRows3).Label Then
                        SpCtrl3.ActiveSheet.Columns(CntRows3).Locked = False
                        SpCtrl3.ActiveSheet.Columns(CntRows3).BackColor = Color.Lavender
                    End If
                Next


            Next

        End If
    End Sub
#End Region

#Region "Set Statistic Datas2"
    ''' <summary>
    ''' The layout is relative to ColNo: the code is in ColNo, the type code in ColNo + 1, and the
    ''' result goes to ColNo - 1. With the default ColNo of 2, that is code in column 2, type in
    ''' column 3 and result in column 1. ColNo must therefore be at least 1.
    ''' </summary>
    Public Shared Sub SetStatisticDatas(ByRef con As IDbConnection, ByRef HMod As Hashtable, _
                                        ByVal SpCtrl1 As FpSpread, Optional ByVal ColNo As Integer = 2, Optional ByVal SpCtrl2 As FpSpread = Nothing)
        Dim codeentr As String
        Try

            Dim SpreadActvSht As SheetView
            Dim SpreadActvSht2 As SheetView

            SpreadActvSht = SpCtrl1.ActiveSheet
            For CntRows = 0 To SpreadActvSht.RowCount - 1
                codeentr = SpreadActvSht.Cells(CntRows, ColNo).Value
                If codeentr <> "" Then
                    If Not HMod(codeentr) Is Nothing Then
                        ' Val accepts the type code as either number or text. Types 2 and 4 store
                        ' Val of the value, so "12.5kg" becomes 12.5.
                        If Val(SpreadActvSht.Cells(CntRows, ColNo + 1).Value) = 2 Or Val(SpreadActvSht.Cells(CntRows, ColNo + 1).Value) = 4 Then
                            SpreadActvSht.Cells(CntRows, ColNo - 1).Value = Val(HMod(codeentr))
                        ElseIf Val(SpreadActvSht.Cells(CntRows, ColNo + 1).Value) = 9 Then

                            ' Type 9 treats the default DateTime as no date and clears the cell.
                            If HMod(codeentr) = #12:00:00 AM# Then
                                SpreadActvSht.Cells(CntRows, ColNo - 1).Value = ""

                            Else
                                SpreadActvSht.Cells(CntRows, ColNo - 1).Value = HMod(codeentr)
                            End If
                        Else
                            SpreadActvSht.Cells(CntRows, ColNo - 1).Value = HMod(codeentr)
                        End If
                    Else
                        ' In the first spread a code missing from HMod clears the result cell; the
                        ' second spread leaves such cells unchanged.
                        SpreadActvSht.Cells(CntRows, ColNo - 1).Value = ""
                    End If
                End If
            Next
            SpreadActvSht = Nothing

            ' Unlike SetMasterData, the second spread is filled whether or not it is visible.
            If Not SpCtrl2 Is Nothing Then
                SpreadActvSht2 = SpCtrl2.ActiveSheet
                For CntRows = 0 To SpreadActvSht2.RowCount - 1
                    codeentr = SpreadActvSht2.Cells(CntRows, ColNo).Value
                    If Not codeentr = "" Then
                        If Not HMod(codeentr) Is Nothing Then
                            If Val(SpreadActvSht2.Cells(CntRows, ColNo + 1).Value) = 2 Or Val(SpreadActvSht2.Cells(CntRows, ColNo + 1).Value) = 4 Then
                                SpreadActvSht2.Cells(CntRows, ColNo - 1).Value = Val(HMod(codeentr))
                            ElseIf Val(SpreadActvSht2.Cells(CntRows, ColNo + 1).Value) = 9 Then
                                If HMod(codeentr) = #12:00:00 AM# Then
                                    SpreadActvSht2.Cells(CntRows, ColNo - 1).Value = ""
                                Else
                                    SpreadActvSht2.Cells(CntRows, ColNo - 1).Value = HMod(codeentr)
                                End If
                            Else
                                SpreadActvSht2.Cells(CntRows, ColNo - 1).Value = HMod(codeentr)
                            End If
                        End If
                    End If

                Next
                SpreadActvSht2 = Nothing
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

End Class
