/*
 * Defines two HTML editor toolbar button kinds. The first has a configurable view style that
 * defaults to text and triggers a layout update when changed. The second has a fixed command and
 * takes its image from the toolbar's bar dock, using a resource name built from its Text, then
 * copies the base image properties onto that lookup result.
 */
using System.ComponentModel;
using DevExpress.Utils;
using DevExpress.Web.ASPxClasses;
namespace DevExpress.Web.ASPxHtmlEditor {
	public class CustomToolbarButton : HtmlEditorToolbarButtonBase {
		public CustomToolbarButton() : base() { }
		public CustomToolbarButton(string text) : base(text) { }
		public CustomToolbarButton(string text, string name) : base(text, name) { }
		public CustomToolbarButton(string text, string name, string toolTip)
			: base(text, name, toolTip) { }
		[DefaultValue(ViewStyle.Text),
		Description("Gets or sets a value that specifies how the current toolbar button is represented within a toolbar. "),
		Category("Behavior"),
		AutoFormatDisable()]
		public override ViewStyle ViewStyle {
			// Text is the fallback when nothing is stored, which matches the DefaultValue
			// attribute, so an untouched button reports Text.
			get { return (ViewStyle)GetEnumProperty("ViewStyle", ViewStyle.Text); }
			set {
				SetEnumProperty("ViewStyle", ViewStyle.Text, value);
				// The layout update runs only after the new value is stored, so it sees the new
				// view style.
				LayoutChanged();
			}
		}
	}
	public class DefaultToolbarButton : HtmlEditorToolbarButtonBase {
		public DefaultToolbarButton(string text, string commandName, string toolTip)
			: base(text, commandName, toolTip) {
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		#region Resource images support
		protected HtmlEditorBarDockControl HEBarDock {
			get {
				// Returns null while the button is not attached to a toolbar with a bar dock. The
				// cast below also gives null when the bar dock is of another type.
				if(Toolbar == null || Toolbar.BarDock == null)
					return null;
				return Toolbar.BarDock as HtmlEditorBarDockControl;
			}
		}
		protected internal override ToolbarItemImageProperties GetImageProperties() {
			// Stays null when the image is not visible, so no resource lookup happens in that
			// case.
			ToolbarItemImageProperties resProps = null;
			if(IsImageVisible()) {
				resProps = GetResourceImageProperties();
				resProps.CopyFrom(base.GetImageProperties());
			}
			return resProps;
		}
		protected ToolbarItemImageProperties GetResourceImageProperties() {
			if(HEBarDock == null) return null;
			return HEBarDock.GetImageProperties(GetResourceImageName());
		}
		protected string GetResourceImageName() {
			// For example, Text "Cut" gives "heCut". Renaming a button's Text therefore changes
			// which resource image is looked up.
			return "he" + Text;
		}
		#endregion
	}
}
