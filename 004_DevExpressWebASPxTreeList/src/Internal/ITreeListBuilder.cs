/*
 * Contract for a builder that creates each kind of tree list row by row index, plus access to a
 * render helper.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public interface ITreeListBuilder {
		TreeListRenderHelper RenderHelper { get; }
		void CreateHeader();
		void CreateDataRow(int rowIndex);
		void CreatePreview(int rowIndex);
		void CreateGroupFooter(int rowIndex);
		void CreateFooter(int rowIndex);
		void CreateInlineEditRow(int rowIndex);
		void CreateEditFormRow(int rowIndex, bool isAuxRow);
		void CreateErrorRow(int rowIndex);
	}
}
