/*
 * Handler signature taking a sender and TreeListNodeEditingEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListNodeEditingEventHandler(object sender, TreeListNodeEditingEventArgs e);
}
