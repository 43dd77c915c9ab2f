Imports System.Data.Common
Imports Fennoren.Web.PharmaNet

Partial Public Class Chart
    Inherits System.Web.UI.Page

    Dim Con As IDbConnection
    Dim Cmd As DbCommand
    Dim Adp As DbDataAdapter
    ''' <summary>
    ''' Shared by the data methods, the point loop and the label handler; each query appends its
    ''' rows to this DataSet, and Tables(0) is then read.
    ''' </summary>
    Dim Ds As New DataSet
    Dim Param As DbParameter
    Dim PCode As Integer
    Dim PName As String
    Dim WCode As String
    Dim DivCode As String
    Dim DivName As String
    Dim Type As Integer
    Dim i As Integer
    ''' <summary>
    ''' Persists across CustomDrawSeriesPoint calls as the index of the row whose values label the
    ''' next point.
    ''' </summary>
    Dim j As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without both a customer code and an executive id, the session is cleared and the
        ' response redirects to the expiry page.
        If (Session("UniversalCustomerCode") = Nothing) Or (Session("Executiveid") = Nothing) Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If

        Try
            Con = Helper.GetWSalConnection(CType(Session("ConnectionKey"), String))
            Con.Open()
            Dim Web As String
            If Not Page.IsPostBack Then
                ' The login check runs only on a first load and only when the Website option
                ' equals "Pharmanet".
                Web = Helper.GetOptionParamValue("Website", Con, Nothing)
                If Web = "Pharmanet" Then
                    If Session("UserName") = "" Then
                        Response.Redirect("../htmlpages/LoginRequest.htm")
                    End If
                End If
            End If
            WCode = Request.QueryString("WCode")
            ' Type 0 selects the division chart from DivCode and DivName; any other number selects
            ' the product chart from PCode and PName.
            Type = CType(Request.QueryString("Type"), Integer)
            Dim Title As New DevExpress.XtraCharts.ChartTitle
            Cmd = Helper.GetCommand()
            Adp = Helper.GetDataAdapter()
            Cmd.Connection = Con
            If Type = 0 Then
                DivCode = Request.QueryString("DivCode")
                DivName = Request.QueryString("DivName")
                ' The returned Ds is the same field the loop below reads, so the data source and
                ' the added points come from one table.
                Me.WebChartControl1.DataSource = Division()
                Me.WebChartControl1.DataBind()
                Title.Text = "Division : " & DivName
                Me.WebChartControl1.Titles.Add(Title)
            Else
                PCode = CType(Request.QueryString("PCode"), Integer)
                PName = Request.QueryString("PName")
                Me.WebChartControl1.DataSource = Product()
                Me.WebChartControl1.DataBind()
                Title.Text = "Product : " & PName
                Me.WebChartControl1.Titles.Add(Title)
            End If
            ' Series 0 gets column 2, series 1 column 1 and series 2 column 3, all keyed by column
            ' 0; an empty result adds no points.
            For i = 0 To Ds.Tables(0).Rows.Count - 1
                Me.WebChartControl1.Series(0).Points.Add(New DevExpress.XtraCharts.SeriesPoint(Ds.Tables(0).Rows(i)(0).ToString, Ds.Tables(0).Rows(i)(2).ToString))
                Me.WebChartControl1.Series(1).Points.Add(New DevExpress.XtraCharts.SeriesPoint(Ds.Tables(0).Rows(i)(0).ToString, Ds.Tables(0).Rows(i)(1).ToString))
                Me.WebChartControl1.Series(2).Points.Add(New DevExpress.XtraCharts.SeriesPoint(Ds.Tables(0).Rows(i)(0).ToString, Ds.Tables(0).Rows(i)(3).ToString))
            Next

        Catch ex As Exception
            Response.Write(ex.Message)
        Finally
            If Con IsNot Nothing Then
                ' Disposing releases the connection even when an error message was written in the
                ' Catch block.
                Con.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Depends on Page_Load having created Cmd and Adp and attached Con, and adds PCode plus the
    ''' database name as parameters.
    ''' </summary>
    Private Function Product()
        Try

            Cmd.CommandText = "PnSp_ProductChart"
            Cmd.CommandType = CommandType.StoredProcedure
            Param = Helper.GetParameter()
            Param.ParameterName = Helper.GetParamChar() & "PCode"
            Param.Value = PCode
            Cmd.Parameters.Add(Param)

            Param = Helper.GetParameter()
            Param.ParameterName = Helper.GetParamChar() & "DB"
            ' Only the Database property of a new connection from the same session key is read, to
            ' pass the name to the procedure.
            Param.Value = Helper.GetWSalConnection(CType(Session("ConnectionKey"), String)).Database
            Cmd.Parameters.Add(Param)
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)

            Return Ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike Product, this method creates its own command and adapter, replacing those built in
    ''' Page_Load.
    ''' </summary>
    Private Function Division()
        Try
            Cmd = Helper.GetCommand()
            Adp = Helper.GetDataAdapter()
            Cmd.Connection = Con
            Cmd.CommandText = "PnSp_divisionChart"
            Cmd.CommandType = CommandType.StoredProcedure
            Param = Helper.GetParameter()
            Param.ParameterName = Helper.GetParamChar() & "DCode"
            Param.Value = DivCode
            Cmd.Parameters.Add(Param)

            Param = Helper.GetParameter()
            Param.ParameterName = Helper.GetParamChar() & "DB"
            Param.Value = Helper.GetWSalConnection(CType(Session("ConnectionKey"), String)).Database
            Cmd.Parameters.Add(Param)
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the label "(plotted, companion)" from row j, reading columns 1/4, 2/5 or 3/6
    ''' according to the series name.
    ''' </summary>
    Protected Sub WebChartControl1_CustomDrawSeriesPoint(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.CustomDrawSeriesPointEventArgs) Handles WebChartControl1.CustomDrawSeriesPoint
        If e.Series.Name = "PurchaseQty" Then
            e.LabelText = "(" & Ds.Tables(0).Rows(j)(1) & "," & Ds.Tables(0).Rows(j)(4) & ")"
        ElseIf e.Series.Name = "SaleQty" Then
            e.LabelText = "(" & Ds.Tables(0).Rows(j)(2) & "," & Ds.Tables(0).Rows(j)(5) & ")"
        ElseIf e.Series.Name = "Stock" Then
            e.LabelText = "(" & Ds.Tables(0).Rows(j)(3) & "," & Ds.Tables(0).Rows(j)(6) & ")"
        End If
        ' Advancing and then resetting after the last row cycles j through the rows once per
        ' series, so a series of 4 points reads rows 0 to 3.
        If j < (Ds.Tables(0).Rows.Count - 1) Then
            j = j + 1
        Else
            j = 0
        End If


    End Sub
End Class
