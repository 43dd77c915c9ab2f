/*
 * Shows the HTML editor's About form at design time. ShowTrialAbout shows it only for a trial
 * build, and only while the static flag is unset. Once shown, the flag stays set.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using DevExpress.Utils.About;
	using DevExpress.Web.ASPxClasses.Design;
	public class HtmlEditorAboutDialogHelper: AboutDialogHelperBase {
		/// <summary>
		/// Static, so it is shared by every caller of ShowTrialAbout.
		/// </summary>
		static bool fTrialAboutShown;
		public static void ShowAbout(IServiceProvider provider) {
			ShowAboutForm(provider, typeof(ASPxHtmlEditor), ProductKind.DevExpressASPNETComponents, GetProductInfoStage(typeof(ASPxHtmlEditor)), "About.png", 298, 171);
		}
		public static void ShowTrialAbout(IServiceProvider provider) {
			if(IsTrial(typeof(ASPxHtmlEditor)) && !fTrialAboutShown) {
				ShowAbout(provider);
				fTrialAboutShown = true;
			}
		}
	}
}
