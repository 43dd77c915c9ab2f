/*
 * Defines the apply-CSS toolbar drop-down. It fixes the command name "applycss", supplies a
 * default caption and a 120-pixel default width, and seeds the list with one clearing entry. It
 * also plugs CSS-specific combo-box and properties classes into the factory overrides that the
 * drop-down base calls.
 */
using System.ComponentModel;
using System.Security.Permissions;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxHtmlEditor;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
using DevExpress.Web.ASPxHtmlEditor.Internal;
namespace DevExpress.Web.ASPxHtmlEditor {
	public class ToolbarCustomCssEdit : HtmlEditorToolbarDropDownBase {
		protected const string DefaultCaptionText = "(Apply CSS)";
		protected const string DefaultCommandName = "applycss";
		protected const string DefaultText = "Apply css";
		protected const string DefaultToolTip = "Apply css";
		protected const string DefaultWidth = "120";
		public ToolbarCustomCssEdit()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
		}
		/// <summary>
		/// The DefaultValue here matches what GetDefaultCaption returns, so the designer default
		/// and the runtime default agree.
		/// </summary>
		[DefaultValue(DefaultCaptionText), Description("Gets or sets a value that specifies the default caption of a toolbar item of the ToolbarCustomCssEdit type.")]
		public override string DefaultCaption {
			get { return base.DefaultCaption; }
			set { base.DefaultCaption = value; }
		}
		[DefaultValue(DefaultCommandName), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText), Description("This property is not in effect for the ToolbarCustomCssEdit class. Reserved for future use.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip), Description("Gets or sets the toolbar item's tooltip text.")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
		/// <summary>
		/// The width constant is parsed, so "120" becomes Unit.Pixel(120); the constant must stay
		/// an integer string for int.Parse to succeed.
		/// </summary>
		protected override Unit GetDefaultWidth() {
			return Unit.Pixel(int.Parse(DefaultWidth));
		}
		protected override string GetDefaultCaption() {
			return DefaultCaptionText;
		}
		/// <summary>
		/// Relies on Items being the CSS item collection. Adds a single "Clear Style" entry whose
		/// other two values are empty strings.
		/// </summary>
		protected internal override void InitDefaultItems() {
			ToolbarCustomCssListEditItemCollection items = Items as ToolbarCustomCssListEditItemCollection;
			items.Add("Clear Style", "", "");
		}
		/// <summary>
		/// Builds the combo box with this item's Properties cast to the CSS-specific type that
		/// CreateComboBoxProperties creates.
		/// </summary>
		protected internal override Internal.ToolbarComboBox CreateComboBoxInstance(ASPxWebControl owner) {
			return new  ToolbarCustomCssComboBox(owner, (Properties as ToolbarCustomCssComboBoxProperties));
		}
		/// <summary>
		/// Passes this item as the owner, together with the caption it receives.
		/// </summary>
		protected override ToolbarComboBoxProperties CreateComboBoxProperties(string defaultCaption) {
			return new  ToolbarCustomCssComboBoxProperties(this, defaultCaption);
		}
	}
}
