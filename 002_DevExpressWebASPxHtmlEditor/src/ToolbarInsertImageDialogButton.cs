/*
 * Defines the toolbar button for the insert-image dialog, with the fixed command name
 * "insertimagedialog" and the tooltip "Insert Image". The constructor makes it checkable, and the
 * overrides only attach designer defaults to the inherited properties.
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
	public class ToolbarInsertImageDialogButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "insertimagedialog";
		protected const string DefaultText = "InsertImageDialog";
		protected const string DefaultToolTip = "Insert Image";
		public ToolbarInsertImageDialogButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			// Checkability is set here, after the base has stored the text, command name and
			// tooltip.
			SetIsCheckable(true);
		}		
		/// <summary>
		/// CommandName has only a getter, so the command cannot be changed from markup or code.
		/// </summary>
		[DefaultValue(DefaultCommandName), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		/// <summary>
		/// Forwards to the base so that the DefaultValue attribute can name the text constant.
		/// </summary>
		[DefaultValue(DefaultText), Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip), Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
}
