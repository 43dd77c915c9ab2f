/*
 * Handler signature taking a sender and TreeListVirtualModeCreateChildrenEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListVirtualModeCreateChildrenEventHandler(object sender, TreeListVirtualModeCreateChildrenEventArgs e);
}
