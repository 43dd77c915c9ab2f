/*
 * Collection item that holds the path of one CSS file for the editor. The path lives in the
 * property store with an empty default. Assign copies the path only from another
 * HtmlEditorCssFile, then defers to the base. ToString labels the item by its file name.
 */
namespace DevExpress.Web.ASPxHtmlEditor {
	using System.ComponentModel;
	using System.Web.Compilation;
	using System.Web.UI;
	using System.Web.UI.Design;
	using DevExpress.Web.ASPxClasses;
	using DevExpress.Web.ASPxClasses.Design;
	using DevExpress.Web.ASPxClasses.Internal;
	using DevExpress.Web.ASPxClasses.Localization;
	using System.IO;

	public class HtmlEditorCssFile : CollectionItem {
		public HtmlEditorCssFile() { }
		public HtmlEditorCssFile(string filePath) {
			this.FilePath = filePath;
		}
		[
		UrlProperty(), Editor(typeof(CssFileNameEditor), typeof(System.Drawing.Design.UITypeEditor)),
		NotifyParentProperty(true), DefaultValue(""), Localizable(true),
		Description("Gets or sets the path of the associated CSS file.")]
		public string FilePath {
			// The empty fallback matches DefaultValue(""), so a path that was never set is not
			// serialized.
			get { return GetStringProperty("FilePath", ""); }
			set { SetStringProperty("FilePath", "", value); }
		}
		public override void Assign(CollectionItem source) {
			if(source is HtmlEditorCssFile) {
				HtmlEditorCssFile sourceItem = source as HtmlEditorCssFile;
				FilePath = sourceItem.FilePath;
			}
			base.Assign(source);
		}
		public override string ToString() {
			// Returns "editor.css" for "~/css/editor.css"; an empty path returns
			// "HtmlEditorCssFile".
			return FilePath != "" ? Path.GetFileName(FilePath) : GetType().Name;
		}
	}
}
