/*
 * Collection editor whose only override opens ToolbarCollectionEditorForm, passing on every
 * argument it receives unchanged.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System;
	using System.ComponentModel;
	using DevExpress.Web.ASPxClasses.Design;

	public class ToolbarCollectionEditor : CollectionEditor {
		public override EditorFormBase CreateEditorForm(object component, ITypeDescriptorContext context, IServiceProvider provider, object propertyValue) {
			return new ToolbarCollectionEditorForm(component, context, provider, propertyValue);
		}
	}
}
