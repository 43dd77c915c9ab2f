/*
 * Defines the unlink toolbar button, with its command name fixed to "unlink" and its text and
 * tooltip set to "Unlink". Its constructor only forwards these constants, sets no checkable state,
 * and the overrides attach designer defaults.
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
	public class ToolbarUnlinkButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "unlink";
		protected const string DefaultText = "Unlink";
		protected const string DefaultToolTip = "Unlink";
		public ToolbarUnlinkButton() : base(DefaultText, DefaultCommandName, DefaultToolTip) {
		}
		/// <summary>
		/// CommandName has only a getter, so it always stays "unlink", and it is hidden from
		/// property grids and code completion.
		/// </summary>
		[DefaultValue(DefaultCommandName), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string CommandName {
			get { return base.CommandName; }
		}
		/// <summary>
		/// Text and ToolTip forward to the base; they are overridden only so that DefaultValue
		/// names this class's constants.
		/// </summary>
		[DefaultValue(DefaultText), Description("Gets or sets the button's display text.")]
		public override string Text {
			get { return base.Text; }
			set { base.Text = value; }
		}
		[DefaultValue(DefaultToolTip), Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip {
			get { return base.ToolTip; }
			set { base.ToolTip = value; }
		}
	}
}
