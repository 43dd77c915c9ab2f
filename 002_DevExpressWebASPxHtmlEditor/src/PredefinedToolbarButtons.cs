/*
 * Supplies the HTML editor's ready-made toolbar items. These are plain buttons (clipboard,
 * undo/redo, spelling), checkable formatting, alignment and script buttons, and three drop-down
 * edits for font name, font size and paragraph format. Each class hard-codes a command name, text
 * and tooltip in protected constants. The same constants feed both the base constructor and the
 * DefaultValue attributes, so the designer's notion of the default always matches what a new
 * instance holds. The drop-down edits also fill their default item lists and create a matching
 * combo box type. Button images come from DefaultToolbarButton, keyed by Text.
 */
using System.Web;
using System.Web.UI;
using System.ComponentModel;
using System.Web.UI.WebControls;
using DevExpress.Utils;
using DevExpress.Web.ASPxClasses;
#region Misc Buttons
namespace DevExpress.Web.ASPxHtmlEditor {
	/// <summary>
	/// Through DefaultToolbarButton, its resource image is looked up as "he" plus Text, which is
	/// "heCut" by default.
	/// </summary>
	public class ToolbarCutButton : DefaultToolbarButton {
		/// <summary>
		/// These are const because attribute arguments must be compile-time constants. That lets
		/// one set of values drive both the constructor and the attribute defaults.
		/// </summary>
		protected const string DefaultCommandName = "cut", DefaultText = "Cut",
			DefaultToolTip = "Cut (Ctrl+X)";
		/// <summary>
		/// The parameterless constructor lets markup and designers create the button with all three
		/// defaults already applied.
		/// </summary>
		public ToolbarCutButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		/// <summary>
		/// There is no setter, so the command stays "cut". Browsable(false) and
		/// EditorBrowsable(Never) keep it out of the property grid and IntelliSense.
		/// </summary>
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		/// <summary>
		/// The override only forwards to the base class; it exists to attach a per-class
		/// DefaultValue so an unchanged Text is recognised as the default.
		/// </summary>
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		/// <summary>
		/// Same pattern as Text, with this class's default tooltip.
		/// </summary>
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This repeats the cut button's pattern with the "copy" command; its default image key is
	/// "heCopy".
	/// </summary>
	public class ToolbarCopyButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "copy", DefaultText = "Copy",
			DefaultToolTip = "Copy (Ctrl+C)";
		public ToolbarCopyButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } } 
	}
	/// <summary>
	/// This repeats the same pattern with the "paste" command, and is likewise not made checkable.
	/// </summary>
	public class ToolbarPasteButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "paste", DefaultText = "Paste",
			DefaultToolTip = "Paste (Ctrl+V)";
		public ToolbarPasteButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This is the "undo" command button. Its default tooltip names the Ctrl+Z shortcut, and its
	/// image key follows Text, as in "heUndo".
	/// </summary>
	public class ToolbarUndoButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "undo", DefaultText = "Undo",
			DefaultToolTip = "Undo (Ctrl+Z)";
		public ToolbarUndoButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This is the "redo" command button, following the same constant-driven defaults as undo.
	/// </summary>
	public class ToolbarRedoButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "redo", DefaultText = "Redo",
			DefaultToolTip = "Redo (Ctrl+Y)";
		public ToolbarRedoButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } } 
	}
	public class ToolbarCheckSpellingButton : DefaultToolbarButton {
		/// <summary>
		/// The command name is lower case while Text is "CheckSpelling", so the default image key
		/// is "heCheckSpelling" rather than being derived from the command.
		/// </summary>
		protected const string DefaultCommandName = "checkspelling", DefaultText = "CheckSpelling",
			DefaultToolTip = "Check Spelling";
		public ToolbarCheckSpellingButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	#endregion
	#region Font Buttons
	/// <summary>
	/// Unlike the buttons, this drop-down has a caption, a width and a list of items. It builds its
	/// list in InitDefaultItems and its editor in CreateComboBoxInstance.
	/// </summary>
	public class ToolbarFontNameEdit : HtmlEditorToolbarDropDownBase {
		/// <summary>
		/// DefaultWidth is kept as a string so it can serve as the DefaultValue argument for Unit.
		/// GetDefaultWidth parses the same text, so "140" becomes Unit.Pixel(140).
		/// </summary>
		protected const string DefaultCaptionText = "(Font Name)", DefaultCommandName = "fontname", DefaultText = "FontName",
			DefaultToolTip = "Font", DefaultWidth = "140";
		public ToolbarFontNameEdit() : base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		/// <summary>
		/// The getter and setter forward to the base class. The attribute default equals
		/// GetDefaultCaption's result, so both agree on "(Font Name)".
		/// </summary>
		[DefaultValue(DefaultCaptionText),
		Description("Gets or sets a value that specifies the default caption of a toolbar item of the ToolbarFontNameEdit type.")]
		public override string DefaultCaption { get { return base.DefaultCaption; } set { base.DefaultCaption = value; } }
		/// <summary>
		/// The override is kept to declare "FontName" as the default so the designer treats it as
		/// unchanged.
		/// </summary>
		[DefaultValue(DefaultText),
		Description("This property is not in effect for the ToolbarFontNameEdit class. Reserved for future use.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the toolbar item's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
		/// <summary>
		/// The attribute converts the string "140" to a Unit, which GetDefaultWidth also produces.
		/// If one constant changed without the other, the serialised and actual defaults would
		/// differ, but here both read DefaultWidth.
		/// </summary>
		[DefaultValue(typeof(Unit), DefaultWidth),
		Description("Gets or sets the current toolbar item's width. "),
		AutoFormatDisable(),
		Themeable(false)]
		public override Unit Width { get { return base.Width; } set { base.Width = value; } }
		/// <summary>
		/// int.Parse works because DefaultWidth holds digits only; a unit suffix such as "px" in
		/// the constant would make it throw.
		/// </summary>
		protected override Unit GetDefaultWidth() {
			return Unit.Pixel(int.Parse(DefaultWidth));
		}
		/// <summary>
		/// Returns the constant rather than the property, so a caption the user changed does not
		/// alter the default.
		/// </summary>
		protected override string GetDefaultCaption() {
			return DefaultCaptionText;
		}
		/// <summary>
		/// Items appear in the order added, and each entry passes only display text.
		/// </summary>
		protected internal override void InitDefaultItems() {
			Items.Add("Times New Roman");
			Items.Add("Tahoma");
			Items.Add("Verdana");
			Items.Add("Arial");
			Items.Add("MS Sans Serif");
			Items.Add("Courier");
		}
		/// <summary>
		/// This factory hook ties the item to its font-name combo box type. The owner control and
		/// this item's Properties are passed in, so the combo box shares this item's settings.
		/// </summary>
		protected internal override Internal.ToolbarComboBox CreateComboBoxInstance(ASPxWebControl owner) {
			return new Internal.ToolbarFontNameComboBox(owner, Properties);
		}
	}
	/// <summary>
	/// This follows the font name edit's structure, with a 90-pixel default width and "(Font Size)"
	/// caption.
	/// </summary>
	public class ToolbarFontSizeEdit : HtmlEditorToolbarDropDownBase {
		protected const string DefaultCaptionText = "(Font Size)", DefaultCommandName = "fontsize", DefaultText = "FontSize",
			DefaultToolTip = "Font Size", DefaultWidth = "90";
		public ToolbarFontSizeEdit() : base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultCaptionText),
		Description("Gets or sets a value that specifies the default caption of a toolbar item of the ToolbarFontSizeEdit type.")]
		public override string DefaultCaption { get { return base.DefaultCaption; } set { base.DefaultCaption = value; } }
		[DefaultValue(DefaultText),
		Description("This property is not in effect for the ToolbarFontSizeEdit class. Reserved for future use.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the toolbar item's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
		[DefaultValue(typeof(Unit), DefaultWidth),
		Description("Gets or sets the current toolbar item's width. "),
		AutoFormatDisable(),
		Themeable(false)]
		public override Unit Width { get { return base.Width; } set { base.Width = value; } }
		/// <summary>
		/// Parses "90", giving Unit.Pixel(90).
		/// </summary>
		protected override Unit GetDefaultWidth() {
			return Unit.Pixel(int.Parse(DefaultWidth));
		}
		protected override string GetDefaultCaption() {
			return DefaultCaptionText;
		}
		protected internal override void InitDefaultItems() {
			// Each item's value is a size level from 1 to 7, while its text pairs that level with
			// a point size. For example, "3 (12pt)" carries the value "3".
			Items.Add("1 (8pt)", "1");
			Items.Add("2 (10pt)", "2");
			Items.Add("3 (12pt)", "3");
			Items.Add("4 (14pt)", "4");
			Items.Add("5 (18pt)", "5");
			Items.Add("6 (24pt)", "6");
			Items.Add("7 (36pt)", "7");
		}
		/// <summary>
		/// Returns the font-size combo box built with the same owner and Properties.
		/// </summary>
		protected internal override Internal.ToolbarComboBox CreateComboBoxInstance(ASPxWebControl owner) {
			return new Internal.ToolbarFontSizeComboBox(owner, Properties);
		}
	}
	/// <summary>
	/// Sends the "formatblock" command with a block tag. Unlike the font edits, it declares no
	/// Width override, so its width default appears only through GetDefaultWidth.
	/// </summary>
	public class ToolbarParagraphFormattingEdit : HtmlEditorToolbarDropDownBase {
		protected const string DefaultCaptionText = "(Paragraph)", DefaultCommandName = "formatblock", DefaultText = "Paragraph style",
			DefaultToolTip = "Paragraph style", DefaultWidth = "120";
		public ToolbarParagraphFormattingEdit()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) { }
		[DefaultValue(DefaultCaptionText),
		Description("Gets or sets a value that specifies the default caption of a toolbar item of the ToolbarParagraphFormattingEdit type.")]
		public override string DefaultCaption { get { return base.DefaultCaption; } set { base.DefaultCaption = value; } }
		[DefaultValue(DefaultCommandName)]
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("This property is not in effect for the ToolbarParagraphFormattingEdit class. Reserved for future use.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the toolbar item's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
		/// <summary>
		/// "120" parses to Unit.Pixel(120).
		/// </summary>
		protected override Unit GetDefaultWidth() {
			return Unit.Pixel(int.Parse(DefaultWidth));
		}
		protected override string GetDefaultCaption() {
			return DefaultCaptionText;
		}
		/// <summary>
		/// Each value is a block tag name ("p", "h1" to "h6", "address", "div") that pairs with the
		/// "formatblock" command. The text is what the list shows.
		/// </summary>
		protected internal override void InitDefaultItems() {
			Items.Add("Normal", "p");
			Items.Add("Heading  1", "h1");
			Items.Add("Heading  2", "h2");
			Items.Add("Heading  3", "h3");
			Items.Add("Heading  4", "h4");
			Items.Add("Heading  5", "h5");
			Items.Add("Heading  6", "h6");
			Items.Add("Address", "address");
			Items.Add("Normal (DIV)", "div");
		}
		/// <summary>
		/// Creates the paragraph-formatting combo box from the same owner and Properties.
		/// </summary>
		protected internal override Internal.ToolbarComboBox CreateComboBoxInstance(ASPxWebControl owner) {
			return new Internal.ToolbarParagraphFormattingComboBox(owner, Properties);
		}
	}
	/// <summary>
	/// This is the first of the checkable formatting buttons. Its image key is "heBold".
	/// </summary>
	public class ToolbarBoldButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "bold", DefaultText = "Bold",
			DefaultToolTip = "Bold (CTRL+B)";
		public ToolbarBoldButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			// This is set in the constructor so every instance starts checkable. The clipboard,
			// undo, redo and spelling buttons never call it.
			SetIsCheckable(true);
		}
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This follows the bold button's pattern with the "italic" command and is checkable.
	/// </summary>
	public class ToolbarItalicButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "italic", DefaultText = "Italic",
			DefaultToolTip = "Italic (CTRL+I)";
		public ToolbarItalicButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This is a checkable "underline" button; its default tooltip lists no shortcut.
	/// </summary>
	public class ToolbarUnderlineButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "underline", DefaultText = "Underline",
			DefaultToolTip = "Underline";
		public ToolbarUnderlineButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This is a checkable "strikethrough" button built the same way.
	/// </summary>
	public class ToolbarStrikethroughButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "strikethrough", DefaultText = "Strikethrough",
			DefaultToolTip = "Strikethrough";
		public ToolbarStrikethroughButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[DefaultValue(DefaultCommandName)]
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	} 
	#endregion
	#region Justify Buttons
	/// <summary>
	/// Text is "Center" rather than the command name, so the default image key is "heCenter". It is
	/// checkable like the other alignment buttons.
	/// </summary>
	public class ToolbarJustifyCenterButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "justifycenter", DefaultText = "Center",
			DefaultToolTip = "Align Center";
		public ToolbarJustifyCenterButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// The "justifyleft" command uses Text "Left", giving the image key "heLeft".
	/// </summary>
	public class ToolbarJustifyLeftButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "justifyleft", DefaultText = "Left",
			DefaultToolTip = "Align Left";
		public ToolbarJustifyLeftButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[DefaultValue(DefaultCommandName)]
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// The "justifyright" command uses Text "Right", giving the image key "heRight".
	/// </summary>
	public class ToolbarJustifyRightButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "justifyright", DefaultText = "Right",
			DefaultToolTip = "Align Right";
		public ToolbarJustifyRightButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	public class ToolbarJustifyFullButton : DefaultToolbarButton {
		/// <summary>
		/// Here Text matches the command's casing ("JustifyFull"), so the image key is
		/// "heJustifyFull" while the tooltip reads "Justify".
		/// </summary>
		protected const string DefaultCommandName = "justifyfull", DefaultText = "JustifyFull",
			DefaultToolTip = "Justify";
		public ToolbarJustifyFullButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DefaultValue(DefaultCommandName)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	} 
	#endregion
	#region Script Buttons
	/// <summary>
	/// This is a checkable "superscript" button whose image key is "heSuperscript".
	/// </summary>
	public class ToolbarSuperscriptButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "superscript", DefaultText = "Superscript",
			DefaultToolTip = "Superscript";
		public ToolbarSuperscriptButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[DefaultValue(DefaultCommandName)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	}
	/// <summary>
	/// This is a checkable "subscript" button, mirroring superscript, with the image key
	/// "heSubscript".
	/// </summary>
	public class ToolbarSubscriptButton : DefaultToolbarButton {
		protected const string DefaultCommandName = "subscript", DefaultText = "Subscript",
			DefaultToolTip = "Subscript";
		public ToolbarSubscriptButton()
			: base(DefaultText, DefaultCommandName, DefaultToolTip) {
			SetIsCheckable(true);
		}
		[Browsable(false),
		DefaultValue(DefaultCommandName),
		EditorBrowsable(EditorBrowsableState.Never)]
		public override string CommandName { get { return base.CommandName; } }
		[DefaultValue(DefaultText),
		Description("Gets or sets the button's display text.")]
		public override string Text { get { return base.Text; } set { base.Text = value; } }
		[DefaultValue(DefaultToolTip),
		Description("Gets or sets the button's tooltip text. ")]
		public override string ToolTip { get { return base.ToolTip; } set { base.ToolTip = value; } }
	} 
	#endregion
}
