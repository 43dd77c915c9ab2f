/*
 * Builds the smart-tag panel for the HTML editor designer. It puts two command links at the top
 * and three view check boxes at the bottom. Each property and command here only forwards to the
 * matching member of the wrapped ASPxHtmlEditorDesigner.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System.ComponentModel.Design;
	using DevExpress.Web.ASPxClasses.Design;
	public class HtmlEditorDesignerActionList : ASPxWebControlDesignerActionList {
		ASPxHtmlEditorDesigner designer;
		public HtmlEditorDesignerActionList(ASPxHtmlEditorDesigner designer)
			: base(designer) {
			this.designer = designer;
		}
		public ASPxHtmlEditorDesigner Designer { get { return designer; } }
		public override DesignerActionItemCollection GetSortedActionItems() {
			DesignerActionItemCollection items = base.GetSortedActionItems();
			// Both method items go in at index 0, so the one inserted second, Toolbars..., ends up
			// first. Each item binds to its method through the member-name string, so renaming
			// AddPropertiesToWebConfig or EditToolbars would break the link.
			items.Insert(0, new DesignerActionMethodItem(this, "AddPropertiesToWebConfig", "Set Uploading Properties within Web.Config...", "Misc", "Add Upload Properties to Web.config", false));
			// The final true also shows this command as a designer verb.
			items.Insert(0, new DesignerActionMethodItem(this, "EditToolbars", "Toolbars...", "Misc", "Edit Toolbars in the ASPxHtmlEditor", true));
			// The property items name AllowDesignView, AllowHtmlView and AllowPreview below; each
			// name must match its property exactly.
			items.Add(new DesignerActionPropertyItem("AllowDesignView", "Design View", "Checks", "Allow the ASPxHtmlEditor to switch to DesignView"));
			items.Add(new DesignerActionPropertyItem("AllowHtmlView", "HTML View", "Checks", "Allow the ASPxHtmlEditor to switch to HtmlView"));
			items.Add(new DesignerActionPropertyItem("AllowPreview", "Preview", "Checks", "Allow the ASPxHtmlEditor to switch to Preview"));
			return items;
		}
		public bool AllowDesignView {
			get { return Designer.AllowDesignView; }
			set { Designer.AllowDesignView = value; }
		}
		public bool AllowHtmlView {
			get { return Designer.AllowHtmlView; }
			set { Designer.AllowHtmlView = value; }
		}
		public bool AllowPreview {
			get { return Designer.AllowPreview; }
			set { Designer.AllowPreview = value; }
		}
		protected void AddPropertiesToWebConfig() {
			Designer.ShowAddPropertiesToWebConfig();
		}
		protected void EditToolbars() {
			Designer.EditToolbars();
		}
	}
}
