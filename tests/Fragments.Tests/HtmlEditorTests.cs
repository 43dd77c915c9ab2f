/*
 * Tests three parts of the HTML editor. The bold toolbar button should report its command name,
 * tooltip and checkable state. The font size drop-down, taken from the default toolbars, should
 * render the caption set on it as its empty-value option. The colour picker should render a swatch
 * table of five rows and forty cells that carries the picker's own click script.
 */
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Web;
using System.Web.UI;
using DevExpress.Web.ASPxHtmlEditor;
using DevExpress.Web.ASPxHtmlEditor.Internal;
using Xunit;

namespace Fragments.Tests {
	// HTML editor toolbar items and colour picker (002).
	public class HtmlEditorTests {
		[Fact]
		public void BoldButtonSendsBoldAndIsCheckable() {
			ToolbarBoldButton button = new ToolbarBoldButton();
			Assert.Equal("bold", button.CommandName);
			Assert.Equal("Bold (CTRL+B)", button.ToolTip);
			Assert.True(button.IsCheckable);
		}

		[Fact]
		public void FontSizeListRendersTheCaptionSetAfterTheDefaultToolbars() {
			ASPxHtmlEditor editor = new ASPxHtmlEditor { ID = "he" };
			editor.Toolbars.CreateDefaultToolbarsInternal();
			ToolbarFontSizeEdit size = null;
			foreach(HtmlEditorToolbar toolbar in editor.Toolbars)
				foreach(HtmlEditorToolbarItem item in toolbar.Items) if(item is ToolbarFontSizeEdit) size = (ToolbarFontSizeEdit)item;
			size.DefaultCaption = "(Size)";
			// CreateComboBoxInstance is a non-public instance method, so it is reached by
			// reflection. It is invoked on the found item with the editor as its only argument.
			MethodInfo create = typeof(HtmlEditorToolbarDropDownBase).GetMethod("CreateComboBoxInstance", BindingFlags.NonPublic | BindingFlags.Instance);
			StringWriter html = new StringWriter();
			((ToolbarComboBox)create.Invoke(size, new object[] { editor })).RenderControl(new HtmlTextWriter(html));
			Assert.Contains("<option value=\"\">(Size)</option>", html.ToString());
		}

		[Fact]
		public void ColorPickerRendersFiveByEightSwatchTable() {
			ColorPicker picker = new ColorPicker { ID = "cp" };
			StringWriter html = new StringWriter();
			new ColorPickerControl(picker).RenderControl(new HtmlTextWriter(html));
			// The output is HTML-decoded first so the onclick attribute can be compared with the
			// raw script text. Singleline lets the lazy group span line breaks, and the match
			// stops at the first closing table tag after the cp_CT table.
			Match table = Regex.Match(HttpUtility.HtmlDecode(html.ToString()), "<table[^>]*id=\"cp_CT\"[^>]*>(.*?)</table>", RegexOptions.Singleline);
			Assert.True(table.Success, html.ToString());
			Assert.Contains("onclick=\"" + picker.GetControlOnClick() + "\"", table.Value);
			Assert.Equal(5, Regex.Matches(table.Value, "<tr").Count);
			// Forty cells means five rows of eight, each holding an empty div.
			Assert.Equal(40, Regex.Matches(table.Value, "<td>\\s*<div>\\s*</div>\\s*</td>").Count);
		}
	}
}
