/*
 * Toolbar collection dialog that offers a single item type, "Custom Toolbar". Its new-item hook
 * returns a new CustomToolbar. HtmlEditorToolbarCollectionEditorForm extends this list of types.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using DevExpress.Web.ASPxClasses.Design;

	public class ToolbarCollectionEditorForm : CollectionEditorForm {
		public ToolbarCollectionEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue)
			: base(component, context, provider, propertyValue) { }
		protected override List<ItemsEditorFormBase.CollectionItemType> GetCollectionItemTypes() {
			return new List<ItemsEditorFormBase.CollectionItemType>(new ItemsEditorFormBase.CollectionItemType[] {
				new ItemsEditorFormBase.CollectionItemType(typeof(CustomToolbar), "Custom Toolbar")
			});
		}
		protected override object CreateNewItem() {
			return new CustomToolbar();
		}
	}
}
