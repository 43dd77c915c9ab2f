/*
 * Handler signature taking a sender and TreeListCustomJSPropertiesEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomJSPropertiesEventHandler(object sender, TreeListCustomJSPropertiesEventArgs e);
}
