' Makes sure two bill number series, named C and R, exist in the NumberSeries data, each with a
' counter row for terminal 1, and creates any that are missing. CreateNumberSeries opens one
' connection and probes each series through the NumberSeries and NumberSeries4Terminal
' constructors. It treats their not-found exceptions as the signal to insert new rows. A new
' series gets the next SeriesID after the current maximum, and its terminal row starts at
' LastBillNo 0. Any other error is shown to the user in a message box, and the connection is
' closed on every path.
Option Strict Off
Option Explicit On 
Imports MSXML2
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Reflection.Assembly
Imports Fennoren
Imports Fennoren.UI
Imports Fennoren.UI.WinControls
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports DevExpress.Xtraeditors
Imports System.Net.Mail
Imports System.Management
Imports System.Windows.Forms

Partial Public Class Util



    ''' <summary>
    ''' Returns True only when every check and insert completes; on any caught error the function
    ''' result keeps its default of False.
    ''' </summary>
    Public Shared Function CreateNumberSeries(ByVal ModuleName As String) As Boolean
        Dim Con As IDbConnection
        Try
            ' The same open connection is handed to every NumberSeries and NumberSeries4Terminal
            ' object below, and the Finally block closes it.
            Con = GetConnection()
            Con.Open()
            ' Both branches of this test run the same steps with the same values, so the outcome
            ' for C and R does not depend on ModuleName.
            If ModuleName = "CBalance" Then
                Try
                    ' Loading by filter is the existence check: a missing C series raises
                    ' NumberSeriesNotFoundException and jumps to the creation block below, and the
                    ' loaded object is not used further.
                    Dim NumSer As New NumberSeries("SeriesName='C'", Con, Nothing, False)
                    Try
                        ' Terminal 1 is checked here only when the series already exists; when the
                        ' series is created below, its terminal row is created there as well.
                        Dim NumSer4Term As New NumberSeries4Terminal("SeriesName='C' and TerminalNo=1", Con, Nothing, False)
                    Catch ex As NumberSeries4TerminalNotFoundException
                        ' Built from the connection alone, the object starts empty, and Update
                        ' writes it as a new row with its counter at 0.
                        Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                        NumSer4Term.TerminalNo = 1
                        NumSer4Term.SeriesName = "C"
                        NumSer4Term.LastBillNo = 0
                        NumSer4Term.Update()
                    End Try
                Catch ex As NumberSeriesNotFoundException
                    Dim NumSer As New NumberSeries(Con, Nothing)
                    Dim DStemp As New DataSet
                    ' The next SeriesID is the current maximum plus one; for example, a maximum of
                    ' 4 gives 5.
                    DStemp = GetDataSet4Query("Select Max(SeriesId) from NumberSeries", Nothing)
                    ' Max over an empty table still returns one row holding DBNull, so the null
                    ' test sends an empty NumberSeries table to the Else branch.
                    If DStemp.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(DStemp.Tables(0).Rows(0)(0)) Then
                        NumSer.SeriesID = Val(DStemp.Tables(0).Rows(0)(0)) + 1
                    Else
                        ' The first series in an empty table starts at 1.
                        NumSer.SeriesID = 1
                    End If
                    ' TransID is 1 for series C and 2 for series R, in both branches.
                    NumSer.TransID = 1
                    NumSer.SeriesName = "C"
                    NumSer.SeriesDescription = "BILL - CREDIT"
                    NumSer.IsActive = True
                    NumSer.Update()
                    ' The terminal 1 counter for the new series is inserted after the series row
                    ' itself, with LastBillNo starting at 0.
                    Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                    NumSer4Term.TerminalNo = 1
                    NumSer4Term.SeriesName = "C"
                    NumSer4Term.LastBillNo = 0
                    NumSer4Term.Update()
                End Try

                ' Same existence check and creation for series R, using TransID 2; its SeriesID is
                ' again computed from the maximum read at that moment, after the C block has
                ' finished.
                Try
                    Dim NumSer As New NumberSeries("SeriesName='R'", Con, Nothing, False)
                    Try
                        Dim NumSer4Term As New NumberSeries4Terminal("SeriesName='R' and TerminalNo=1", Con, Nothing, False)
                    Catch ex As NumberSeries4TerminalNotFoundException
                        Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                        NumSer4Term.TerminalNo = 1
                        NumSer4Term.SeriesName = "R"
                        NumSer4Term.LastBillNo = 0
                        NumSer4Term.Update()
                    End Try
                Catch ex As NumberSeriesNotFoundException
                    Dim NumSer As New NumberSeries(Con, Nothing)
                    Dim DStemp As New DataSet
                    DStemp = GetDataSet4Query("Select Max(SeriesId) from NumberSeries", Nothing)
                    If DStemp.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(DStemp.Tables(0).Rows(0)(0)) Then
                        NumSer.SeriesID = Val(DStemp.Tables(0).Rows(0)(0)) + 1
                    Else
                        NumSer.SeriesID = 1
                    End If
                    NumSer.TransID = 2
                    NumSer.SeriesName = "R"
                    NumSer.SeriesDescription = "BILL - CREDIT"
                    NumSer.IsActive = True
                    NumSer.Update()
                    Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                    NumSer4Term.TerminalNo = 1
                    NumSer4Term.SeriesName = "R"
                    NumSer4Term.LastBillNo = 0
                    NumSer4Term.Update()
                End Try
            Else
                ' Modules other than CBalance reach the same C and R checks, with the same
                ' TransID, description and terminal values as above.
                Try
                    Dim NumSer As New NumberSeries("SeriesName='C'", Con, Nothing, False)
                    Try
                        Dim NumSer4Term As New NumberSeries4Terminal("SeriesName='C' and TerminalNo=1", Con, Nothing, False)
                    Catch ex As NumberSeries4TerminalNotFoundException
                        Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                        NumSer4Term.TerminalNo = 1
                        NumSer4Term.SeriesName = "C"
                        NumSer4Term.LastBillNo = 0
                        NumSer4Term.Update()
                    End Try
                Catch ex As NumberSeriesNotFoundException
                    Dim NumSer As New NumberSeries(Con, Nothing)
                    Dim DStemp As New DataSet
                    DStemp = GetDataSet4Query("Select Max(SeriesId) from NumberSeries", Nothing)
                    If DStemp.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(DStemp.Tables(0).Rows(0)(0)) Then
                        NumSer.SeriesID = Val(DStemp.Tables(0).Rows(0)(0)) + 1
                    Else
                        NumSer.SeriesID = 1
                    End If
                    NumSer.TransID = 1
                    NumSer.SeriesName = "C"
                    NumSer.SeriesDescription = "BILL - CREDIT"
                    NumSer.IsActive = True
                    NumSer.Update()
                    Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                    NumSer4Term.TerminalNo = 1
                    NumSer4Term.SeriesName = "C"
                    NumSer4Term.LastBillNo = 0
                    NumSer4Term.Update()
                End Try

                Try
                    Dim NumSer As New NumberSeries("SeriesName='R'", Con, Nothing, False)
                    Try
                        Dim NumSer4Term As New NumberSeries4Terminal("SeriesName='R' and TerminalNo=1", Con, Nothing, False)
                    Catch ex As NumberSeries4TerminalNotFoundException
                        Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                        NumSer4Term.TerminalNo = 1
                        NumSer4Term.SeriesName = "R"
                        NumSer4Term.LastBillNo = 0
                        NumSer4Term.Update()
                    End Try
                Catch ex As NumberSeriesNotFoundException
                    Dim NumSer As New NumberSeries(Con, Nothing)
                    Dim DStemp As New DataSet
                    DStemp = GetDataSet4Query("Select Max(SeriesId) from NumberSeries", Nothing)
                    If DStemp.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(DStemp.Tables(0).Rows(0)(0)) Then
                        NumSer.SeriesID = Val(DStemp.Tables(0).Rows(0)(0)) + 1
                    Else
                        NumSer.SeriesID = 1
                    End If
                    NumSer.TransID = 2
                    NumSer.SeriesName = "R"
                    NumSer.SeriesDescription = "BILL - CREDIT"
                    NumSer.IsActive = True
                    NumSer.Update()
                    Dim NumSer4Term As New NumberSeries4Terminal(Con, Nothing)
                    NumSer4Term.TerminalNo = 1
                    NumSer4Term.SeriesName = "R"
                    NumSer4Term.LastBillNo = 0
                    NumSer4Term.Update()
                End Try
            End If

            ' Reached only after both series and their terminal 1 rows have been found or created.
            CreateNumberSeries = True
        Catch ex As Exception
            ' Errors other than the two not-found exceptions land here, including failures inside
            ' the creation blocks. They are shown with full detail rather than rethrown, which
            ' leaves the result False.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Con stays Nothing if GetConnection fails, hence the check before reading its State.
            If Not Con Is Nothing Then
                If Con.State = ConnectionState.Open Then
                    Con.Close()
                End If
            End If
        End Try

    End Function


End Class
