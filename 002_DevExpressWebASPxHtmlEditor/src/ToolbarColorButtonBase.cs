/*
 * Serves as the base for the colour toolbar buttons. It keeps the starting colour given at
 * construction and derives the IDs of the button's client templates from its Index and
 * CommandName. AddDisabledTemplateItems uses the client main-template ID to register the disabled
 * image with the state-script helper.
 */
using System;
using System.Web;
using System.Security.Permissions;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
namespace DevExpress.Web.ASPxHtmlEditor {
	public class ToolbarColorButtonBase : DefaultToolbarButton {
		private string color = "";
		public ToolbarColorButtonBase(string text, string name,
										string toolTip, string color)
			: base(text, name, toolTip) {
				this.color = color;
		}
		/// <summary>
		/// Read-only, so the colour can be set only through the constructor.
		/// </summary>
		protected internal string Color { get { return color; } }
		protected internal static string[] ItemIdPostfixes = new string[] { ""};
		protected internal static string[] ItemImageIdPostfixes = new string[] { "_P" };
		/// <summary>
		/// Returns the same value as GetDropDownTemplateID, since both are just the command name.
		/// </summary>
		public string GetMainTemplateID() {
			return CommandName;
		}
		public string GetClientMainTemplateID() {
			// For example, Index 2 and CommandName "forecolor" give "ITTCNT2_forecolor".
			return string.Format("ITTCNT{0}_{1}", Index, GetMainTemplateID());
		}
		public string GetDropDownTemplateID() {
			return CommandName;
		}
		protected internal override void AddDisabledTemplateItems(StateScriptRenderHelper helper) {
			AppearanceStyleBase disabledMainStyle = new AppearanceStyleBase();
			ToolbarItemImageProperties myToolBarImageProperties = GetImageProperties();
			// Without image properties nothing is registered. Otherwise one entry is added,
			// pairing the item postfix "" and the image postfix "_P" with the disabled image URL.
			if (myToolBarImageProperties != null)
			{
				string[] disabledImageUrl = new string[] { myToolBarImageProperties.UrlDisabled };
				helper.AddStyle(disabledMainStyle, GetClientMainTemplateID(), ItemIdPostfixes, disabledImageUrl, ItemImageIdPostfixes);
			}
		}
	}
}
