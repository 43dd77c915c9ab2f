' Loads a distributor report page: users without a session customer code go to a session-expiry
' page, and a connection is opened from the session's connection key. It then shows the latest
' upload date from ProductTrans and fills the financial-year and month selectors. Errors reach the
' page through a hidden field, and the connection is closed on every path.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Fennoren.Web.PharmaNet
Imports System.Data.Common
Imports Fennoren
Partial Public Class DistributorReport
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without a customer code the session is cleared and abandoned before redirecting, so no
        ' stale values carry over.
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If
        Dim cn As DbConnection = Nothing
        Try
            cn = Helper.GetWSalConnection(Session("ConnectionKey"))
            cn.Open()

            If Not Page.IsPostBack Then
                Dim website As String
                website = Fennoren.Web.PharmaNet.Helper.GetOptionParamValue("Website", cn, Nothing)
                ' Only the "Pharmanet" website requires a signed-in user name.
                If website = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                End If
                ASPxPageControl1.ActiveTabIndex = 0
            End If
            hdnSupplierCode.Value = Session("UniversalCustomercode")

            Dim dd As Integer = -1
            Dim financialYearDate As New DateTime
            Dim cmd As DbCommand = Helper.GetCommand
            cmd.Connection = cn
            Dim da As DbDataAdapter = Helper.GetDataAdapter()
            Dim dtst As DataSet = New DataSet
            ' Style 103 formats the newest bill date as dd/mm/yyyy text for display.
            cmd.CommandText = "SELECT CONVERT(VARCHAR,MAX(LastBillDate),103) FROM ProductTrans"
            da.SelectCommand = cmd
            da.Fill(dtst)
            divLastBillDate.InnerText = "Data Uploaded Upto  " + dtst.Tables(0).Rows(0).Item(0).ToString
            financialYearDate = Date.Today
            ' Lists are filled only on first load; view state keeps them across postbacks, so
            ' refilling would duplicate items.
            If Not Page.IsPostBack Then
            ' Financial years start in April, and each item's value is that April 1st in
            ' month/day/year form. In February of year Y the items are (Y-1)-Y then (Y-2)-(Y-1);
            ' from April on they are Y-(Y+1) then (Y-1)-Y.
            If financialYearDate.Month >= 4 Then
                Years.Items.Add(financialYearDate.Year & "-" & financialYearDate.AddYears(1).Year)
                Years.Items(0).Value = "04/01/" & financialYearDate.Year
                financialYearDate = financialYearDate.AddYears(-1)
                Years.Items.Add(financialYearDate.Year & "-" & financialYearDate.AddYears(1).Year)
                Years.Items(1).Value = "04/01/" & financialYearDate.Year
            Else
                financialYearDate = financialYearDate.AddYears(-1)
                Years.Items.Add(financialYearDate.Year & "-" & financialYearDate.AddYears(1).Year)
                Years.Items(0).Value = "04/01/" & financialYearDate.Year

                financialYearDate = financialYearDate.AddYears(-1)
                Years.Items.Add(financialYearDate.Year & "-" & financialYearDate.AddYears(1).Year)
                Years.Items(1).Value = "04/01/" & financialYearDate.Year
            End If
            Years.SelectedIndex = 0

            Dim monthDate As DateTime
            ' Counts 0, -1, -2 for the current and two previous months; cnt * -1 maps these to
            ' item indexes 0, 1, 2, each valued as the first of that month.
            For cnt As Integer = 0 To -2 Step -1
                monthDate = DateAdd(DateInterval.Month, cnt, Date.Today)
                ddlMonth.Items.Add(Format(monthDate, "MMM  yyyy"))
                ddlMonth.Items(cnt * -1).Value = monthDate.Month & "/01/" & monthDate.Year
                dd = dd + -1
            Next
            ddlMonth.SelectedIndex = 0
            dd = 0
            ' Same three months for the summary month list.
            For count As Integer = 0 To -2 Step -1
                monthDate = DateAdd(DateInterval.Month, count, Date.Today)
                SumMonth.Items.Add(Format(monthDate, "MMM  yyyy"))
                SumMonth.Items(count * -1).Value = monthDate.Month & "/01/" & monthDate.Year
                dd = dd + -1
            Next

            SumMonth.SelectedIndex = 0
            End If
        Catch ex As Exception
            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.JavaScript)
        Finally
            ' cn stays Nothing if getting the connection failed.
            If Not cn Is Nothing Then
                cn.Close()
            End If
        End Try
    End Sub

End Class
