/*
 * Describes the HTML editor's forms to shared design-time code: its control name, its type, and
 * the form names read from ASPxHtmlEditor.FormNames.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using DevExpress.Web.ASPxClasses.Design;
	using DevExpress.Web.ASPxClasses.Internal;

	public class HtmlEditorFormsInfo : FormsInfo {
		public override string ControlName {
			get { return "ASPxHtmlEditor"; }
		}
		public override string[] FormNames {
			get { return ASPxHtmlEditor.FormNames; }
		}
		public override Type Type {
			get { return typeof(ASPxHtmlEditor); }
		}
	}
}
