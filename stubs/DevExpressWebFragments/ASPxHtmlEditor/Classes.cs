// Stands in for the DevExpress web base types that fragment 002 names: web controls, collection
// items and collections with their property bag, styles, paddings, render and reflection helpers,
// list editor items, and the ViewStyle enum and AutoFormatDisable attribute.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses.Internal;

namespace DevExpress.Utils {
	public enum ViewStyle { Image, Text }
	[AttributeUsage(AttributeTargets.All)]
	public sealed class AutoFormatDisableAttribute : Attribute { }
}
namespace DevExpress.Web.ASPxClasses.Localization { }
namespace DevExpress.Web.ASPxClasses.Internal {
	// An object whose change of layout has to reach the control that renders it.
	public interface IWebControlObject { void LayoutChanged(); }

	public abstract class ASPxInternalWebControl : WebControl {
		protected override void CreateChildControls() {
			Controls.Clear();
			ClearControlFields();
			CreateControlHierarchy();
		}
		// Renders only the hierarchy built by CreateControlHierarchy, without a wrapping tag.
		protected override void Render(HtmlTextWriter writer) {
			EnsureChildControls();
			PrepareControlHierarchy();
			RenderChildren(writer);
		}
		protected virtual void ClearControlFields() { }
		protected abstract void CreateControlHierarchy();
		protected virtual void PrepareControlHierarchy() { }
	}
	public static class RenderUtils {
		public static Table CreateTable() { return CreateTable(false); }
		public static Table CreateTable(bool collapseBorders) {
			Table table = new Table();
			table.CellPadding = 0;
			if(collapseBorders) table.CellSpacing = 0;
			return table;
		}
		public static TableRow CreateTableRow() { return new TableRow(); }
		public static TableCell CreateTableCell() { return new TableCell(); }
		public static WebControl CreateWebControl(HtmlTextWriterTag tag) { return new WebControl(tag); }
		public static void AssignAttributes(WebControl source, WebControl target) {
			target.ID = source.ID;
			target.CopyBaseAttributes(source);
		}
		public static void SetStringAttribute(WebControl control, string name, string value) {
			if(string.IsNullOrEmpty(value)) control.Attributes.Remove(name);
			else control.Attributes[name] = value;
		}
		public static void SetPaddings(WebControl control, Paddings paddings) {
			if(!paddings.Padding.IsEmpty) control.Style[HtmlTextWriterStyle.Padding] = paddings.Padding.ToString();
		}
		public static void AppendDefaultDXClassName(WebControl control, string className) {
			control.CssClass = string.IsNullOrEmpty(control.CssClass) ? className : control.CssClass + " " + className;
		}
	}
	// Styles and image urls a control registers for its client-side states, by element id.
	public class StateScriptRenderHelper {
		public readonly Dictionary<string, DevExpress.Web.ASPxClasses.AppearanceStyleBase> Styles = new Dictionary<string, DevExpress.Web.ASPxClasses.AppearanceStyleBase>();
		public readonly Dictionary<string, string> ImageUrls = new Dictionary<string, string>();
		public void AddStyle(DevExpress.Web.ASPxClasses.AppearanceStyleBase style, string id, string[] postfixes, string[] imageUrls, string[] imagePostfixes) {
			foreach(string postfix in postfixes) Styles[id + postfix] = style;
			for(int i = 0; i < imageUrls.Length; i++) ImageUrls[id + imagePostfixes[i]] = imageUrls[i];
		}
	}
	public static class ReflectionUtils {
		public static object GetPropertyValue(object obj, string name) {
			PropertyInfo p = obj.GetType().GetProperty(name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
			return p != null ? p.GetValue(obj, null) : null;
		}
	}
}
namespace DevExpress.Web.ASPxClasses {
	/// <summary>
	/// Beyond the DevExpress tag-setting constructor, this stub only marks child controls for
	/// rebuilding when its layout changes. It carries no themes, styles or client scripts, which
	/// DevExpress's ASPxWebControl provides.
	/// </summary>
	public class ASPxWebControl : WebControl, IWebControlObject {
		public ASPxWebControl() { }
		public ASPxWebControl(HtmlTextWriterTag tag) : base(tag) { }
		public virtual void LayoutChanged() { ChildControlsCreated = false; }
	}
	public class AppearanceStyleBase : Style {
		public void AssignToControl(WebControl control) { control.ApplyStyle(this); }
	}
	public class Paddings { public Unit Padding { get; set; } }
	public abstract class PropertiesBase : IWebControlObject {
		protected PropertiesBase(IWebControlObject owner) { Owner = owner; }
		internal IWebControlObject Owner { get; private set; }
		public void LayoutChanged() { if(Owner != null) Owner.LayoutChanged(); }
	}
	// An item of a Collection; its settings live in a property bag that drops values equal to the default.
	public class CollectionItem : IWebControlObject {
		readonly Dictionary<string, object> properties = new Dictionary<string, object>();
		public Collection Collection { get; internal set; }
		public int Index { get { return Collection == null ? -1 : Collection.IndexOf(this); } }
		protected object GetObjectProperty(string name, object defaultValue) {
			object value;
			return properties.TryGetValue(name, out value) ? value : defaultValue;
		}
		protected void SetObjectProperty(string name, object defaultValue, object value) {
			if(Equals(value, defaultValue)) properties.Remove(name);
			else properties[name] = value;
		}
		protected string GetStringProperty(string name, string defaultValue) { return (string)GetObjectProperty(name, defaultValue); }
		protected void SetStringProperty(string name, string defaultValue, string value) { SetObjectProperty(name, defaultValue, value); }
		protected object GetEnumProperty(string name, object defaultValue) { return GetObjectProperty(name, defaultValue); }
		protected void SetEnumProperty(string name, object defaultValue, object value) { SetObjectProperty(name, defaultValue, value); }
		// Settings of derived items are copied by the derived Assign.
		public virtual void Assign(CollectionItem source) { }
		public void LayoutChanged() { if(Collection != null && Collection.Owner != null) Collection.Owner.LayoutChanged(); }
	}
	public class Collection : CollectionBase {
		public Collection() { }
		public Collection(IWebControlObject owner) { Owner = owner; }
		public IWebControlObject Owner { get; private set; }
		public CollectionItem this[int index] { get { return GetItem(index); } }
		public void Add(CollectionItem item) { List.Add(item); }
		public int IndexOf(CollectionItem item) { return List.IndexOf(item); }
		protected CollectionItem GetItem(int index) { return (CollectionItem)List[index]; }
		protected virtual Type GetKnownType() { return typeof(CollectionItem); }
		protected virtual void OnChanged() { }
		protected override void OnValidate(object value) {
			if(!GetKnownType().IsInstanceOfType(value)) throw new ArgumentException("Item must be a " + GetKnownType().Name, "value");
		}
		protected override void OnInsertComplete(int index, object value) { ((CollectionItem)value).Collection = this; OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { ((CollectionItem)value).Collection = null; OnChanged(); }
		protected override void OnClear() { foreach(CollectionItem item in List) item.Collection = null; }
		protected override void OnClearComplete() { OnChanged(); }
	}
}
namespace DevExpress.Web.ASPxEditors {
	using DevExpress.Web.ASPxClasses;
	public class ListEditItem : CollectionItem {
		public string Text { get; set; }
		public object Value { get; set; }
	}
	public class ListEditItemCollection : Collection {
		public ListEditItemCollection(IWebControlObject owner) : base(owner) { }
		protected override Type GetKnownType() { return typeof(ListEditItem); }
		// An item added by text alone sends its text as its value.
		public ListEditItem Add(string text) { return Add(text, text); }
		public ListEditItem Add(string text, object value) {
			ListEditItem item = new ListEditItem { Text = text, Value = value };
			Add(item);
			return item;
		}
	}
}
