// Stands in for the DevExpress ASPxHtmlEditor types that fragment 002 builds on: the editor, its
// toolbars and toolbar collection, the toolbar item, button and drop-down bases, image properties,
// the bar dock, the combo boxes with their properties and items, and the colour picker.
using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Utils;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxHtmlEditor.Internal;

namespace DevExpress.Web.ASPxHtmlEditor {
	/// <summary>
	/// Keeps only the toolbars and the three view switches; it renders no editing area or toolbars
	/// of its own, unlike DevExpress's ASPxHtmlEditor.
	/// </summary>
	public class ASPxHtmlEditor : ASPxWebControl {
		public ASPxHtmlEditor() { Toolbars = new HtmlEditorToolbarCollection(this); }
		// Dialog forms the editor opens, one per dialog command of its toolbar buttons.
		public static string[] FormNames { get { return new string[] { "InsertImageDialog", "InsertLinkDialog" }; } }
		public HtmlEditorToolbarCollection Toolbars { get; private set; }
		public bool AllowDesignView { get; set; } = true;
		public bool AllowHtmlView { get; set; } = true;
		public bool AllowPreview { get; set; } = true;
	}
	public class HtmlEditorToolbarCollection : Collection {
		public HtmlEditorToolbarCollection(IWebControlObject owner) : base(owner) { }
		protected override Type GetKnownType() { return typeof(HtmlEditorToolbar); }
		public void CreateDefaultToolbarsInternal() {
			foreach(StandardToolbarBase toolbar in new StandardToolbarBase[] { new StandardToolbar1(), new StandardToolbar2() }) {
				toolbar.CreateDefaultItemsInternal();
				Add(toolbar);
			}
		}
	}
	public class ToolbarItemCollection : Collection {
		public ToolbarItemCollection(IWebControlObject owner) : base(owner) { }
		protected override Type GetKnownType() { return typeof(HtmlEditorToolbarItem); }
	}
	public class HtmlEditorToolbar : CollectionItem {
		public HtmlEditorToolbar() { Items = new ToolbarItemCollection(this); }
		public ToolbarItemCollection Items { get; private set; }
		public WebControl BarDock { get; set; }
	}
	public class CustomToolbar : HtmlEditorToolbar { }
	public abstract class StandardToolbarBase : HtmlEditorToolbar {
		protected abstract HtmlEditorToolbarItem[] CreateDefaultItems();
		public void CreateDefaultItemsInternal() {
			Items.Clear();
			foreach(HtmlEditorToolbarItem item in CreateDefaultItems()) {
				Items.Add(item);
				HtmlEditorToolbarDropDownBase dropDown = item as HtmlEditorToolbarDropDownBase;
				if(dropDown != null) dropDown.InitDefaultItems();
			}
		}
	}
	public class StandardToolbar1 : StandardToolbarBase {
		protected override HtmlEditorToolbarItem[] CreateDefaultItems() {
			return new HtmlEditorToolbarItem[] { new ToolbarCutButton(), new ToolbarCopyButton(), new ToolbarPasteButton(),
				new ToolbarUndoButton(), new ToolbarRedoButton(), new ToolbarRemoveFormatButton(), new ToolbarSuperscriptButton(),
				new ToolbarSubscriptButton(), new ToolbarInsertOrderedListButton(), new ToolbarInsertUnorderedListButton(),
				new ToolbarIndentButton(), new ToolbarOutdentButton(), new ToolbarInsertLinkDialogButton(), new ToolbarUnlinkButton(),
				new ToolbarInsertImageDialogButton(), new ToolbarCheckSpellingButton() };
		}
	}
	public class StandardToolbar2 : StandardToolbarBase {
		protected override HtmlEditorToolbarItem[] CreateDefaultItems() {
			return new HtmlEditorToolbarItem[] { new ToolbarParagraphFormattingEdit(), new ToolbarFontNameEdit(), new ToolbarFontSizeEdit(),
				new ToolbarBoldButton(), new ToolbarItalicButton(), new ToolbarUnderlineButton(), new ToolbarStrikethroughButton(),
				new ToolbarJustifyLeftButton(), new ToolbarJustifyCenterButton(), new ToolbarJustifyRightButton(), new ToolbarJustifyFullButton(),
				new ToolbarBackColorButton(), new ToolbarFontColorButton() };
		}
	}

