/*
 * Handler signature taking a sender and TreeListCustomCallbackEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomCallbackEventHandler(object sender, TreeListCustomCallbackEventArgs e);
}
