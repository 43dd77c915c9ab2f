/*
 * Sets up the font-colour toolbar button. The constructor passes the fixed command name
 * "forecolor", its text and tooltip, and the starting colour #000000 to the colour-button base,
 * and the overrides below only attach designer defaults.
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
	public class ToolbarFontColorButton : ToolbarColorButtonBase {
		protected const string DefaultCommandName = "forecolor";
		protected const string DefaultText = "ForeColor";
		protected const string DefaultToolTip = "Fore Color";
		protected const string DefaultColor = "#000000";
		public ToolbarFontColorButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip, DefaultColor) {
		}
		/// <summary>
		/// CommandName has only a getter, so it always stays "forecolor", and it is hidden from
		/// property grids and code completion.
		/// </summary>
		[DefaultValue(DefaultCommandName), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		/// <summary>
		/// Forwards to the base; the override exists so that DefaultValue can name this class's own
		/// text constant.
		/// </summary>
		[DefaultValue(DefaultText), Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip), Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
}
