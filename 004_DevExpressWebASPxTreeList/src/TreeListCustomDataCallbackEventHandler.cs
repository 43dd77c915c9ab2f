/*
 * Handler signature taking a sender and TreeListCustomDataCallbackEventArgs.
 */
using DevExpress.Data;

namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomDataCallbackEventHandler(object sender, TreeListCustomDataCallbackEventArgs e);
}
