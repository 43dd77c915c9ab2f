Option Strict On
Option Explicit On

Partial Public Class IndexLeftNew

    '''<summary>
    '''Head1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''tblLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tblLink As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''rowService control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowService As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowProdEnqBreif control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowProdEnqBreif As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkProdEnqBreif control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkProdEnqBreif As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowProdEnqDetail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowProdEnqDetail As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkProdEnqDetail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkProdEnqDetail As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowProdEquivalence control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowProdEquivalence As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkProdEquivalence control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkProdEquivalence As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowViewMembers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowViewMembers As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkViewMembers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkViewMembers As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowSendReceive control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowSendReceive As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkSendReceive control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkSendReceive As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowOrder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOrder As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowOrderFromNonMembers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOrderFromNonMembers As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkOrderFromNonMembers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkOrderFromNonMembers As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowOrderList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOrderList As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkOrderList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkOrderList As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowOrder4POFile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOrder4POFile As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkOrder4POFile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkOrder4POFile As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowOrderCopies control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOrderCopies As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkOrderCopies control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkOrderCopies As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowUpdateInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowUpdateInfo As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowViewprofile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowViewprofile As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkViewprofile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkViewprofile As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowCreateWishList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowCreateWishList As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkCreateWishList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkCreateWishList As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowWishList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowWishList As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkWishList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkWishList As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPreferedSuppliers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPreferedSuppliers As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkPreferedSuppliers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkPreferedSuppliers As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowOfferUpdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowOfferUpdate As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkOfferUpdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkOfferUpdate As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowApprovedExecutives control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowApprovedExecutives As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkApprovedExecutives control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkApprovedExecutives As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPendingApproval control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPendingApproval As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkPendingApproval control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkPendingApproval As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPendingRequest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPendingRequest As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hlinkPendingRequest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hlinkPendingRequest As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowReport As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''HyperLink1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HyperLink1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowExecutiveLog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowExecutiveLog As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''HyperLink2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HyperLink2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowDistributorReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowDistributorReport As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''HyperLink3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HyperLink3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowResetPassword control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowResetPassword As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''HyperLink4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HyperLink4 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPNH control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPNH As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowPN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPN As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowWSNH control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowWSNH As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowWSN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowWSN As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''rowLoggedReport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowLoggedReport As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hLinkExecutiveLogged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hLinkExecutiveLogged As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowInbox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowInbox As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hLinkInbox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hLinkInbox As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPopMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPopMessage As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hLinkPopMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hLinkPopMessage As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''rowPopMessageHistory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rowPopMessageHistory As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''hLinkPopMessageHistory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hLinkPopMessageHistory As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''hdnMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnMessage As Global.System.Web.UI.WebControls.HiddenField
End Class
