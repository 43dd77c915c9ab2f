Option Strict On
Option Explicit On

Partial Public Class News

    '''<summary>
    '''MarqueeNews control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MarqueeNews As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
