/*
 * Short key strings that name the properties of a tree list callback result, such as data, state,
 * focused key, row counts, the partial-update key and editing markers. Changing a value changes
 * the key that gets written.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public static class TreeListCallbackResultProperties {
		public const string Data = "data";
		public const string State = "state";
		public const string FocusedNodeKey = "fkey";
		public const string MaxVisibleLevel = "level";
		public const string VisibleColumnCount = "visColCount";
		public const string VisibleRowCount = "rows";
		public const string PartialUpdateNodeKey = "partial";
		public const string RowCountToRemove = "remove";
		public const string IsCustomData = "customData";
		public const string CustomCallbackArgument = "arg";
		public const string CustomDataHandlerIndex = "handler";
		public const string EditingNodeKey = "editingKey";
		public const string NewNodeEditingMark = "newNode";
	}
}
