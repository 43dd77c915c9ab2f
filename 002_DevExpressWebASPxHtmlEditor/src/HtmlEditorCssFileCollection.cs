/*
 * Typed collection of HtmlEditorCssFile items. Each Add overload that creates an item also adds
 * and returns it. Any change to the collection triggers a layout refresh on the owner.
 */
namespace DevExpress.Web.ASPxHtmlEditor {
	using System;
	using System.ComponentModel;
	using DevExpress.Web.ASPxClasses;

	public class HtmlEditorCssFileCollection : DevExpress.Web.ASPxClasses.Collection {
		public HtmlEditorCssFileCollection() { }
		public HtmlEditorCssFileCollection(DevExpress.Web.ASPxClasses.Internal.IWebControlObject owner) : base(owner) { }
		[Description("Provides indexed access to individual HtmlEditorCssFile objects within the HtmlEditorCssFileCollection object. ")]
		public new HtmlEditorCssFile this[int index] {
			get { return GetItem(index) as HtmlEditorCssFile; }
		}
		public void Add(HtmlEditorCssFile item) {
			base.Add(item);
		}
		public HtmlEditorCssFile Add() {
			HtmlEditorCssFile item = new HtmlEditorCssFile();
			Add(item);
			return item;
		}
		public HtmlEditorCssFile Add(string filePath) {
			HtmlEditorCssFile item = new HtmlEditorCssFile(filePath);
			Add(item);
			return item;
		}
		protected override Type GetKnownType() { return typeof(HtmlEditorCssFile); }
		protected override void OnChanged() {
			// A collection built with the parameterless constructor has no owner, so its changes
			// reach nothing.
			if(Owner != null)
				Owner.LayoutChanged();
		}
	}
}
