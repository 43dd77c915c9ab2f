/*
 * Handler signature taking a sender and TreeListCustomSummaryEventArgs.
 */
using DevExpress.Data;

namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListCustomSummaryEventHandler(object sender, TreeListCustomSummaryEventArgs e);
}
