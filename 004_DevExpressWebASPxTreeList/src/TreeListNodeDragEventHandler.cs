/*
 * Handler signature taking a sender and TreeListNodeDragEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListNodeDragEventHandler(object sender, TreeListNodeDragEventArgs e);
}
