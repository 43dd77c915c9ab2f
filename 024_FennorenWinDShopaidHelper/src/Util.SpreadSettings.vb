' Restores a saved column layout onto a FarPoint spread's active sheet from a SpreadHeaderInfo
' record found by module name and spread name. The record holds four pipe-separated lists (widths,
' column labels in saved order, locked flags, visible flags) that are matched by position. A
' restore first checks that every current column label appears in the saved list; if one does not,
' it returns False before moving anything. Otherwise the columns are moved into the saved order,
' and then width, locking and visibility are applied. The shared HeaderIndex table serves the
' label-to-position lookups.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Management
Imports FarPoint.Win.Spread
Imports Fennoren.Win.DShopaid
Imports Fennoren.DShopaid
Imports FarPoint.Win
Imports Fennoren.Win.DShopaid4Sql


Partial Public Class Util

#Region "      Public Shared var      "

#End Region
    Public Shared Function GetSpreadSetting(ByVal ModuleName As String, ByVal spreadControl As FpSpread, ByVal con As IDbConnection) As Boolean
        Dim index As Short
        Dim csNewSetting As Boolean
        Dim i, j As Integer
        Try
            Dim condn As String
            ' Single quotes are doubled so that a name containing an apostrophe stays inside the
            ' SQL string literal, e.g. O'Brien becomes O''Brien.
            condn = "ModuleName = '" & Replace(ModuleName, "'", "''") & "' and SpreadName = '" & Replace(spreadControl.Name, "'", "''") & "'"
            Dim Width, Indexes, Locked, Visible As Object
            Try
                ' When no row matches, SpreadHeaderInfoNotFoundException is raised and the inner
                ' Catch turns it into False.
                Dim ts As New Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(condn, con, Nothing, False)
                ' The four arrays are parallel: entry i of Width, Locked and Visible belongs to
                ' the column labelled Indexes(i), e.g. labels "Code|Name" with widths "80|200".
                Width = Split(ts.ColumnWidth, "|")
                Indexes = Split(ts.ColumnIndexes, "|")
                Locked = Split(ts.LockedColumn, "|")
                Visible = Split(ts.VisibleColumn, "|")
                HeaderIndex = New Hashtable
                With spreadControl.ActiveSheet
                    ' The Tag test ignores case, so "tag" and "Tag" also select the tag-based
                    ' loader.
                    If Not spreadControl.Tag Is Nothing AndAlso UCase(spreadControl.Tag) = "TAG" Then
                        LoadHeaderTagDetailsinHashTable(HeaderIndex, spreadControl)
                    Else
                        LoadHeaderDetailsinHashTable(HeaderIndex, spreadControl)
                    End If
                    With spreadControl.ActiveSheet
                        ' Labels are compared without regard to case. A grid column missing from
                        ' the saved list aborts the restore, while a saved label with no grid
                        ' column is only skipped later through the Contains checks.
                        For i = 0 To .Columns.Count - 1
                            Dim columnfound As Boolean = False
                            For j = 0 To UBound(Indexes)
                                If UCase(.Columns(i).Label) = UCase(Indexes(j)) Then
                                    columnfound = True
                                    Exit For
                                End If
                            Next
                            If columnfound = False Then
                                csNewSetting = True
                                Exit For
                            End If
                        Next
                    End With
                    If csNewSetting = True Then
                        Return False
                    End If
                    j = 0
                    ' j counts the saved columns found so far and is the position the next one is
                    ' moved to.
                    For i = 0 To UBound(Indexes)
                        ' The table is reloaded on every pass because MoveColumn shifts the
                        ' positions of the other columns.
                        LoadHeaderDetailsinHashTable(HeaderIndex, spreadControl)
                        If Not HeaderIndex.Contains(UCase(Indexes(i))) Then Continue For
                        index = GetHeaderIndex(CStr(Indexes(i)), HeaderIndex)
                        ' A column is moved only when it sits to the right of its target. For
                        ' saved order B|A on a grid A,B, B is at index 1 and moves to 0. A is then
                        ' at 1, which equals j, so it stays.
                        If index > j Then .MoveColumn(index, j, True)
                        j = j + 1
                    Next

                    j = 0
                    ' The first loop placed the k-th found saved column at position k, so j here
                    ' addresses the same column as Indexes(i).
                    For i = 0 To UBound(Indexes)
                        If Not HeaderIndex.Contains(UCase(Indexes(i))) Then Continue For
                        .Columns(j).Width = 0
                        .Columns(j).Visible = False
                        ' Val gives 0 for a non-numeric width, so a column with such a width ends
                        ' up zero width.
                        .Columns(j).Width = Val(Width(i))
                        ' Any locked flag other than "0" locks the column and also stops it from
                        ' taking focus.
                        If Locked(i) = "0" Then
                            .Columns(j).Locked = False
                        Else
                            .Columns(j).Locked = True
                            .Columns(j).CanFocus = False
                        End If
                        ' A hidden column is also made non-resizable, so the user cannot drag it
                        ' back into view.
                        If Visible(i) = "0" Then
                            .Columns(j).Visible = False
                            .Columns(j).Resizable = False
                        Else
                            .Columns(j).Visible = True
                            .Columns(j).Resizable = True
                        End If
                        j = j + 1
                    Next i
                    Return True
                End With
            Catch exp As Fennoren.DShopaid.SpreadHeaderInfoNotFoundException
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like GetSpreadSetting, but the saved record is looked up by spreadControl2's name
    ''' while the layout is applied to spreadControl. There is no Tag check here, and the header
    ''' table is always filled with LoadHeaderDetailsinHashTable.
    ''' </summary>
    Public Shared Function GetSpreadSettingFromanotherSpread(ByVal ModuleName As String, ByVal spreadControl As FpSpread, ByVal spreadControl2 As FpSpread, ByVal con As IDbConnection) As Boolean
        Dim index As Short
        Dim csNewSetting As Boolean
        Dim i, j As Integer
        Try
            Dim condn As String
            ' The record key uses the second spread's name, not the name of the grid being
            ' arranged.
            condn = "ModuleName = '" & Replace(ModuleName, "'", "''") & "' and SpreadName = '" & Replace(spreadControl2.Name, "'", "''") & "'"
            Dim Width, Indexes, Locked, Visible As Object
            Try
                Dim ts As New Fennoren.DShopaid.Data4Sql.SpreadHeaderInfo(condn, con, Nothing, False)
                Width = Split(ts.ColumnWidth, "|")
                Indexes = Split(ts.ColumnIndexes, "|")
                Locked = Split(ts.LockedColumn, "|")
                Visible = Split(ts.VisibleColumn, "|")
                HeaderIndex = New Hashtable
                With spreadControl.ActiveSheet
                    LoadHeaderDetailsinHashTable(HeaderIndex, spreadControl)
                    With spreadControl.ActiveSheet
                        For i = 0 To .Columns.Count - 1
                            Dim columnfound As Boolean = False
                            For j = 0 To UBound(Indexes)
                                If UCase(.Columns(i).Label) = UCase(Indexes(j)) Then
                                    columnfound = True
                                    Exit For
                                End If
                            Next
                            If columnfound = False Then
                                csNewSetting = True
                                Exit For
                            End If
                        Next
                    End With
                    If csNewSetting = True Then
                        Return False
                    End If
                    j = 0
                    For i = 0 To UBound(Indexes)
                        LoadHeaderDetailsinHashTable(HeaderIndex, spreadControl)
                        If Not HeaderIndex.Contains(UCase(Indexes(i))) Then Continue For
                        index = GetHeaderIndex(CStr(Indexes(i)), HeaderIndex)
                        If index > j Then .MoveColumn(index, j, True)
                        j = j + 1
                    Next
                    j = 0
                    For i = 0 To UBound(Indexes)
                        If Not HeaderIndex.Contains(UCase(Indexes(i))) Then Continue For
                        .Columns(j).Width = 0
                        .Columns(j).Visible = False
                        .Columns(j).Width = Val(Width(i))
                        If Locked(i) = "0" Then
                            .Columns(j).Locked = False
                        Else
                            .Columns(j).Locked = True
                            .Columns(j).CanFocus = False
                        End If
                        If Visible(i) = "0" Then
                            .Columns(j).Visible = False
                            .Columns(j).Resizable = False
                        Else
                            .Columns(j).Visible = True
                            .Columns(j).Resizable = True
                        End If
                        j = j + 1
                    Next i
                    Return True
                End With
            Catch exp As Fennoren.DShopaid.SpreadHeaderInfoNotFoundException
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the shared HeaderIndex with each column label mapped to its current position, then
    ''' passes the table to LoadHeaderDetailsinHashTable.
    ''' </summary>
    Public Shared Function LoadSpreadColumns(ByVal spreadControl As FpSpread) As Boolean
        Try
            HeaderIndex.Clear()
            With spreadControl.ActiveSheet
                Dim columnName As String
                Dim i As Short
                For i = 0 To .Columns.Count - 1
                    columnName = .Columns(i).Label
                    ' Hashtable.Add throws on a repeated label, so two columns with the same label
                    ' stop the load at the second one.
                    HeaderIndex.Add(columnName, i)
                Next i
                LoadHeaderDetailsinHashTable(HeaderIndex, spreadControl)
            End With
            Return True
        Catch ex As Exception
            ' The error is shown in a message box. Because nothing is returned after Exit Try, the
            ' function then returns the Boolean default, False.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Try
        End Try
    End Function

End Class
