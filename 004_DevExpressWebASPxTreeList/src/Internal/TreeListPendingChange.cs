/*
 * Bit flags for pending focus and selection changes; Selection is 4, so both combine to 5.
 */
using System;

namespace DevExpress.Web.ASPxTreeList.Internal {
	[Flags]
	public enum TreeListPendingChange {
		Empty = 0,
		FocusedNode = 1,
		Selection = 1 << 2
	}
}
