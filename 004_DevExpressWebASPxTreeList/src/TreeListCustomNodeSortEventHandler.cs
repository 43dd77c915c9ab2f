/*
 * Handler signature taking a sender and TreeListCustomNodeSortEventArgs.
 */
using DevExpress.Data;

namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomNodeSortEventHandler(object sender, TreeListCustomNodeSortEventArgs e);
}
