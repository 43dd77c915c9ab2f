/*
 * Collection editor whose only override opens HtmlEditorToolbarCollectionEditorForm, passing on
 * every argument it receives unchanged.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Design {
	using System.ComponentModel;
	using DevExpress.Web.ASPxClasses.Design;

	public class HtmlEditorToolbarCollectionEditor : CollectionEditor {
		public override EditorFormBase CreateEditorForm(object component, ITypeDescriptorContext context, System.IServiceProvider provider, object propertyValue) {
			return new HtmlEditorToolbarCollectionEditorForm(component, context, provider, propertyValue);
		}
	}
}
