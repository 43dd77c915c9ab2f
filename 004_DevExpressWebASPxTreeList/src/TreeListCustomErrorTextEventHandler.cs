/*
 * Handler signature taking a sender and TreeListCustomErrorTextEventArgs.
 */
using DevExpress.Data;

namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomErrorTextEventHandler(object sender, TreeListCustomErrorTextEventArgs e);
}
