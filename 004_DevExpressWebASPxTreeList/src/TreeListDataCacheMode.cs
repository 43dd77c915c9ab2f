/*
 * Data caching setting for a tree list: Enabled, Disabled or Auto.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListDataCacheMode {
		Enabled,
		Disabled,
		Auto,
	}
}