	public class HtmlEditorToolbarItem : CollectionItem {
		public HtmlEditorToolbarItem(string text, string commandName, string toolTip) { Text = text; CommandName = commandName; ToolTip = toolTip; }
		public virtual string Text { get; set; }
		public virtual string CommandName { get; set; }
		public virtual string ToolTip { get; set; }
		public HtmlEditorToolbar Toolbar { get { return Collection == null ? null : Collection.Owner as HtmlEditorToolbar; } }
	}
	public class HtmlEditorToolbarButtonBase : HtmlEditorToolbarItem {
		readonly ToolbarItemImageProperties image = new ToolbarItemImageProperties();
		public HtmlEditorToolbarButtonBase() : this(string.Empty) { }
		public HtmlEditorToolbarButtonBase(string text) : this(text, string.Empty) { }
		public HtmlEditorToolbarButtonBase(string text, string commandName) : this(text, commandName, string.Empty) { }
		public HtmlEditorToolbarButtonBase(string text, string commandName, string toolTip) : base(text, commandName, toolTip) { }
		public virtual ViewStyle ViewStyle {
			get { return (ViewStyle)GetEnumProperty("ViewStyle", ViewStyle.Image); }
			set { SetEnumProperty("ViewStyle", ViewStyle.Image, value); }
		}
		public ToolbarItemImageProperties Image { get { return image; } }
		// A checkable button shows a pressed state while its command applies to the selection.
		public bool IsCheckable { get; private set; }
		protected void SetIsCheckable(bool value) { IsCheckable = value; }
		protected bool IsImageVisible() { return ViewStyle != ViewStyle.Text; }
		protected internal virtual ToolbarItemImageProperties GetImageProperties() { return Image; }
		protected internal virtual void AddDisabledTemplateItems(StateScriptRenderHelper helper) { }
	}
	public class HtmlEditorToolbarDropDownBase : HtmlEditorToolbarItem {
		ToolbarComboBoxProperties properties;
		public HtmlEditorToolbarDropDownBase(string text, string commandName, string toolTip) : base(text, commandName, toolTip) { }
		public virtual string DefaultCaption {
			get { return GetStringProperty("DefaultCaption", GetDefaultCaption()); }
			set { SetStringProperty("DefaultCaption", GetDefaultCaption(), value); }
		}
		public virtual Unit Width {
			get { return (Unit)GetObjectProperty("Width", GetDefaultWidth()); }
			set { SetObjectProperty("Width", GetDefaultWidth(), value); }
		}
		protected virtual string GetDefaultCaption() { return string.Empty; }
		protected virtual Unit GetDefaultWidth() { return Unit.Empty; }
		public ToolbarComboBoxProperties Properties { get { return properties ?? (properties = CreateComboBoxProperties(DefaultCaption)); } }
		public ListEditItemCollection Items { get { return Properties.Items; } }
		protected virtual ToolbarComboBoxProperties CreateComboBoxProperties(string defaultCaption) { return new ToolbarComboBoxProperties(this, defaultCaption); }
		protected internal virtual void InitDefaultItems() { }
		protected internal virtual ToolbarComboBox CreateComboBoxInstance(ASPxWebControl owner) { return new ToolbarComboBox(owner, Properties); }
	}
	public class ToolbarItemImageProperties {
		public string Url { get; set; } = string.Empty;
		public string UrlDisabled { get; set; } = string.Empty;
		// Values set on the source win; empty ones leave these as they are.
		public void CopyFrom(ToolbarItemImageProperties source) {
			if(source == null) return;
			if(!string.IsNullOrEmpty(source.Url)) Url = source.Url;
			if(!string.IsNullOrEmpty(source.UrlDisabled)) UrlDisabled = source.UrlDisabled;
		}
	}
	public class HtmlEditorBarDockControl : WebControl {
		public string ImageFolder { get; set; } = "~/Images/HtmlEditor/";
		public ToolbarItemImageProperties GetImageProperties(string imageName) {
			return new ToolbarItemImageProperties { Url = ImageFolder + imageName + ".png", UrlDisabled = ImageFolder + imageName + "Disabled.png" };
		}
	}
	public class ToolbarCustomCssListEditItem : ListEditItem {
		public string CssClass { get; set; } = string.Empty;
		public string TagName { get; set; } = string.Empty;
	}
	public class ToolbarCustomCssListEditItemCollection : ListEditItemCollection {
		public ToolbarCustomCssListEditItemCollection(IWebControlObject owner) : base(owner) { }
		public ToolbarCustomCssListEditItem Add(string text, string cssClass, string tagName) {
			ToolbarCustomCssListEditItem item = new ToolbarCustomCssListEditItem { Text = text, Value = cssClass, CssClass = cssClass, TagName = tagName };
			Add(item);
			return item;
		}
	}
}
namespace DevExpress.Web.ASPxHtmlEditor.Internal {
	public class ToolbarComboBoxProperties : PropertiesBase {
		ListEditItemCollection items;
		public ToolbarComboBoxProperties(HtmlEditorToolbarDropDownBase owner, string defaultCaption) : base(owner) { }
		// The owner's caption as it stands when the combo box is built.
		public string DefaultCaption { get { return ((HtmlEditorToolbarDropDownBase)Owner).DefaultCaption; } }
		public ListEditItemCollection Items { get { return items ?? (items = CreateItems()); } }
		protected virtual ListEditItemCollection CreateItems() { return new ListEditItemCollection(this); }
	}
	public class ToolbarCustomCssComboBoxProperties : ToolbarComboBoxProperties {
		public ToolbarCustomCssComboBoxProperties(HtmlEditorToolbarDropDownBase owner, string defaultCaption) : base(owner, defaultCaption) { }
		protected override ListEditItemCollection CreateItems() { return new ToolbarCustomCssListEditItemCollection(this); }
	}
	// A select listing the caption first, then each item with its value.
	public class ToolbarComboBox : DropDownList {
		/// <summary>
		/// The owner argument is ignored here and the box renders as a plain HTML select, where the
		/// DevExpress toolbar combo box is a DevExpress client-side editor.
		/// </summary>
		public ToolbarComboBox(ASPxWebControl owner, ToolbarComboBoxProperties properties) {
			Items.Add(new ListItem(properties.DefaultCaption, string.Empty));
			foreach(ListEditItem item in properties.Items) Items.Add(new ListItem(item.Text, Convert.ToString(item.Value)));
		}
	}
	public class ToolbarFontNameComboBox : ToolbarComboBox { public ToolbarFontNameComboBox(ASPxWebControl owner, ToolbarComboBoxProperties properties) : base(owner, properties) { } }
	public class ToolbarFontSizeComboBox : ToolbarComboBox { public ToolbarFontSizeComboBox(ASPxWebControl owner, ToolbarComboBoxProperties properties) : base(owner, properties) { } }
	public class ToolbarParagraphFormattingComboBox : ToolbarComboBox { public ToolbarParagraphFormattingComboBox(ASPxWebControl owner, ToolbarComboBoxProperties properties) : base(owner, properties) { } }
	public class ToolbarCustomCssComboBox : ToolbarComboBox { public ToolbarCustomCssComboBox(ASPxWebControl owner, ToolbarCustomCssComboBoxProperties properties) : base(owner, properties) { } }
	// The colour swatch picker; ColorPickerControl renders it.
	public class ColorPicker : ASPxWebControl {
		readonly AppearanceStyleBase style = new AppearanceStyleBase();
		public Paddings ColorsTablePaddings { get; } = new Paddings();
		public AppearanceStyleBase GetColorPickerStyle() { return style; }
		public string GetColorsTableID() { return ID + "_CT"; }
		public string GetControlOnClick() { return string.Format("ColorPicker_OnClick(event, '{0}')", ClientID); }
	}
}
