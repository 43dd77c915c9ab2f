/*
 * Defines the outdent toolbar button, fixing its command name to "outdent" and its text and
 * tooltip to "Outdent". The constructor also makes the button checkable, and the property
 * overrides only attach designer defaults.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Security.Permissions;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using DevExpress.Web.ASPxHtmlEditor.Internal;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
namespace DevExpress.Web.ASPxHtmlEditor {
	public class ToolbarOutdentButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "outdent";
		protected const string DefaultText = "Outdent";
		protected const string DefaultToolTip = "Outdent";
		public ToolbarOutdentButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			// Runs after the base constructor has stored the text, command name and tooltip, and
			// turns on the checkable state for every instance.
			SetIsCheckable(true);
		}
		/// <summary>
		/// CommandName has only a getter, so it always stays "outdent", and it is hidden from
		/// property grids and code completion.
		/// </summary>
		[DefaultValue(DefaultCommandName), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText), Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip), Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
}
