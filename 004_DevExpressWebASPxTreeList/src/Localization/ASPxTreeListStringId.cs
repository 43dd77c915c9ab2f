/*
 * Ids for localizable tree list strings: customization caption, command texts and delete messages.
 */
namespace DevExpress.Web.ASPxTreeList.Localization {
	public enum ASPxTreeListStringId {
		CustomizationWindowCaption,
		CommandEdit,
		CommandNew,
		CommandDelete,
		CommandUpdate,
		CommandCancel,
		ConfirmDelete,
		RecursiveDeleteError
	}
}
