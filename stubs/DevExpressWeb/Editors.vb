' Stand-in for the DevExpress web editors and containers the PharmaNet pages declare:
' DevExpress.Web.ASPxEditors (ASPxButton, ASPxComboBox, ASPxListBox), DevExpress.Web.ASPxRoundPanel
' (ASPxRoundPanel, PanelContent), DevExpress.Web.ASPxClasses.ContentControl,
' DevExpress.Web.ASPxTabControl.ASPxPageControl and DevExpress.Web.ASPxNavBar.ASPxNavBar.
' Each is an ASP.NET control rendering plain HTML. Written from the pages' calls; not the vendor's code.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Namespace DevExpress.Web.ASPxClasses
    ''' <summary>A container whose child controls are part of the page; its owner renders it.</summary>
    Public Class ContentControl
        Inherits Control
    End Class

    ''' <summary>Content controls that join their owner's control tree as they are added.</summary>
    Public Class ContentCollection(Of T As ContentControl)
        Inherits Collection(Of T)
        Friend Owner As Control
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.Controls.Add(item)
        End Sub
    End Class
End Namespace

Namespace DevExpress.Web.ASPxEditors
    Public Class ASPxButton
        Inherits Button
    End Class

    ''' <summary>A drop-down list; TextField and ValueField name the bound columns.</summary>
    Public Class ASPxComboBox
        Inherits DropDownList
        Public Property TextField As String
            Get
                Return DataTextField
            End Get
            Set(value As String)
                DataTextField = value
            End Set
        End Property
        Public Property ValueField As String
            Get
                Return DataValueField
            End Get
            Set(value As String)
                DataValueField = value
            End Set
        End Property
    End Class

    ''' <summary>A list box whose items the page's script may change: the script object window[ClientID]
    ''' (AddItem, RemoveItem, ClearItems, GetItemCount, GetItem) keeps a hidden field of all items, which
    ''' the server reads back into Items on postback.</summary>
    Public Class ASPxListBox
        Inherits ListBox

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Page.RegisterRequiresPostBack(Me)
            ' GetItem here returns an object with only text and value, while the DevExpress client
            ' list item also carries its index.
            Page.ClientScript.RegisterClientScriptBlock(GetType(ASPxListBox), "lb",
                "function dxLb(id){var s=document.getElementById(id),h=document.getElementById(id+'_items');" &
                "function sync(){var a=[];for(var i=0;i<s.options.length;i++)a.push(s.options[i].text+'\t'+s.options[i].value);h.value=a.join('\n');}" &
                "return {AddItem:function(t,v){s.options.add(new Option(t,v==null?t:v));sync();},RemoveItem:function(i){s.remove(i);sync();}," &
                "ClearItems:function(){s.options.length=0;sync();},GetItemCount:function(){return s.options.length;}," &
                "GetItem:function(i){var o=s.options[i];return o?{text:o.text,value:o.value}:null;}};}", True)
            ' This stub has no ClientInstanceName, so page scripts reach the list box only as
            ' window[ClientID], whereas DevExpress exposes its client object under
            ' ClientInstanceName when one is set.
            Page.ClientScript.RegisterStartupScript(GetType(ASPxListBox), ClientID, "window['" & ClientID & "']=dxLb('" & ClientID & "');", True)
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            MyBase.Render(writer)
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden")
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_items")
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID & "$items")
            writer.AddAttribute(HtmlTextWriterAttribute.Value, String.Join(vbLf, Items.Cast(Of ListItem)().Select(Function(i) i.Text & vbTab & i.Value)))
            writer.RenderBeginTag(HtmlTextWriterTag.Input)
            writer.RenderEndTag()
        End Sub

        Protected Overrides Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean
            Dim all = postCollection(UniqueID & "$items")
            If all Is Nothing Then Return MyBase.LoadPostData(postDataKey, postCollection)
            Dim selected = If(postCollection.GetValues(UniqueID), New String() {})
            Items.Clear()
            For Each line In all.Split(ChrW(10)).Where(Function(l) l <> "")
                Dim p = line.Split(ChrW(9))
                Dim item As New ListItem(p(0), If(p.Length > 1, p(1), p(0)))
                item.Selected = selected.Contains(item.Value)
                Items.Add(item)
            Next
            Return False
        End Function
    End Class
End Namespace

