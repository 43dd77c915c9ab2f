// Stands in for the DevExpress scheduler types that fragment 003 names: the scheduler control, the
// storage bases it overrides (appointments, resources, reminders, data manager), mapping info and
// custom field mappings, and the web types the storage creates.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Web.UI.WebControls;
using DevExpress.XtraScheduler.Data;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler.Data.Helpers { }
namespace DevExpress.XtraScheduler.Services { }
namespace DevExpress.XtraScheduler.UI { }
namespace DevExpress.Web.ASPxScheduler.Internal.CustomFields { }
namespace DevExpress.Web.ASPxClasses { public class StateManager { } }

namespace DevExpress.Web.ASPxScheduler {
	/// <summary>
	/// This stub is an empty WebControl that renders no views or appointments, unlike DevExpress's
	/// ASPxScheduler.
	/// </summary>
	public class ASPxScheduler : WebControl { }
}
namespace DevExpress.Web.ASPxScheduler.Internal {
	public class ASPxReminderEngine : DevExpress.XtraScheduler.ReminderEngine { }
	public class ASPxAppointmentDataManager : DataManager { }
	public class AppointmentIdMapping : DevExpress.XtraScheduler.MappingBase { }
	public class ASPxAppointmentMappingsTokenInfos : MappingsTokenInfos { public ASPxAppointmentMappingsTokenInfos() { Add("Id"); } }
}
namespace DevExpress.XtraScheduler.Data {
	public class DataController { public string KeyFieldName { get; set; } }
	public class DataManager { public DataController DataController { get; } = new DataController(); }
}
namespace DevExpress.XtraScheduler.Native {
	public static class AppointmentIdHelper {
		public static void SetAppointmentId(Appointment apt, object id) { apt.Id = id; }
		public static object GetAppointmentId(Appointment apt) { return apt.Id; }
	}
	// Names of the mapped members that appointment tokens can refer to.
	public class MappingsTokenInfos : List<string> {
		public MappingsTokenInfos() { AddRange(AppointmentMappingInfo.MemberNames); }
	}
}
namespace DevExpress.XtraScheduler {
	public class Appointment { public object Id { get; internal set; } }
	public class ReminderEngine { }
	public enum AppointmentMappingType { AllDay, Description, End, Label, Location, RecurrenceInfo, ReminderInfo, ResourceId, Start, Status, Subject, Type, Id }
	public enum FieldValueType { Object }
	public class MappingBase {
		public string Member { get; set; }
	}
	public class MappingCollection : List<MappingBase> { }

	public abstract class SchedulerStorageBase {
		AppointmentStorageBase appointments;
		ResourceStorageBase resources;
		protected internal AppointmentStorageBase InnerAppointments { get { return appointments ?? (appointments = CreateAppointmentStorage()); } }
		protected internal ResourceStorageBase InnerResources { get { return resources ?? (resources = CreateResourceStorage()); } }
		protected internal abstract AppointmentStorageBase CreateAppointmentStorage();
		protected internal abstract ResourceStorageBase CreateResourceStorage();
		protected internal virtual ReminderEngine CreateRemindersEngine() { return new ReminderEngine(); }
	}
	public abstract class ObjectStorageBase {
		MappingInfoBase mappings;
		CustomFieldMappingCollectionBase customFieldMappings;
		public virtual object DataSource { get; set; }
		public virtual string DataMember { get; set; }
		protected internal MappingInfoBase InnerMappings {
			get {
				if(mappings == null) {
					mappings = CreateMappingInfo();
					mappings.Changed += delegate { OnMappingsChanged(); };
				}
				return mappings;
			}
		}
		protected internal CustomFieldMappingCollectionBase InnerCustomFieldMappings { get { return customFieldMappings ?? (customFieldMappings = CreateCustomMappingsCollection()); } }
		protected internal abstract MappingInfoBase CreateMappingInfo();
		protected internal abstract CustomFieldMappingCollectionBase CreateCustomMappingsCollection();
		protected virtual void OnMappingsChanged() { }
	}
	public abstract class AppointmentStorageBase : ObjectStorageBase {
		DataManager dataManager;
		protected AppointmentStorageBase(SchedulerStorageBase storage) { }
		public object DataManager { get { return dataManager ?? (dataManager = CreateDataManager()); } }
		protected internal virtual DataManager CreateDataManager() { return new DataManager(); }
		// Rows are keyed by the column the mappings name, so a mapping change re-keys the data.
		protected internal virtual void UpdateKeyFieldName() { }
		protected override void OnMappingsChanged() { UpdateKeyFieldName(); }
	}
	public abstract class ResourceStorageBase : ObjectStorageBase {
		protected ResourceStorageBase(SchedulerStorageBase storage) { }
	}

