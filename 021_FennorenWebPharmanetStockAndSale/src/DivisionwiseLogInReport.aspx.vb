' Loads a report page, first sending visitors with no customer code in session to an expiry page.
' On the first request it reads the connection option from the database, requires a user name when
' it is "Pharmanet", and fills a month list. Errors become an HTML message in a hidden field; the
' connection is closed afterwards.
Imports Fennoren
Imports System.Data
Imports System.Data.OleDb
Imports DevExpress.Web.ASPxClasses
Imports System.Web.UI
Imports Fennoren.Web.PharmaNet
Partial Public Class DivisionwiseLogInReport
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim condel As System.Data.Common.DbConnection,
        da As System.Data.Common.DbDataAdapter,
        delcmd As System.Data.Common.DbCommand
        Dim dtmMonth As System.DateTime
        Dim iMonths As Integer = -1
        Dim ds As System.Data.DataSet
        If Session.Item("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            If Not Page.IsPostBack Then

                Dim oConnection As Data.Common.DbConnection
                oConnection = Fennoren.Web.PharmaNet.Helper.GetWSalConnection(Session("ConnectionKey"))
                condel = oConnection
                oConnection.Open()
                Dim strConnection As String = Helper.GetOptionParamValue("ConnectionKey", oConnection, Nothing)

                If strConnection = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                    ASPxPageControl1.ActiveTabIndex = 0
                End If

            End If

            ' Copied on every request, postbacks included.
            hdnSupplierCode.Value = Session("UniversalCustomercode")

            If Not Page.IsPostBack Then
            iMonths = 0
            ' Runs for offsets 0, -1 and -2, so the list holds three months, newest first.
            While iMonths >= -2
                dtmMonth = DateAdd(DateInterval.Month, iMonths, DateTime.Today)
                SumMonth.Items.Add(Format(dtmMonth, "MMM  yyyy"))
                ' Negating the offset gives the index just added (offset -1 gives index 1); the
                ' value is month/01/year, so month 3 becomes "3/01/" plus the year.
                SumMonth.Items.Item(iMonths * (-1)).Value = dtmMonth.Month & "/01/" & dtmMonth.Year
                iMonths += -1
            End While
            SumMonth.SelectedIndex = 0
            End If

        Catch ex As Exception

            hdnMessage.Value = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)


        Finally
            ' condel is set only on the first request, so postbacks skip the close.
            If Not (condel Is Nothing) Then
                condel.Close()
            End If
        End Try

    End Sub

End Class
