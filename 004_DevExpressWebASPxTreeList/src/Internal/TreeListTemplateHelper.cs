/*
 * Builds ids for template containers in a tree list's data table and finds a control by id inside
 * one. Each Get*ContainerId method matches IDEvaluator, so FindControl takes one as its lookup
 * rule. It finds the container in the data table first, then the id within that container.
 */
using System;
using DevExpress.Web.ASPxTreeList;
using System.Web.UI;

namespace DevExpress.Web.ASPxTreeList.Internal {
	public static class TreeListTemplateHelper {
		public delegate string IDEvaluator(TreeListColumn column, string nodeKey);
		/// <summary>
		/// Each id joins a fixed prefix with the column index, the node key, or both. For example,
		/// GetDataCellContainerId with column index 2 and key 7 gives tDC2_7. Header, footer and
		/// edit-cell ids ignore the key, and preview and edit-form ids ignore the column.
		/// </summary>
		public static string GetHeaderCaptionContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}", "tHC", column.Index);
		}
		public static string GetDataCellContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}_{2}", "tDC", column.Index, nodeKey);
		}
		public static string GetPreviewContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}", "tP", nodeKey);
		}
		public static string GetGroupFooterContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}_{2}", "tGF", column.Index, nodeKey);
		}
		public static string GetFooterContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}", "tF", column.Index);
		}
		public static string GetEditCellContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}{1}", "tEC", column.Index);
		}
		public static string GetEditFormContainerId(TreeListColumn column, string nodeKey) {
			return string.Format("{0}_{1}", "tEF", nodeKey);
		}
		public static Control FindControl(ASPxTreeList treeList, IDEvaluator evaluator, bool requireColumn, TreeListColumn column, string nodeKey, string id) {
			Control table = treeList.GetDataTable();
			if(table == null) return null;
			// When requireColumn is false, a null column goes straight to the evaluator; only the
			// preview and edit-form evaluators avoid reading it.
			if(!requireColumn || column != null)
				return FindControlCore(table, evaluator, column, nodeKey, id);
			// Runs only when a column is required but none is given: visible columns are tried in
			// order, and the first match is returned.
			foreach(TreeListColumn columnItem in treeList.VisibleColumns) {
				Control control = FindControlCore(table, evaluator, columnItem, nodeKey, id);
				if(control != null) return control;
			}
			return null;
		}
		static Control FindControlCore(Control parent, IDEvaluator evaluator, TreeListColumn column, string nodeKey, string id) {
			Control control = parent.FindControl(evaluator(column, nodeKey));
			if(control == null) return null;
			return control.FindControl(id);
		}
	}
}
