/*
 * Eight row kinds, one for each Create method of ITreeListBuilder.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListRowKind {
		Header,
		Data,
		Preview,
		GroupFooter,
		Footer,
		InlineEdit,
		EditForm,
		Error
	};
}
