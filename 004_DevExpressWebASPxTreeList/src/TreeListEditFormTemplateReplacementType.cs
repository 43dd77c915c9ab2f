/*
 * Parts of an edit form template that can be replaced: content, editors, buttons.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListEditFormTemplateReplacementType {
		Content,
		Editors,
		CancelButton,
		UpdateButton
	}
}
