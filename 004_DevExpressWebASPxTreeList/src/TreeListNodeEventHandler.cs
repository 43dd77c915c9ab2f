/*
 * Handler signature taking a sender and TreeListNodeEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListNodeEventHandler(object sender, TreeListNodeEventArgs e);
}
