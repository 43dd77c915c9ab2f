/*
 * Paging setting: show all nodes at once, or show a pager.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListPagerMode {
		ShowAllNodes,
		ShowPager
	}
}
