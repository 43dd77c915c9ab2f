/*
 * Handler signature taking a sender and TreeListNodeValidationEventArgs.
 */
namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListNodeValidationEventHandler(object sender, TreeListNodeValidationEventArgs e);
}
