Public Class News
    Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oCon As Common.DbConnection
        Dim oAdapt As Common.DbDataAdapter
        Dim oCmd As Common.DbCommand
        Dim oParam1 As Common.DbParameter
        Dim dsNews As DataSet
        Dim dtNews As System.Data.DataTable
        Dim row As DataRow
        Dim tbl As Integer
        Dim newsHtml As String

        Try
            'open connection
            oCon = Helper.GetWSalConnection(Session("ConnectionKey"))
            oCon.Open()
            dsNews = New DataSet
            'Create command
            oCmd = Factory.CreateCommand(oCon)
            oParam1 = Factory.CreateParameter(oCon, "Excutiveid", Session("Executiveid"))
            'Configure command
            oCmd.Connection = oCon
            oCmd.CommandText = "ssp_GetMessage"
            oCmd.CommandType = CommandType.StoredProcedure
            'Bind command parameters
            oCmd.Parameters.Add(oParam1)
            'Create adapter
            oAdapt = Factory.CreateAdapter(oCmd)
            oAdapt.SelectCommand = oCmd
            oAdapt.Fill(dsNews)

            'create string with messages
            For Each row In dsNews.Tables(0).Rows
                newsHtml = newsHtml + "<p name='pTextBlink' style=COLOR:red>"
                newsHtml = newsHtml + Server.HtmlEncode(Convert.ToString(row("Message")))
                newsHtml = newsHtml + "</p>"
            Next

            'release data object
            dsNews.Dispose()
            MarqueeNews.InnerHtml = newsHtml

        Catch ex As Exception
            Response.Write(Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html))
        Finally
            If Not oCon Is Nothing Then oCon.Close()
        End Try
        
    End Sub

End Class