Namespace DevExpress.Web.ASPxRoundPanel
    Public Class PanelContent
        Inherits DevExpress.Web.ASPxClasses.ContentControl
    End Class

    ''' <summary>A framed panel with a header over its PanelCollection contents.</summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class ASPxRoundPanel
        Inherits WebControl
        Private ReadOnly _panels As New DevExpress.Web.ASPxClasses.ContentCollection(Of PanelContent) With {.Owner = Me}

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property HeaderText As String = ""

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property PanelCollection As DevExpress.Web.ASPxClasses.ContentCollection(Of PanelContent)
            Get
                Return _panels
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            writer.AddStyleAttribute("border", "1px solid #8ba0bc")
            writer.AddStyleAttribute("border-radius", "6px")
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            If HeaderText <> "" Then
                writer.AddStyleAttribute("font-weight", "bold")
                writer.AddStyleAttribute("padding", "3px 6px")
                writer.AddStyleAttribute("border-bottom", "1px solid #8ba0bc")
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
                writer.WriteEncodedText(HeaderText)
                writer.RenderEndTag()
            End If
            writer.AddStyleAttribute("padding", "6px")
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            MyBase.RenderContents(writer)
            writer.RenderEndTag()
        End Sub
    End Class
End Namespace

Namespace DevExpress.Web.ASPxTabControl
    Public Class TabPage
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property ContentCollection As New DevExpress.Web.ASPxClasses.ContentCollection(Of DevExpress.Web.ASPxClasses.ContentControl)
    End Class

    Public Class TabPageCollection
        Inherits Collection(Of TabPage)
        Friend Owner As Control
        Protected Overrides Sub InsertItem(index As Integer, item As TabPage)
            MyBase.InsertItem(index, item)
            For Each c In item.ContentCollection
                Owner.Controls.Add(c)
            Next
            item.ContentCollection.Owner = Owner
        End Sub
    End Class

    ''' <summary>Tabs over their contents; the browser switches tabs, and the shown tab posts back as ActiveTabIndex.</summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class ASPxPageControl
        Inherits WebControl
        Implements IPostBackDataHandler
        Private ReadOnly _tabs As New TabPageCollection With {.Owner = Me}

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property TabPages As TabPageCollection
            Get
                Return _tabs
            End Get
        End Property

        Public Property ActiveTabIndex As Integer
            Get
                Return If(ViewState("ActiveTabIndex"), 0)
            End Get
            Set(value As Integer)
                ViewState("ActiveTabIndex") = value
            End Set
        End Property

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Page.RegisterRequiresPostBack(Me)
            Page.ClientScript.RegisterClientScriptBlock(GetType(ASPxPageControl), "pc",
                "function dxPcShow(id,n,i){for(var k=0;k<n;k++){document.getElementById(id+'_c'+k).style.display=k==i?'':'none';" &
                "document.getElementById(id+'_t'+k).style.fontWeight=k==i?'bold':'normal';}document.getElementById(id+'_a').value=i;return false;}", True)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim n = TabPages.Count
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            For i = 0 To n - 1
                If Not TabPages(i).Visible Then Continue For
                writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_t" & i)
                writer.AddAttribute(HtmlTextWriterAttribute.Href, "#")
                writer.AddAttribute(HtmlTextWriterAttribute.Onclick, "return dxPcShow('" & ClientID & "'," & n & "," & i & ");")
                writer.AddStyleAttribute("padding", "3px 10px")
                writer.AddStyleAttribute("font-weight", If(i = ActiveTabIndex, "bold", "normal"))
                writer.RenderBeginTag(HtmlTextWriterTag.A)
                writer.WriteEncodedText(TabPages(i).Text)
                writer.RenderEndTag()
            Next
            writer.RenderEndTag()
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden")
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_a")
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(HtmlTextWriterAttribute.Value, ActiveTabIndex.ToString())
            writer.RenderBeginTag(HtmlTextWriterTag.Input)
            writer.RenderEndTag()
            For i = 0 To n - 1
                writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_c" & i)
                If i <> ActiveTabIndex OrElse Not TabPages(i).Visible Then writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
                For Each c In TabPages(i).ContentCollection
                    c.RenderControl(writer)
                Next
                writer.RenderEndTag()
            Next
        End Sub

        Private Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim i As Integer
            If Integer.TryParse(postCollection(postDataKey), i) AndAlso i >= 0 AndAlso i < TabPages.Count Then ActiveTabIndex = i
            Return False
        End Function

        Private Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class
End Namespace

Namespace DevExpress.Web.ASPxNavBar
    Public Class NavBarItem
        Public Property Text As String = ""
        Public Property NavigateUrl As String = ""
        Public Property Visible As Boolean = True
    End Class

    Public Class NavBarGroup
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Items As New List(Of NavBarItem)
    End Class

    Public Class NavBarGroupCollection
        Inherits List(Of NavBarGroup)
        Public Function FindByText(text As String) As NavBarGroup
            Return Me.FirstOrDefault(Function(g) g.Text = text)
        End Function
    End Class

    ''' <summary>Groups of links, each group under its header; Target names the frame the links open in.</summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class ASPxNavBar
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Groups As New NavBarGroupCollection
        Public Property Target As String = ""

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For Each g In Groups.Where(Function(x) x.Visible)
                If g.Text <> "" Then
                    writer.AddStyleAttribute("font-weight", "bold")
                    writer.AddStyleAttribute("padding", "3px")
                    writer.RenderBeginTag(HtmlTextWriterTag.Div)
                    writer.WriteEncodedText(g.Text)
                    writer.RenderEndTag()
                End If
                writer.RenderBeginTag(HtmlTextWriterTag.Ul)
                For Each item In g.Items.Where(Function(x) x.Visible)
                    writer.RenderBeginTag(HtmlTextWriterTag.Li)
                    writer.AddAttribute(HtmlTextWriterAttribute.Href, ResolveClientUrl(item.NavigateUrl))
                    If Target <> "" Then writer.AddAttribute(HtmlTextWriterAttribute.Target, Target)
                    writer.RenderBeginTag(HtmlTextWriterTag.A)
                    writer.WriteEncodedText(item.Text)
                    writer.RenderEndTag()
                    writer.RenderEndTag()
                Next
                writer.RenderEndTag()
            Next
        End Sub
    End Class
End Namespace
