/*
 * Contract for per-node state keyed by string: focused key, selection and expansion flags,
 * field-name registration, paging to a node.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public interface IWebTreeListData {
		string FocusedNodeKey { get; set; }
		bool IsNodeSelected(string key);
		void SetNodeSelected(string key, bool value);
		bool IsNodeExpanded(string key);
		void SetNodeExpanded(string key, bool value);
		void RegisterUsedFieldName(string fieldName);
		void PageToNode(string key);
	}
}
