/*
 * Handler signature taking a sender and TreeListHtmlDataCellEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListHtmlDataCellEventHandler(object sender, TreeListHtmlDataCellEventArgs e);
}
