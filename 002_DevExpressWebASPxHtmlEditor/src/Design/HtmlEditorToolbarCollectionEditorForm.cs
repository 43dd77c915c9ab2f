/*
 * Toolbar collection dialog for the HTML editor. It adds both standard toolbar types to the base
 * item types. Before the base adds or inserts an item, it fills a standard toolbar with its
 * default items. It also adds a button that rebuilds the default toolbars, first asking whether to
 * delete the existing ones. Prompts go through the editor site's IUIService when there is one, and
 * otherwise through MessageBox.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing;
	using System.Windows.Forms.Design;
	using DevExpress.Web.ASPxClasses.Design;

	public class HtmlEditorToolbarCollectionEditorForm : ToolbarCollectionEditorForm {
		ToolStripButton retrieveButton;
		public HtmlEditorToolbarCollectionEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue)
			: base(component, context, provider, propertyValue) { }
		/// <summary>
		/// The minimum width is 10 pixels below the default; both heights are 500.
		/// </summary>
		protected override Size FormDefaultSize { get { return new Size(710, 500); } }
		protected override Size FormMinimumSize { get { return new Size(700, 500); } }
		protected override int LeftPanelMinimizeWidth { get { return 300; } }
		protected override int LeftPanelDefaultWidth { get { return 300; } }
		protected ASPxHtmlEditor HtmlEditor { get { return Component as ASPxHtmlEditor; } }
		protected new ASPxHtmlEditorDesigner Designer { get { return base.Designer as ASPxHtmlEditorDesigner; } }
		protected override List<ItemsEditorFormBase.CollectionItemType> GetCollectionItemTypes() {
			List<ItemsEditorFormBase.CollectionItemType> result = base.GetCollectionItemTypes();
			result.AddRange(new ItemsEditorFormBase.CollectionItemType[] {
				new ItemsEditorFormBase.CollectionItemType(typeof(StandardToolbar1), "Standard Toolbar 1"),
				new ItemsEditorFormBase.CollectionItemType(typeof(StandardToolbar2), "Standard Toolbar 2")
			});
			return result;
		}
		protected override void OnAddNewItem(object item) {
			// Runs before the base call so the toolbar already holds its default items when it
			// joins the collection. An item that is not a StandardToolbarBase becomes null here
			// and is left as is.
			PrepareDefaultToolbar(item as StandardToolbarBase);
			base.OnAddNewItem(item);
		}
		protected override void OnInsertItem(object item) {
			PrepareDefaultToolbar(item as StandardToolbarBase);
			base.OnInsertItem(item);
		}
		protected void PrepareDefaultToolbar(StandardToolbarBase toolbar) {
			if(toolbar != null)
				toolbar.CreateDefaultItemsInternal();
		}
		protected override void AddToolStripButtons(List<ToolStripItem> buttons) {
			base.AddToolStripButtons(buttons);
			buttons.Add(CreateToolStripSeparator());
			// The field keeps the button; OnRetrieveDefaultToolbars handles its clicks.
			retrieveButton = new ToolStripButton("Create Default Toolbars", null, OnRetrieveDefaultToolbars);
			buttons.Add(retrieveButton);
		}
		protected void OnRetrieveDefaultToolbars(object sender, EventArgs e) {
			// An empty collection skips the prompt and counts as No. Yes deletes the existing
			// toolbars before the defaults are created. No keeps them and adds the defaults
			// alongside. Cancel leaves everything unchanged.
			DialogResult result = HtmlEditor.Toolbars.Count == 0 ? DialogResult.No : 
				ShowMessage("Do you want to delete all existing toolbars before retrieving the editor's default toolbar collection?", 
				string.Format("Create default toolbars for '{0}'", HtmlEditor.ID), MessageBoxButtons.YesNoCancel);
			if(result != DialogResult.Cancel) {
				if(result == DialogResult.Yes) {
					HtmlEditor.Toolbars.Clear();
				}
				Designer.HtmlEditor.Toolbars.CreateDefaultToolbarsInternal();
				// Called only after the collection has changed, then ComponentChanged(false)
				// follows.
				AssignControls();
				ComponentChanged(false);
			}
		}
		protected internal DialogResult ShowMessage(string message, string caption, MessageBoxButtons buttons) {
			// The site is null when the editor is not hosted in a designer; in that case the code
			// falls through to MessageBox.
			System.IServiceProvider site = HtmlEditor.Site;
			if(site != null) {
				IUIService uiService = (IUIService)site.GetService(typeof(IUIService));
				if(uiService != null)
					return uiService.ShowMessage(message, caption, buttons);
			}
			return MessageBox.Show(message, caption, buttons);
		}
	}
}
