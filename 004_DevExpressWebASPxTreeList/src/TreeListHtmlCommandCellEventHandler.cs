/*
 * Handler signature taking a sender and TreeListHtmlCommandCellEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListHtmlCommandCellEventHandler(object sender, TreeListHtmlCommandCellEventArgs e);
}
