// Stands in for the DevExpress utility types that fragment 003 names: argument exceptions, the
// auto-format and serialization attributes, and the property snapshot, diff and compressed Base64
// serializer that the control state manager keeps settings with.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using DevExpress.Utils.Serializing;

namespace DevExpress.Utils {
	public static class Exceptions {
		public static void ThrowArgumentNullException(string paramName) { throw new ArgumentNullException(paramName); }
	}
	[AttributeUsage(AttributeTargets.All)]
	public sealed class AutoFormatDisableAttribute : Attribute { }
	public class OptionsLayoutBase {
		public static OptionsLayoutBase FullLayout { get { return new OptionsLayoutBase(); } }
	}
}
namespace DevExpress.Utils.Serializing {
	public enum XtraSerializationVisibility { Collection }
	[AttributeUsage(AttributeTargets.Property)]
	public sealed class XtraSerializablePropertyAttribute : Attribute {
		/// <summary>
		/// The visibility and options are dropped in this stub, unlike the DevExpress attribute,
		/// which keeps the visibility so the serializer can read it back.
		/// </summary>
		public XtraSerializablePropertyAttribute(XtraSerializationVisibility visibility, params bool[] options) { }
	}
	// Property name to invariant string value.
	public interface IXtraPropertyCollection : IDictionary<string, string> { }
	public class XtraPropertyCollection : Dictionary<string, string>, IXtraPropertyCollection { }
	public class CompressedBase64XtraSerializer {
		public string Serialize(IXtraPropertyCollection items) {
			MemoryStream stream = new MemoryStream();
			using(BinaryWriter writer = new BinaryWriter(new DeflateStream(stream, CompressionMode.Compress))) {
				writer.Write(items.Count);
				foreach(KeyValuePair<string, string> item in items) { writer.Write(item.Key); writer.Write(item.Value ?? string.Empty); }
			}
			return Convert.ToBase64String(stream.ToArray());
		}
		public void Deserialize(object obj, string data) {
			PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(obj);
			using(BinaryReader reader = new BinaryReader(new DeflateStream(new MemoryStream(Convert.FromBase64String(data)), CompressionMode.Decompress))) {
				for(int n = reader.ReadInt32(); n > 0; n--) {
					PropertyDescriptor property = properties[reader.ReadString()];
					string value = reader.ReadString();
					if(property != null && !property.IsReadOnly) property.SetValue(obj, property.Converter.ConvertFromInvariantString(value));
				}
			}
		}
	}
}
namespace DevExpress.Utils.Serializing.Helpers {
	public class SnapshotSerializeHelper {
		// Takes every public read-write property whose value converts to and from a string.
		public IXtraPropertyCollection SerializeObject(object obj, OptionsLayoutBase options) {
			XtraPropertyCollection result = new XtraPropertyCollection();
			foreach(PropertyDescriptor p in TypeDescriptor.GetProperties(obj)) {
				if(p.IsReadOnly || p.SerializationVisibility == DesignerSerializationVisibility.Hidden) continue;
				if(!p.Converter.CanConvertTo(typeof(string)) || !p.Converter.CanConvertFrom(typeof(string))) continue;
				result[p.Name] = p.Converter.ConvertToInvariantString(p.GetValue(obj));
			}
			return result;
		}
	}
	public static class SerializationDiffCalculator {
		public static IXtraPropertyCollection CalculateDiffCore(IXtraPropertyCollection first, IXtraPropertyCollection current) {
			XtraPropertyCollection diff = new XtraPropertyCollection();
			foreach(KeyValuePair<string, string> item in current) {
				string old;
				if(!first.TryGetValue(item.Key, out old) || old != item.Value) diff[item.Key] = item.Value;
			}
			return diff;
		}
	}
}
