/*
 * Drop-down editor for the TagName of a ToolbarCustomCssListEditItem. The choices are the
 * HtmlTextWriterTag names, and the current value is preselected after its case is normalized. A
 * pick is written straight onto the item. The code then climbs the owner chain to the
 * ASPxHtmlEditor and reports the change on that editor. EditValue always returns the value it was
 * passed, because the edit is made on the item itself.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Reflection;
using System.Web.UI;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Collections.Generic;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
using DevExpress.Web.ASPxClasses.Design;

namespace DevExpress.Web.ASPxHtmlEditor.Design {
	public class TagNameEditor: UITypeEditor  {
		ListBox fListBox;
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) {
			// Without an instance to edit, the base style is used instead of the drop-down.
			if(context != null && context.Instance != null)
				return UITypeEditorEditStyle.DropDown;
			return base.GetEditStyle(context);
		}
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object obj) {
			if(context != null && provider != null && context.PropertyDescriptor != null) {
				IWindowsFormsEditorService editorService =
					(IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if(editorService != null) {
					fListBox = new UIListBox(editorService);
					string[] tagNames = GetTagNames();
					FillListBox(fListBox, tagNames);
					ToolbarCustomCssListEditItem item = GetItem(context);
					// Gets -1 when the current tag is not in the list, so nothing starts out
					// selected.
					fListBox.SelectedIndex = GetSeletedItemIndex(item, tagNames);
					editorService.DropDownControl(fListBox);
					// If nothing was picked and nothing was preselected, the index stays -1 and
					// the item is untouched. If a value was preselected, it is written back even
					// when unchanged.
					if(fListBox.SelectedIndex != -1) {
						item.TagName = tagNames[fListBox.SelectedIndex];
						IComponentChangeService service = provider.GetService(typeof(IComponentChangeService)) as IComponentChangeService;
						// The change is reported on the owning editor rather than on the item.
						service.OnComponentChanged(GetHtmlEditor(item), null, null, null);
					}
					fListBox = null;
					editorService = null;
				}
			}
			return obj;
		}
		protected void FillListBox(ListBox listBox, string[] tagNames) {
			for(int i = 0; i < tagNames.Length; i++) {
				listBox.Items.Add(tagNames[i]);
			}
		}
		protected int GetSeletedItemIndex(ToolbarCustomCssListEditItem item, string[] tagNames) {
			List<string> items = new List<string>(tagNames);
			// Builds the enum spelling: "TBODY" becomes "Tbody", "table" becomes "Table", and the
			// single letter "b" becomes "B".
			string modifyTagName = item.TagName.Length > 1 ? item.TagName[0].ToString().ToUpper() + item.TagName.Substring(1).ToLower() : item.TagName.ToUpper();
			return items.IndexOf(modifyTagName);
		}
		ToolbarCustomCssListEditItem GetItem(ITypeDescriptorContext context) {
			if(context == null) {
				return null;
			}
			return context.Instance as ToolbarCustomCssListEditItem;
		}
		string[] GetTagNames() {
			List<string> items = new List<string>();
			Array names = Enum.GetValues(typeof(System.Web.UI.HtmlTextWriterTag));
			// Starts at 1 to skip the first value, HtmlTextWriterTag.Unknown, so it is never
			// offered.
			for(int i = 1; i < names.Length; i++) {
				items.Add(names.GetValue(i).ToString());
			}
			return items.ToArray();
		}		
		ASPxHtmlEditor GetHtmlEditor(object obj) {
			object result = obj;
			// Climbs one step per pass. A CollectionItem moves to its Collection, a PropertiesBase
			// to its non-public Owner, and anything else to its Owner. The loop stops at the first
			// ASPxHtmlEditor or at null.
			while(result != null && !(result is ASPxHtmlEditor))
				if(result is CollectionItem)
					result = ReflectionUtils.GetPropertyValue(result, "Collection");
				else
					if(result is PropertiesBase) {
						PropertyInfo p = typeof(PropertiesBase).GetProperty("Owner", BindingFlags.Instance | BindingFlags.NonPublic);
						result = p != null ? p.GetValue(result, new object[] { }) : null;
					} else
						result = ReflectionUtils.GetPropertyValue(result, "Owner");
			if(result == null)
				return null;
			else
				return result as ASPxHtmlEditor;
		}
	}
}
