// Stands in for the DevExpress web design-time types that fragment 002's designer files build on:
// the collection editor and its form, the control designer and its action list, forms info, the
// about dialog helper, the drop-down list box and the CSS file name editor. Visual Studio's own
// designer types come from System.Design.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Web.UI.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using DevExpress.Utils.About;

namespace DevExpress.Utils.About {
	public enum ProductKind { DevExpressASPNETComponents }
}
namespace DevExpress.Web.ASPxClasses.Design {
	public class CssFileNameEditor : UrlEditor {
		protected override string Filter { get { return "CSS Files (*.css)|*.css|All Files (*.*)|*.*"; } }
	}
	// Closes the editor's drop-down as soon as an entry is clicked.
	public class UIListBox : ListBox {
		public UIListBox(IWindowsFormsEditorService editorService) { Click += delegate { editorService.CloseDropDown(); }; }
	}
	public abstract class FormsInfo {
		public abstract string ControlName { get; }
		public abstract string[] FormNames { get; }
		public abstract Type Type { get; }
	}
	public class ASPxWebControlDesigner : System.Web.UI.Design.ControlDesigner { }
	public class ASPxWebControlDesignerActionList : DesignerActionList {
		public ASPxWebControlDesignerActionList(ASPxWebControlDesigner designer) : base(designer.Component) { }
	}
	public class AboutDialogHelperBase {
		// No licence can be had for these components here: every product counts as a trial.
		protected static bool IsTrial(Type type) { return true; }
		protected static string GetProductInfoStage(Type type) { return IsTrial(type) ? "Trial" : "Release"; }
		/// <summary>
		/// Ignores imageName, width and height and shows only a plain text message naming the type,
		/// kind and stage, where DevExpress shows its about form with product imagery.
		/// </summary>
		protected static void ShowAboutForm(IServiceProvider provider, Type type, ProductKind kind, string stage, string imageName, int width, int height) {
			string text = string.Format("{0} ({1}), {2}", type.Name, kind, stage);
			IUIService ui = provider == null ? null : provider.GetService(typeof(IUIService)) as IUIService;
			if(ui != null) ui.ShowMessage(text, "About"); else MessageBox.Show(text, "About");
		}
	}
	// Property editor that edits a collection in the form CreateEditorForm returns.
	public abstract class CollectionEditor : UITypeEditor {
		public abstract EditorFormBase CreateEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue);
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) { return UITypeEditorEditStyle.Modal; }
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value) {
			using(EditorFormBase form = CreateEditorForm(context == null ? null : context.Instance, context, provider, value)) form.ShowDialog();
			return value;
		}
	}
	public class EditorFormBase : Form {
		public EditorFormBase(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue) {
			Component = component;
			Provider = provider;
			PropertyValue = propertyValue;
		}
		public object Component { get; private set; }
		protected IServiceProvider Provider { get; private set; }
		protected object PropertyValue { get; private set; }
		protected object Designer {
			get {
				IDesignerHost host = Provider == null ? null : Provider.GetService(typeof(IDesignerHost)) as IDesignerHost;
				return host != null && Component is IComponent ? host.GetDesigner((IComponent)Component) : null;
			}
		}
		protected void ComponentChanged(bool refresh) {
			IComponentChangeService service = Provider == null ? null : Provider.GetService(typeof(IComponentChangeService)) as IComponentChangeService;
			if(service != null) service.OnComponentChanged(Component, null, null, null);
			if(refresh) Refresh();
		}
	}
	public abstract class ItemsEditorFormBase : EditorFormBase {
		public class CollectionItemType {
			public CollectionItemType(Type type, string text) { Type = type; Text = text; }
			public Type Type { get; private set; }
			public string Text { get; private set; }
		}
		protected ItemsEditorFormBase(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue) : base(component, context, provider, propertyValue) { }
	}
	// Lists the collection's items on the left, edits the selected one on the right; the tool strip adds,
	// inserts and removes items.
	public class CollectionEditorForm : ItemsEditorFormBase {
		readonly ListBox list = new ListBox();
		public CollectionEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue)
			: base(component, context, provider, propertyValue) {
			Size = FormDefaultSize;
			MinimumSize = FormMinimumSize;
			list.Dock = DockStyle.Left;
			list.Width = LeftPanelDefaultWidth;
			list.MinimumSize = new Size(LeftPanelMinimizeWidth, 0);
			PropertyGrid grid = new PropertyGrid { Dock = DockStyle.Fill };
			list.SelectedIndexChanged += delegate { grid.SelectedObject = list.SelectedItem; };
			List<ToolStripItem> buttons = new List<ToolStripItem>();
			AddToolStripButtons(buttons);
			ToolStrip strip = new ToolStrip(buttons.ToArray());
			Controls.Add(grid);
			Controls.Add(list);
			Controls.Add(strip);
			AssignControls();
		}
		protected virtual Size FormDefaultSize { get { return new Size(600, 400); } }
		protected virtual Size FormMinimumSize { get { return new Size(400, 300); } }
		protected virtual int LeftPanelMinimizeWidth { get { return 150; } }
		protected virtual int LeftPanelDefaultWidth { get { return 200; } }
		protected IList Items { get { return PropertyValue as IList; } }
		protected virtual List<CollectionItemType> GetCollectionItemTypes() { return new List<CollectionItemType>(); }
		protected virtual object CreateNewItem() { return null; }
		protected virtual void AddToolStripButtons(List<ToolStripItem> buttons) {
			foreach(CollectionItemType itemType in GetCollectionItemTypes()) {
				Type type = itemType.Type;
				buttons.Add(new ToolStripButton("Add " + itemType.Text, null, delegate { OnAddNewItem(Activator.CreateInstance(type)); }));
			}
			buttons.Add(new ToolStripButton("Insert", null, delegate { OnInsertItem(CreateNewItem()); }));
			buttons.Add(new ToolStripButton("Remove", null, delegate {
				if(list.SelectedItem == null) return;
				Items.Remove(list.SelectedItem);
				AssignControls();
				ComponentChanged(false);
			}));
		}
		protected ToolStripSeparator CreateToolStripSeparator() { return new ToolStripSeparator(); }
		protected virtual void OnAddNewItem(object item) {
			Items.Add(item);
			AssignControls();
			ComponentChanged(false);
		}
		protected virtual void OnInsertItem(object item) {
			if(item == null) return;
			Items.Insert(Math.Max(list.SelectedIndex, 0), item);
			AssignControls();
			ComponentChanged(false);
		}
		protected void AssignControls() {
			list.Items.Clear();
			if(Items != null) foreach(object item in Items) list.Items.Add(item);
		}
	}
}
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using DevExpress.Web.ASPxClasses.Design;
	public class ASPxHtmlEditorDesigner : ASPxWebControlDesigner {
		public ASPxHtmlEditor HtmlEditor { get { return (ASPxHtmlEditor)Component; } }
		public bool AllowDesignView { get { return HtmlEditor.AllowDesignView; } set { HtmlEditor.AllowDesignView = value; } }
		public bool AllowHtmlView { get { return HtmlEditor.AllowHtmlView; } set { HtmlEditor.AllowHtmlView = value; } }
		public bool AllowPreview { get { return HtmlEditor.AllowPreview; } set { HtmlEditor.AllowPreview = value; } }
		public void EditToolbars() {
			using(EditorFormBase form = new HtmlEditorToolbarCollectionEditor().CreateEditorForm(HtmlEditor, null, HtmlEditor.Site, HtmlEditor.Toolbars)) form.ShowDialog();
		}
		// Which upload settings belong in Web.config is not known to this stand-in; it writes none.
		public void ShowAddPropertiesToWebConfig() {
			throw new NotSupportedException("Upload properties for Web.config are not known to this stand-in.");
		}
	}
	public class ToolbarItemCollectionEditorForm : CollectionEditorForm {
		public ToolbarItemCollectionEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue)
			: base(component, context, provider, propertyValue) { }
		protected override List<CollectionItemType> GetCollectionItemTypes() {
			return new List<CollectionItemType> { new CollectionItemType(typeof(CustomToolbarButton), "Custom Button") };
		}
		protected override object CreateNewItem() { return new CustomToolbarButton(); }
	}
}
