/*
 * Collection editor whose only override opens ToolbarItemCollectionEditorForm, passing on every
 * argument it receives unchanged.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using System.ComponentModel;
	using DevExpress.Web.ASPxClasses.Design;

	public class ToolbarItemCollectionEditor : CollectionEditor {
		public override EditorFormBase CreateEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue) {
			return new ToolbarItemCollectionEditorForm(component, context, provider, propertyValue);
		}
	}
}
