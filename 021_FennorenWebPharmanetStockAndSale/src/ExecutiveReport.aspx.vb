' Serves an executive report page: after the session check it reads the "Website" option through a
' per-session connection, then opens a second connection from the ConnectionString4SS app setting
' and fills ExecutiveGrid from one of two stored procedures. GetDistributor and
' GetDistributor4Pharma both run on the shared Con field, so Page_Load opens it before calling
' them and closes it in its Finally block. On the first request only, it also fills the
' financial-year and month drop-downs.
Imports DevExpress.Web.ASPxEditors
Imports DevExpress.Web.ASPxGridView
Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet.Data4Sql
Imports System.Data.Common
Imports System.Configuration

Public Class ExecutiveReport
    Inherits System.Web.UI.Page
    Private Con As IDbConnection
    Private code, ExecId As String
    Private ER As ExecutiveRegister
    Private ED As ExecutiveDistributorLink
    Private Ds As DataSet
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The redirect happens only when both the customer code and the executive id are missing
        ' from the session; either one alone lets the page load.
        If Session("UniversalCustomerCode") = Nothing AndAlso Session("Executiveid") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If
        Try
            If Not Page.IsPostBack Then
                ' This connection is used only to read the option value and is closed right after,
                ' whether or not the read succeeds.
                Dim oCn As DbConnection = Helper.GetWSalConnection(Session("ConnectionKey"))
                Dim sWS As String
                oCn.Open()
                Try
                    sWS = Helper.GetOptionParamValue("Website", oCn)
                Finally
                    oCn.Close()
                End Try
                Me.hdnPopUpMessage.Value = Me.Session("PopUpMessage")
                ' The login check and the first-tab selection apply only when the Website option
                ' equals "Pharmanet".
                If sWS = "Pharmanet" Then
                    If Session("UserName") = "" Then Response.Redirect("../htmlpages/LoginRequest.htm")
                    ASPxPageControl1.ActiveTabIndex = 0
                End If
            End If
            ' The grid is rebuilt and rebound on every request, postbacks included, using a
            ' connection string from the app settings rather than the session key.
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            ExecId = Session("Executiveid")
            Ds = New DataSet
            ' A non-empty DistCode in the session selects the distributor-specific procedure;
            ' otherwise the report is filtered by executive id only.
            If Session("DistCode") <> "" Then
                ED = New ExecutiveDistributorLink(Con)
                ExecutiveGrid.DataSource = GetDistributor(ExecId, Session("DistCode").ToString)
            Else
                ER = New ExecutiveRegister("Executiveid=" & ExecId, CType(Con, DbConnection))
                ExecutiveGrid.DataSource = GetDistributor4Pharma()
            End If
            ExecutiveGrid.DataBind()

            If Not Page.IsPostBack Then
            Dim dt As Date = Date.Today
            ' Financial years start in April. In month 5 of year Y the items are "Y-(Y+1)" valued
            ' 04/01/Y and "(Y-1)-Y" valued 04/01/(Y-1); in month 2 both shift back one year.
            If dt.Month >= 4 Then
                Years.Items.Add(dt.Year & "-" & dt.AddYears(1).Year)
                Years.Items(0).Value = "04/01/" & dt.Year
                dt = dt.AddYears(-1)
                Years.Items.Add(dt.Year & "-" & dt.AddYears(1).Year)
                Years.Items(1).Value = "04/01/" & dt.Year
            Else
                dt = dt.AddYears(-1)
                Years.Items.Add(dt.Year & "-" & dt.AddYears(1).Year)
                Years.Items(0).Value = "04/01/" & dt.Year
                dt = dt.AddYears(-1)
                Years.Items.Add(dt.Year & "-" & dt.AddYears(1).Year)
                Years.Items(1).Value = "04/01/" & dt.Year
            End If
            Years.SelectedIndex = 0
            Dim i As Integer = 0
            Dim MyDate As Date
            ' The counter i runs 0, -1, -2, so the list holds the current month and the two before
            ' it, and i * -1 gives the item index 0, 1, 2. Values take the form month/01/year with
            ' the month unpadded, e.g. "3/01/Y".
            For i = 0 To -2 Step -1
                MyDate = DateAdd(DateInterval.Month, i, Date.Today)
                Me.ddlMonth.Items.Add(Format(MyDate, "MMM  yyyy"))
                Me.ddlMonth.Items(i * -1).Value = MyDate.Month & "/01/" & MyDate.Year
            Next
            ddlMonth.SelectedIndex = 0
            i = 0
            For i = 0 To -2 Step -1
                MyDate = DateAdd(DateInterval.Month, i, Date.Today)
                Me.SumMonth.Items.Add(Format(MyDate, "MMM  yyyy"))
                Me.SumMonth.Items(i * -1).Value = MyDate.Month & "/01/" & MyDate.Year
            Next
            SumMonth.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' Any failure while loading shows the formatted error in divMsg instead of
            ' propagating.
            Me.divMsg.Visible = True
            divMsg.InnerText = Helper.FormatErrorMessage(ex)
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try


    End Sub

    ''' <summary>
    ''' ExecId arrives as a string and is converted to Integer for EID. The adapter fills on the
    ''' already-open Con, so Page_Load must have opened it first.
    ''' </summary>
    Function GetDistributor(ByVal EID As Integer, ByVal Dcode As String) As DataSet
        Dim sqlCmd As DbCommand
        Dim da As DbDataAdapter
        Dim dsResult As DataSet
        Try
            sqlCmd = Helper.GetCommand
            With sqlCmd
                .Connection = CType(Con, DbConnection)
                .CommandType = CommandType.StoredProcedure
                .CommandText = "ssp_ExecutiveReport4IxtaviaNew"
                .Parameters.Add(Factory.CreateParameter(Con, "EID", EID))
                .Parameters.Add(Factory.CreateParameter(Con, "DCode", Dcode))
                da = Factory.CreateAdapter(sqlCmd)
                dsResult = New DataSet
                da.Fill(dsResult)
            End With
        Catch ex As Exception
            Throw (ex)
        Finally
            sqlCmd.Dispose()
        End Try
        Return dsResult
    End Function
    ''' <summary>
    ''' Unlike GetDistributor, this reads the executive id straight from the session, and the
    ''' command is disposed only if it was created.
    ''' </summary>
    Public Function GetDistributor4Pharma() As DataSet
        Dim sqlCmd As DbCommand
        Dim da As DbDataAdapter
        Dim dsResult As DataSet
        Try
            Try
                sqlCmd = Factory.CreateCommand(Con)
                With sqlCmd
                    .Connection = CType(Con, DbConnection)
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_ExecutiveReportNew"
                    .Parameters.Add(Factory.CreateParameter(Con, "Eid", Session("Executiveid")))
                End With
                da = Factory.CreateAdapter(sqlCmd)
                dsResult = New DataSet
                da.Fill(dsResult)
            Catch ex As Exception
                Throw (ex)
            End Try
        Finally
            If Not sqlCmd Is Nothing Then sqlCmd.Dispose()
        End Try
        Return dsResult
    End Function
End Class
