/*
 * Handler signature taking a sender and TreeListHtmlRowEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListHtmlRowEventHandler(object sender, TreeListHtmlRowEventArgs e);
}