	// Maps object properties (by name) to data source members; a name must be known before it is set.
	public abstract class MappingInfoBase {
		Dictionary<string, string> members;
		public event EventHandler Changed;
		protected internal Dictionary<string, string> MemberDictionary {
			get {
				if(members == null) {
					members = new Dictionary<string, string>();
					PopuplateMemberDictionary();
				}
				return members;
			}
		}
		protected internal virtual void PopuplateMemberDictionary() { }
		public string GetMappingMember(string name) { return MemberDictionary[name]; }
		public void SetMappingMember(string name, string member) {
			if(!MemberDictionary.ContainsKey(name))
				throw new ArgumentException("Unknown mapping: " + name, "name");
			if(MemberDictionary[name] == (member ?? string.Empty)) return;
			MemberDictionary[name] = member ?? string.Empty;
			if(Changed != null) Changed(this, EventArgs.Empty);
		}
		public virtual string[] GetRequiredMappingNames() { return new string[0]; }
	}
	public class AppointmentMappingInfo : MappingInfoBase {
		internal static readonly string[] MemberNames = { "AllDay", "Description", "End", "Label", "Location", "RecurrenceInfo", "ReminderInfo", "ResourceId", "Start", "Status", "Subject", "Type" };
		public virtual string AllDay { get { return GetMappingMember("AllDay"); } set { SetMappingMember("AllDay", value); } }
		public virtual string Description { get { return GetMappingMember("Description"); } set { SetMappingMember("Description", value); } }
		public virtual string End { get { return GetMappingMember("End"); } set { SetMappingMember("End", value); } }
		public virtual string Label { get { return GetMappingMember("Label"); } set { SetMappingMember("Label", value); } }
		public virtual string Location { get { return GetMappingMember("Location"); } set { SetMappingMember("Location", value); } }
		public virtual string RecurrenceInfo { get { return GetMappingMember("RecurrenceInfo"); } set { SetMappingMember("RecurrenceInfo", value); } }
		public virtual string ReminderInfo { get { return GetMappingMember("ReminderInfo"); } set { SetMappingMember("ReminderInfo", value); } }
		public virtual string ResourceId { get { return GetMappingMember("ResourceId"); } set { SetMappingMember("ResourceId", value); } }
		public virtual string Start { get { return GetMappingMember("Start"); } set { SetMappingMember("Start", value); } }
		public virtual string Status { get { return GetMappingMember("Status"); } set { SetMappingMember("Status", value); } }
		public virtual string Subject { get { return GetMappingMember("Subject"); } set { SetMappingMember("Subject", value); } }
		public virtual string Type { get { return GetMappingMember("Type"); } set { SetMappingMember("Type", value); } }
		protected internal override void PopuplateMemberDictionary() {
			foreach(string name in MemberNames) MemberDictionary.Add(name, string.Empty);
		}
		public override string[] GetRequiredMappingNames() { return new string[] { "Start", "End" }; }
		protected internal virtual MappingBase CreateMapping(AppointmentMappingType type) { return new MappingBase(); }
		// Default source column of each member is the member's own name.
		protected internal virtual Hashtable CreateDefaultMemberHash() {
			Hashtable hash = new Hashtable();
			foreach(string name in MemberNames) hash[Enum.Parse(typeof(AppointmentMappingType), name)] = name;
			return hash;
		}
		protected internal virtual Hashtable CreateMemberHash() {
			Hashtable hash = new Hashtable();
			foreach(string name in MemberNames) hash[Enum.Parse(typeof(AppointmentMappingType), name)] = GetMappingMember(name);
			return hash;
		}
		protected internal virtual void AddMappingsCore(MappingCollection mappings, Hashtable memberHash, bool ignoreEmptyMember) {
			foreach(string name in MemberNames) {
				AppointmentMappingType type = (AppointmentMappingType)Enum.Parse(typeof(AppointmentMappingType), name);
				AddAppointmentMapping(mappings, type, memberHash[type], ignoreEmptyMember);
			}
		}
		protected void AddAppointmentMapping(MappingCollection mappings, AppointmentMappingType type, object member, bool ignoreEmptyMember) {
			string name = member as string;
			if(ignoreEmptyMember && string.IsNullOrEmpty(name)) return;
			MappingBase mapping = CreateMapping(type);
			mapping.Member = name;
			mappings.Add(mapping);
		}
		protected internal virtual MappingsTokenInfos GetMappingsTokenInfos() { return new MappingsTokenInfos(); }
	}
	public class ResourceMappingInfo : MappingInfoBase {
		public virtual string Id { get { return GetMappingMember("Id"); } set { SetMappingMember("Id", value); } }
		public virtual string Caption { get { return GetMappingMember("Caption"); } set { SetMappingMember("Caption", value); } }
		public virtual string Color { get { return GetMappingMember("Color"); } set { SetMappingMember("Color", value); } }
		public virtual string Image { get { return GetMappingMember("Image"); } set { SetMappingMember("Image", value); } }
		protected internal override void PopuplateMemberDictionary() {
			foreach(string name in new string[] { "Id", "Caption", "Color", "Image" }) MemberDictionary.Add(name, string.Empty);
		}
	}

	public abstract class CustomFieldMappingBase {
		protected CustomFieldMappingBase() : this(string.Empty, string.Empty, FieldValueType.Object) { }
		protected CustomFieldMappingBase(string name, string member, FieldValueType valueType) { Name = name; Member = member; }
		public string Name { get; set; }
		public virtual string Member { get; set; }
	}
	public class AppointmentCustomFieldMapping : CustomFieldMappingBase {
		public AppointmentCustomFieldMapping() { }
		public AppointmentCustomFieldMapping(string name, string member) : base(name, member, FieldValueType.Object) { }
		public AppointmentCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
	}
	public class ResourceCustomFieldMapping : CustomFieldMappingBase {
		public ResourceCustomFieldMapping() { }
		public ResourceCustomFieldMapping(string name, string member) : base(name, member, FieldValueType.Object) { }
		public ResourceCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
	}
	public abstract class CustomFieldMappingCollectionBase : Collection<CustomFieldMappingBase> { }
	public class CustomFieldMappingCollectionBase<T> : CustomFieldMappingCollectionBase where T : CustomFieldMappingBase {
		public new T this[int index] { get { return (T)base[index]; } }
		public T this[string name] { get { foreach(CustomFieldMappingBase m in this) if(m.Name == name) return (T)m; return null; } }
		public int Add(T mapping) { base.Add(mapping); return Count - 1; }
	}
	public class AppointmentCustomFieldMappingCollection : CustomFieldMappingCollectionBase<AppointmentCustomFieldMapping> { }
	public class ResourceCustomFieldMappingCollection : CustomFieldMappingCollectionBase<ResourceCustomFieldMapping> { }
}
