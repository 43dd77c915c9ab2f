/*
 * Holds fixed design-time strings for a tree list: a button label, confirmation captions and
 * questions for clearing or regenerating columns and keys, a warning, and a transaction name.
 */
namespace DevExpress.Web.ASPxTreeList.Design {
	internal static class TreeListDesignerSR {
		public const string RetrieveColumnsButtonText = "Retrieve columns";
		/// <summary>
		/// Each *CaptionFormat string has one {0} placeholder, so string.Format must be given at
		/// least one argument.
		/// </summary>
		public const string ClearCaptionFormat = "Clear columns and keys for {0}";
		public const string ClearQuestion = "Would you like to clear the ASPxTreeList columns and keys?";
		public const string RefreshCaptionFormat = "Refresh columns and keys for {0}";
		public const string RegenerateQuestion = "Would you like to regenerate the ASPxTreeList columns and keys using the selected data source schema?";
		public const string RefreshNoKeysCaptionFormat = "Refresh columns for {0}";
		public const string RegenerateNoKeysQuestion = "Would you like to regenerate the ASPxTreeList columns?";
		public const string Warning = "Warning: this will delete all existing columns.";
		public const string SchemaRefreshedTransactionName = "OnSchemaRefreshed";
	}
}
