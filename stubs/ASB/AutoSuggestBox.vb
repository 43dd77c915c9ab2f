' Stand-in for the ASB AutoSuggestBox web control (ASB.AutoSuggestBox, ASB.ASBMenuItem, and the same
' two under Fennoren.ASB), as the PharmaNet pages call it: a text box that, as the user types, fetches
' suggestions from the site's data page (013 GetAutoSuggestData.aspx, which answers with
' GenMenuItemsHtml) and shows them under the box; picking one fills the box with its text and posts
' its value back as SelectedValue. Written from the callers; not the vendor's code.
Imports System.Collections.Specialized
Imports System.Text

Namespace ASB
    Public Class ASBMenuItem
        ''' <summary>The suggestion as HTML.</summary>
        Public Property Label As String = ""
        Public Property Value As String = ""
    End Class

    Public Class AutoSuggestBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Private Const Script As String =
            "var asb={t:{},key:function(id){clearTimeout(asb.t[id]);asb.t[id]=setTimeout(function(){asb.load(id,1);},250);}," &
            "load:function(id,page){var s=asb.s[id],box=document.getElementById(id),kw=box.value;" &
            "if(kw==''){document.getElementById(id+'_menu').style.display='none';return;}" &
            "var u=s.url+(s.url.indexOf('?')<0?'?':'&')+'TextBoxID='+encodeURIComponent(id)+'&MenuDivID='+encodeURIComponent(id+'_menu')+'&DataType='+encodeURIComponent(s.type)" &
            "+'&NumMenuItems='+s.n+'&IncludeMoreMenuItem='+s.more+'&MoreMenuItemLabel='+encodeURIComponent(s.moreLabel)+'&MenuItemCSSClass='+encodeURIComponent(s.css)" &
            "+'&PageNo='+page+'&Keyword='+encodeURIComponent(kw);s.page=page;" &
            "var x=new XMLHttpRequest();x.open('GET',u,true);x.onreadystatechange=function(){if(x.readyState==4&&x.status==200){" &
            "var m=document.getElementById(id+'_menu');m.innerHTML=x.responseText;m.style.display=x.responseText?'block':'none';}};x.send();}," &
            "pick:function(id,el){var box=document.getElementById(id);box.value=(el.textContent||el.innerText||'').replace(/^\s+|\s+$/g,'');" &
            "document.getElementById(id+'_value').value=el.getAttribute('data-value');document.getElementById(id+'_menu').style.display='none';}," &
            "more:function(id){asb.load(id,(asb.s[id].page||1)+1);},s:{}};"

        ''' <summary>The data page that answers the suggestion requests.</summary>
        Public Property DataUrl As String = "~/aspxpages/GetAutoSuggestData.aspx"
        ''' <summary>Which list the data page looks in (its DataType switch).</summary>
        Public Property DataType As String = ""
        Public Property NumMenuItems As Integer = 10
        Public Property IncludeMoreMenuItem As Boolean
        Public Property MoreMenuItemLabel As String = "More..."
        Public Property MenuItemCSSClass As String = ""

        Public Property Text As String
            Get
                Return If(CStr(ViewState("Text")), "")
            End Get
            Set(value As String)
                ViewState("Text") = value
            End Set
        End Property

        ''' <summary>The value of the picked suggestion.</summary>
        Public Property SelectedValue As String
            Get
                Return If(CStr(ViewState("SelectedValue")), "")
            End Get
            Set(value As String)
                ViewState("SelectedValue") = value
            End Set
        End Property

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Page.RegisterRequiresPostBack(Me)
            Dim cs = Page.ClientScript
            cs.RegisterClientScriptBlock(GetType(AutoSuggestBox), "asb", Script, True)
            cs.RegisterStartupScript(GetType(AutoSuggestBox), ClientID, "asb.s['" & ClientID & "']={url:'" & HttpUtility.JavaScriptStringEncode(ResolveClientUrl(DataUrl)) &
                "',type:'" & HttpUtility.JavaScriptStringEncode(DataType) & "',n:" & NumMenuItems & ",more:" & IncludeMoreMenuItem.ToString().ToLowerInvariant() &
                ",moreLabel:'" & HttpUtility.JavaScriptStringEncode(MoreMenuItemLabel) & "',css:'" & HttpUtility.JavaScriptStringEncode(MenuItemCSSClass) & "'};", True)
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "text")
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(HtmlTextWriterAttribute.Value, Text)
            writer.AddAttribute(HtmlTextWriterAttribute.AutoComplete, "off")
            writer.AddAttribute("onkeyup", "asb.key('" & ClientID & "')")
            If Not Enabled Then writer.AddAttribute(HtmlTextWriterAttribute.Disabled, "disabled")
            If CssClass <> "" Then writer.AddAttribute(HtmlTextWriterAttribute.Class, CssClass)
            If Not Width.IsEmpty Then Style(HtmlTextWriterStyle.Width) = Width.ToString()
            For Each k As String In Style.Keys
                writer.AddStyleAttribute(k, Style(k))
            Next
            writer.RenderBeginTag(HtmlTextWriterTag.Input)
            writer.RenderEndTag()
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden")
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_value")
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID & "$value")
            writer.AddAttribute(HtmlTextWriterAttribute.Value, SelectedValue)
            writer.RenderBeginTag(HtmlTextWriterTag.Input)
            writer.RenderEndTag()
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_menu")
            writer.AddStyleAttribute("position", "absolute")
            writer.AddStyleAttribute("z-index", "1000")
            writer.AddStyleAttribute("background", "#fff")
            writer.AddStyleAttribute("border", "1px solid #999")
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            writer.RenderEndTag()
        End Sub

        Private Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim typed = postCollection(UniqueID)
            If typed Is Nothing Then Return False
            Dim changed = typed <> Text
            Text = typed
            SelectedValue = If(postCollection(UniqueID & "$value"), "")
            Return changed
        End Function

        Private Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        ''' <summary>The suggestion list the data page writes back: up to numMenuItems items, each showing its
        ''' Label and carrying its Value, then a "more" item fetching the next page when asked for.</summary>
        Public Shared Function GenMenuItemsHtml(menuItems As ArrayList, textBoxID As String, numMenuItems As Integer,
                                                includeMoreMenuItem As Boolean, moreMenuItemLabel As String, menuItemCSSClass As String) As String
            Dim html As New StringBuilder
            Dim id = HttpUtility.JavaScriptStringEncode(textBoxID)
            Dim cls = If(String.IsNullOrEmpty(menuItemCSSClass), "", " class=""" & HttpUtility.HtmlAttributeEncode(menuItemCSSClass) & """")
            Dim shown = If(numMenuItems > 0, Math.Min(numMenuItems, menuItems.Count), menuItems.Count)
            For i = 0 To shown - 1
                Dim item = CType(menuItems(i), ASBMenuItem)
                html.Append("<div" & cls & " style=""cursor:pointer"" data-value=""" & HttpUtility.HtmlAttributeEncode(item.Value) &
                            """ onclick=""asb.pick('" & id & "',this)"">" & item.Label & "</div>")
            Next
            If includeMoreMenuItem AndAlso numMenuItems > 0 AndAlso menuItems.Count >= numMenuItems Then
                html.Append("<div" & cls & " style=""cursor:pointer"" onclick=""asb.more('" & id & "')"">" & HttpUtility.HtmlEncode(moreMenuItemLabel) & "</div>")
            End If
            Return html.ToString()
        End Function
    End Class
End Namespace

Namespace Fennoren.ASB
    ''' <summary>The same control under the Fennoren.ASB name some pages use.</summary>
    Public Class AutoSuggestBox
        Inherits Global.ASB.AutoSuggestBox
    End Class

    Public Class ASBMenuItem
        Inherits Global.ASB.ASBMenuItem
    End Class
End Namespace
