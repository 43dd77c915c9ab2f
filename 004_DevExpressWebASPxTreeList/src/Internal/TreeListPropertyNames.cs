/*
 * String constants for tree list property names, settings members, column and summary properties,
 * and event names. The prefix before the underscore in a constant's name tells which object owns
 * the property, and the value is only the bare name. Because the prefix is dropped, several
 * constants hold equal strings, so comparing strings cannot show which object a name came from.
 * The caller must take the constant from the right group.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public static class TreeListPropertyNames {
		/// <summary>
		/// Unprefixed names belong to the tree list itself; Settings, SettingsBehavior,
		/// SettingsPager, SettingsSelection and SettingsEditing also name settings objects whose
		/// members follow under the same prefix.
		/// </summary>
		public const string Columns = "Columns";
		public const string KeyFieldName = "KeyFieldName";
		public const string ParentFieldName = "ParentFieldName";
		public const string PreviewFieldName = "PreviewFieldName";
		public const string DataCacheMode = "DataCacheMode";
		public const string AutoGenerateServiceColumns = "AutoGenerateServiceColumns";
		public const string AutoGenerateColumns = "AutoGenerateColumns";
		/// <summary>
		/// Container name; the Settings_ entries that follow are its members, e.g.
		/// Settings_ShowFooter is just the string ShowFooter.
		/// </summary>
		public const string Settings = "Settings";
		public const string Settings_GridLines = "GridLines";
		public const string Settings_ShowPreview = "ShowPreview";
		public const string Settings_ShowTreeLines = "ShowTreeLines";
		public const string Settings_ShowColumnHeaders = "ShowColumnHeaders";
		public const string Settings_ShowRoot = "ShowRoot";
		public const string Settings_ShowGroupFooter = "ShowGroupFooter";
		public const string Settings_ShowFooter = "ShowFooter";
		public const string Settings_SuppressOuterGridLines = "SuppressOuterGridLines";
		public const string SettingsBehavior = "SettingsBehavior";
		public const string SettingsBehavior_DisablePartialUpdate = "DisablePartialUpdate";
		public const string SettingsBehavior_AllowFocusedNode = "AllowFocusedNode";
		/// <summary>
		/// Same string as DataColumn_AllowSort; only the constant's name records which owner is
		/// meant.
		/// </summary>
		public const string SettingsBehavior_AllowSort = "AllowSort";
		public const string SettingsBehavior_AutoExpandAllNodes = "AutoExpandAllNodes";
		public const string SettingsBehavior_AllowDragDrop = "AllowDragDrop";
		public const string SettingsBehavior_ProcessFocusedNodeChangedOnServer = "ProcessFocusedNodeChangedOnServer";
		public const string SettingsBehavior_ProcessSelectionChangedOnServer = "ProcessSelectionChangedOnServer";
		public const string SettingsBehavior_ExpandCollapseAction = "ExpandCollapseAction";
		public const string SettingsBehavior_FocusNodeOnExpandButtonClick = "FocusNodeOnExpandButtonClick";
		public const string SettingsBehavior_FocusNodeOnLoad = "FocusNodeOnLoad";
		public const string SettingsPager = "SettingsPager";
		public const string SettingsPager_AlwaysShowPager = "AlwaysShowPager";
		public const string SettingsPager_PageSize = "PageSize";
		public const string SettingsPager_Mode = "Mode";
		/// <summary>
		/// The customization window, cookies, loading panel and text groups have member constants
		/// only, with no container-name constant. Enabled is the value of four constants: one here,
		/// one each under SettingsSelection_, SettingsCookies_ and SettingsLoadingPanel_.
		/// </summary>
		public const string SettingsCustomizationWindow_Enabled = "Enabled";
		public const string SettingsCustomizationWindow_PopupHorizontalAlign = "PopupHorizontalAlign";
		public const string SettingsCustomizationWindow_PopupHorizontalOffset = "PopupHorizontalOffset";
		public const string SettingsCustomizationWindow_PopupVerticalAlign = "PopupVerticalAlign";
		public const string SettingsCustomizationWindow_PopupVerticalOffset = "PopupVerticalOffset";
		public const string SettingsCustomizationWindow_PopupWidth = "PopupWidth";
		public const string SettingsCustomizationWindow_PopupHeight = "PopupHeight";
		public const string SettingsCustomizationWindow_Caption = "Caption";
		/// <summary>
		/// Container name for selection; Recursive below is the same string as
		/// SummaryItem_Recursive.
		/// </summary>
		public const string SettingsSelection = "SettingsSelection";
		public const string SettingsSelection_Enabled = "Enabled";
		public const string SettingsSelection_Recursive = "Recursive";
		public const string SettingsSelection_AllowSelectAll = "AllowSelectAll";
		/// <summary>
		/// Each SettingsCookies_ value is the member name with the prefix removed, e.g.
		/// SettingsCookies_StorePaging is StorePaging.
		/// </summary>
		public const string SettingsCookies_CookiesID = "CookiesID";
		public const string SettingsCookies_Enabled = "Enabled";
		public const string SettingsCookies_StoreExpandedNodes = "StoreExpandedNodes";
		public const string SettingsCookies_StoreSelection = "StoreSelection";
		public const string SettingsCookies_StorePaging = "StorePaging";
		public const string SettingsCookies_StoreSorting = "StoreSorting";
		public const string SettingsCookies_StoreColumnsVisibilePosition = "StoreColumnsVisibilePosition";
		public const string SettingsCookies_Version = "Version";
		public const string SettingsLoadingPanel_Enabled = "Enabled";
		public const string SettingsLoadingPanel_Delay = "Delay";
		public const string SettingsLoadingPanel_ImagePosition = "ImagePosition";
		public const string SettingsLoadingPanel_ShowImage = "ShowImage";
		public const string SettingsLoadingPanel_ShowOnPostBacks = "ShowOnPostBacks";
		public const string SettingsLoadingPanel_Text = "Text";
		/// <summary>
		/// Container name for editing; its Mode equals SettingsPager_Mode, and ConfirmDelete also
		/// appears as SettingsText_ConfirmDelete.
		/// </summary>
		public const string SettingsEditing = "SettingsEditing";
		public const string SettingsEditing_Mode = "Mode";
		public const string SettingsEditing_EditFormColumnCount = "EditFormColumnCount";
		public const string SettingsEditing_AllowNodeDragDrop = "AllowNodeDragDrop";
		public const string SettingsEditing_ConfirmDelete = "ConfirmDelete";
		public const string SettingsEditing_AllowRecursiveDelete = "AllowRecursiveDelete";
		public const string SettingsText_ConfirmDelete = "ConfirmDelete";
		public const string SettingsText_CommandEdit = "CommandEdit";
		public const string SettingsText_CommandNew = "CommandNew";
		public const string SettingsText_CommandDelete = "CommandDelete";
		public const string SettingsText_CommandUpdate = "CommandUpdate";
		public const string SettingsText_CommandCancel = "CommandCancel";
		public const string SettingsText_RecursiveDeleteError = "RecursiveDeleteError";
		/// <summary>
		/// DataColumn_ entries name data column properties; FieldName is also the value of
		/// SummaryItem_FieldName.
		/// </summary>
		public const string DataColumn_SortIndex = "SortIndex";
		public const string DataColumn_SortOrder = "SortOrder";
		public const string DataColumn_FieldName = "FieldName";
		public const string DataColumn_AllowSort = "AllowSort";
		public const string DataColumn_ReadOnly = "ReadOnly";
		public const string CommandColumn_ButtonType = "ButtonType";
		public const string CommandColumn_ShowNewButtonInHeader = "ShowNewButtonInHeader";
		public const string ColumnEditFormSettings_ColumnSpan = "ColumnSpan";
		public const string ColumnEditFormSettings_RowSpan = "RowSpan";
		public const string ColumnEditFormSettings_Visible = "Visible";
		public const string ColumnEditFormSettings_VisibleIndex = "VisibleIndex";
		public const string ColumnEditFormSettings_CaptionLocation = "CaptionLocation";
		/// <summary>
		/// Visible also appears in ColumnEditFormSettings_Visible, and Text appears in both button
		/// groups, so these values repeat across groups.
		/// </summary>
		public const string CommandColumnButton_Visible = "Visible";
		public const string CommandColumnButton_Text = "Text";
		public const string CommandColumnCustomButton_Visibility = "Visibility";
		public const string CommandColumnCustomButton_Text = "Text";
		/// <summary>
		/// Cse_ entries hold event-style names such as FocusedNodeChanged, NodeClick and
		/// CallbackError, again with no prefix.
		/// </summary>
		public const string Cse_FocusedNodeChanged = "FocusedNodeChanged";
		public const string Cse_SelectionChanged = "SelectionChanged";
		public const string Cse_CustomizationWindowCloseUp = "CustomizationWindowCloseUp";
		public const string Cse_CustomDataCallback = "CustomDataCallback";
		public const string Cse_NodeClick = "NodeClick";
		public const string Cse_NodeDblClick = "NodeDblClick";
		public const string Cse_ContextMenu = "ContextMenu";
		public const string Cse_CallbackError = "CallbackError";
		public const string Cse_StartDragNode = "StartDragNode";
		public const string Cse_EndDragNode = "EndDragNode";
		public const string Cse_CustomButtonClick = "CustomButtonClick";
		public const string Cse_NodeFocusing = "NodeFocusing";
		public const string Cse_NodeExpanding = "NodeExpanding";
		public const string Cse_NodeCollapsing = "NodeCollapsing";
		/// <summary>
		/// SummaryItem_ entries name summary item properties; FieldName and Recursive repeat values
		/// used above.
		/// </summary>
		public const string SummaryItem_SummaryType = "SummaryType";
		public const string SummaryItem_FieldName = "FieldName";
		public const string SummaryItem_ShowInColumn = "ShowInColumn";
		public const string SummaryItem_DisplayFormat = "DisplayFormat";
		public const string SummaryItem_Tag = "Tag";
		public const string SummaryItem_Recursive = "Recursive";
	}
}
