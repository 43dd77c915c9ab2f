// Stands in for the DevExpress ASPxTreeList web control types that fragment 004 names: the control
// with its columns and data table, the render helper, and the event argument types of its delegates.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace DevExpress.Data { }

namespace DevExpress.Web.ASPxTreeList {
	public class TreeListColumn {
		internal ASPxTreeList TreeList;
		public bool Visible = true;
		public int Index { get { return TreeList == null ? -1 : TreeList.Columns.IndexOf(this); } }
	}
	public class TreeListColumnCollection : Collection<TreeListColumn> {
		readonly ASPxTreeList owner;
		public TreeListColumnCollection(ASPxTreeList owner) { this.owner = owner; }
		protected override void InsertItem(int index, TreeListColumn item) { item.TreeList = owner; base.InsertItem(index, item); }
	}
	public class ASPxTreeList : CompositeControl {
		Table dataTable;
		public ASPxTreeList() { Columns = new TreeListColumnCollection(this); }
		public TreeListColumnCollection Columns { get; private set; }
		public IEnumerable<TreeListColumn> VisibleColumns { get { foreach(TreeListColumn c in Columns) if(c.Visible) yield return c; } }
		// The table that rows and template containers go into; null until child controls are built.
		public Control GetDataTable() { return dataTable; }
		protected override void CreateChildControls() {
			Controls.Clear();
			dataTable = new Table();
			Controls.Add(dataTable);
		}
	}
	public class TreeListRenderHelper { }
	/// <summary>
	/// These event argument types have no members in this stub. The DevExpress ones expose the
	/// node, column or values that each event concerns.
	/// </summary>
	public class TreeListCustomSummaryEventArgs : EventArgs { }
	public class TreeListCustomJSPropertiesEventArgs : EventArgs { }
	public class TreeListColumnEditorEventArgs : EventArgs { }
	public class TreeListHtmlDataCellEventArgs : EventArgs { }
	public class TreeListNodeCancelEventArgs : EventArgs { }
	public class TreeListNodeValidationEventArgs : EventArgs { }
	public class TreeListNodeDragEventArgs : EventArgs { }
	public class TreeListCustomDataCallbackEventArgs : EventArgs { }
	public class TreeListVirtualModeNodeCreatingEventArgs : EventArgs { }
	public class TreeListNodeEditingEventArgs : EventArgs { }
	public class TreeListHtmlCommandCellEventArgs : EventArgs { }
	public class TreeListCustomErrorTextEventArgs : EventArgs { }
	public class TreeListHtmlRowEventArgs : EventArgs { }
	public class TreeListCustomNodeSortEventArgs : EventArgs { }
	public class TreeListNodeEventArgs : EventArgs { }
	public class TreeListVirtualModeCreateChildrenEventArgs : EventArgs { }
	public class TreeListCustomCallbackEventArgs : EventArgs { }
}
