Imports System.Xml
Imports System.IO

Public Class NewsUpdate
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
    ''' <summary>
    ''' Page-level fields used by btnSubmit_Click; a new page instance serves each request, so
    ''' nothing here survives between postbacks.
    ''' </summary>
    Dim SW As System.IO.StreamWriter
    Dim strXML As String
#End Region

    ''' <summary>
    ''' Each of the five clear buttons only blanks its own text box; News.xml is untouched until
    ''' btnSubmit_Click rewrites it.
    ''' </summary>
    Private Sub btnNews1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNews1.Click
        txtNews1.Value = ""
    End Sub

    Private Sub btnNews2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNews2.Click
        txtNews2.Value = ""
    End Sub

    Private Sub btnNews3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNews3.Click
        txtNews3.Value = ""
    End Sub

    Private Sub btnNews4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNews4.Click
        txtNews4.Value = ""
    End Sub

    Private Sub btnNews5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNews5.Click
        txtNews5.Value = ""
    End Sub

    ''' <summary>
    ''' Rebuilds News.xml from scratch as one CompanyNews root holding exactly five News items in
    ''' box order, each with Content and Flash; Escape turns characters such as &lt; and &amp; into
    ''' entities so typed text stays element content.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Try
            strXML = "<CompanyNews><News><Content>"
            ' Only the first item carries the checkbox state; items two to five are always written
            ' with Flash False.
            If chkFlash1.Checked = True Then
                strXML = strXML + System.Security.SecurityElement.Escape(txtNews1.Value) + "</Content>"
                strXML = strXML + "<Flash>True</Flash></News>"
            Else
                strXML = strXML + System.Security.SecurityElement.Escape(txtNews1.Value) + "</Content>"
                strXML = strXML + "<Flash>False</Flash></News>"
            End If
            strXML = strXML + "<News><Content>" + System.Security.SecurityElement.Escape(txtNews2.Value) + "</Content>"
            strXML = strXML + "<Flash>False</Flash></News>"
            strXML = strXML + "<News><Content>" + System.Security.SecurityElement.Escape(txtNews3.Value) + "</Content>"
            strXML = strXML + "<Flash>False</Flash></News>"
            strXML = strXML + "<News><Content>" + System.Security.SecurityElement.Escape(txtNews4.Value) + "</Content>"
            strXML = strXML + "<Flash>False</Flash></News>"
            strXML = strXML + "<News><Content>" + System.Security.SecurityElement.Escape(txtNews5.Value) + "</Content>"
            strXML = strXML + "<Flash>False</Flash></News></CompanyNews>"
            ' The path is resolved against this page's folder and is the same file Page_Load
            ' reads; this StreamWriter constructor replaces any existing content.
            SW = New System.IO.StreamWriter(Server.MapPath("..\xmlfiles\News.xml"))
            SW.WriteLine(strXML)
            SW.Close()
            lblResult.Visible = True
            lblResult.Text = "News updated successfully."
        Catch ex As Exception
            lblResult.Visible = True
            lblResult.Text = "EXCEPTION - " + Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String
        Dim vals() As String

        Try
            If Not Page.IsPostBack Then
                ' The boxes are filled only on the first visit, so edits posted back are not
                ' overwritten by the stored file.
                SR = New System.IO.StreamReader(Server.MapPath("..\xmlfiles\News.xml"))
                xmlString = SR.ReadToEnd()
                SR.Close()
                XMLIsland = New XmlDocument
                ' With no resolver, loading does not fetch external resources referenced by the
                ' document.
                XMLIsland.XmlResolver = Nothing

                XMLIsland.LoadXml(xmlString)
                Nodes = XMLIsland.DocumentElement.SelectNodes("//CompanyNews/News")

                ' Joins each item's first child text with a trailing bar; msg starts as Nothing,
                ' which concatenates as empty, so five items give a|b|c|d|e| with a bar at the
                ' end.
                For Each Node In Nodes
                    msg = msg + Node.ChildNodes(0).InnerText
                    msg = msg + "|"
                Next

                ' Splitting that string yields six entries, the last one empty; fewer than five
                ' items leaves indexes missing, and the resulting exception is shown in lblResult;
                ' a bar inside any content shifts the later entries.
                vals = Split(msg, "|")

                txtNews1.Value = vals(0)
                txtNews2.Value = vals(1)
                txtNews3.Value = vals(2)
                txtNews4.Value = vals(3)
                txtNews5.Value = vals(4)

                ' Reads only the first item's second child, its Flash text, then stops at once.
                For Each Node In Nodes
                    msg = Node.ChildNodes(1).InnerText
                    Exit For
                Next

                ' Any text other than exactly True leaves the checkbox cleared.
                If msg = "True" Then
                    chkFlash1.Checked = True
                Else
                    chkFlash1.Checked = False
                End If

            End If
        Catch ex As Exception
            lblResult.Visible = True
            lblResult.Text = "EXCEPTION - " + Helper.FormatErrorMessage(ex, ErrorMsgFormat.Html)
        End Try
    End Sub
    Dim xmlString As String
    Dim SR As StreamReader
    Dim XMLIsland As XmlDocument
    Dim Node As XmlNode
    Dim Nodes As XmlNodeList

End Class
