/*
 * Handler signature taking a sender and TreeListVirtualModeNodeCreatingEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListVirtualModeNodeCreatingEventHandler(object sender, TreeListVirtualModeNodeCreatingEventArgs e);
}
