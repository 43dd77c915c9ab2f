/*
 * Handler signature taking a sender and TreeListNodeCancelEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListNodeCancelEventHandler(object sender, TreeListNodeCancelEventArgs e);
}
