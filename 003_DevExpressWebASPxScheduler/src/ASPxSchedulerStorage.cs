/*
 * Web variants of the scheduler storage classes. ASPxSchedulerStorage keeps its owning control and
 * overrides the base factory methods. As a result, its appointment and resource storages, reminder
 * engine, mapping infos, data manager and custom field collections are ASPx-typed objects, which
 * the typed properties expose by casting the base Inner members. The appointment mapping info adds
 * an Id mapping on top of the base ones, wiring it through the member dictionary, the required
 * names, the default and current member hashes and mapping creation. The appointment storage uses
 * that same Id member as the data controller's key field, and most remaining overrides only
 * forward to the base to attach designer, persistence and serialization attributes.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using DevExpress.XtraScheduler;
using DevExpress.Web.ASPxScheduler.Internal;
using System.Web.UI;
using DevExpress.Utils;
using DevExpress.XtraScheduler.Data;
using DevExpress.XtraScheduler.Data.Helpers;
using DevExpress.Utils.Serializing;
using DevExpress.XtraScheduler.Native;
using DevExpress.Web.ASPxScheduler.Internal.CustomFields;
using DevExpress.XtraScheduler.Services;
using DevExpress.XtraScheduler.UI;

namespace DevExpress.Web.ASPxScheduler {
	#region ASPxSchedulerStorage
	[ToolboxItem(false)]
	public class ASPxSchedulerStorage : SchedulerStorageBase {
		/// <summary>
		/// Owning control, set once in the constructor and read through the internal Control
		/// property.
		/// </summary>
		ASPxScheduler control;
		/// <summary>
		/// Requires an owning control: a null argument is handed to
		/// Exceptions.ThrowArgumentNullException before the field is set.
		/// </summary>
		public ASPxSchedulerStorage(ASPxScheduler control) {
			if (control == null)
				Exceptions.ThrowArgumentNullException("control");
			this.control = control;
		}
		#region Properties
		/// <summary>
		/// The getter casts InnerAppointments, so it works only while that object is an
		/// ASPxAppointmentStorage, as CreateAppointmentStorage builds; any other type makes it
		/// throw InvalidCastException. The attributes have markup persist the storage as an inner
		/// element whose contents are serialized.
		/// </summary>
		[Category("Data"), Description("Gets a storage object that contains appointment related information."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), NotifyParentProperty(true), PersistenceMode(PersistenceMode.InnerProperty)]
		public ASPxAppointmentStorage Appointments { get { return (ASPxAppointmentStorage)InnerAppointments; } }
		/// <summary>
		/// Same cast rule as Appointments: it holds while InnerResources is the ASPxResourceStorage
		/// that CreateResourceStorage builds.
		/// </summary>
		[Description("Gets the object which manages resources for appointments."), PersistenceMode(PersistenceMode.InnerProperty), NotifyParentProperty(true), Category("Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ASPxResourceStorage Resources { get { return (ASPxResourceStorage)InnerResources; } }
		internal ASPxScheduler Control { get { return control; } }
		#endregion
		/// <summary>
		/// The new appointment storage receives this object as its parent through its base
		/// constructor; CreateResourceStorage does the same for resources.
		/// </summary>
		protected internal override AppointmentStorageBase CreateAppointmentStorage() {
			return new ASPxAppointmentStorage(this);
		}
		protected internal override ResourceStorageBase CreateResourceStorage() {
			return new ASPxResourceStorage(this);
		}
		/// <summary>
		/// Supplies the web reminder engine in place of the base one.
		/// </summary>
		protected internal override ReminderEngine CreateRemindersEngine() {
			return new Internal.ASPxReminderEngine();
		}
		/// <summary>
		/// Both id methods defer to AppointmentIdHelper and are virtual, so a subclass that
		/// overrides one should keep the other consistent with it.
		/// </summary>
		public virtual void SetAppointmentId(Appointment apt, object id) {
			AppointmentIdHelper.SetAppointmentId(apt, id);
		}
		public virtual object GetAppointmentId(Appointment apt) {
			return AppointmentIdHelper.GetAppointmentId(apt);
		}
	}
	#endregion
	[
	Editor("DevExpress.Web.ASPxScheduler.Design.ASPxAppointmentStorageTypeEditor,DevExpress.Web.ASPxScheduler.v8.2.Design", typeof(System.Drawing.Design.UITypeEditor))
	]
	#region ASPxAppointmentStorage
	public class ASPxAppointmentStorage : AppointmentStorageBase {
		public ASPxAppointmentStorage(ASPxSchedulerStorage storage)
			: base(storage) {
		}
		#region Properties
		/// <summary>
		/// Casts InnerMappings, which holds while CreateMappingInfo returns an
		/// ASPxAppointmentMappingInfo.
		/// </summary>
		[Category("Data"), Description("Provides access to the object containing a set of appointment's properties mappings."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), NotifyParentProperty(true), PersistenceMode(PersistenceMode.InnerProperty)]
		public ASPxAppointmentMappingInfo Mappings { get { return (ASPxAppointmentMappingInfo)InnerMappings; } }
		/// <summary>
		/// DataSource and DataMember only forward to the base; the overrides hide them from the
		/// property grid, code completion and designer serialization.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
		public override object DataSource { get { return base.DataSource; } set { base.DataSource = value; } }
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string DataMember { get { return base.DataMember; } set { base.DataMember = value; } }
		/// <summary>
		/// Casts InnerCustomFieldMappings to the collection type CreateCustomMappingsCollection
		/// builds; XtraSerializableProperty marks it for serialization as a collection.
		/// </summary>
		[Category("Data"), Description("Provides access to the collection of  mappings of the appointment's custom properties."), XtraSerializableProperty(XtraSerializationVisibility.Collection, true, false, true), PersistenceMode(PersistenceMode.InnerProperty), NotifyParentProperty(true), AutoFormatDisable, DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ASPxAppointmentCustomFieldMappingCollection CustomFieldMappings { get { return (ASPxAppointmentCustomFieldMappingCollection)InnerCustomFieldMappings; } }
		#endregion
		protected internal override MappingInfoBase CreateMappingInfo() {
			return new ASPxAppointmentMappingInfo();
		}
		/// <summary>
		/// Supplies the web data manager; UpdateKeyFieldName casts it to DataManager to reach its
		/// DataController.
		/// </summary>
		protected internal override DataManager CreateDataManager() {
			return new ASPxAppointmentDataManager();
		}
		/// <summary>
		/// Keys the data controller on the field mapped to appointment ids: if
		/// Mappings.AppointmentId is "EventKey", KeyFieldName becomes "EventKey". The value is
		/// copied when this runs, so a later change to the Id mapping takes effect only on the next
		/// call.
		/// </summary>
		protected internal override void UpdateKeyFieldName() {
			((DataManager)DataManager).DataController.KeyFieldName = Mappings.AppointmentId;
		}
		protected internal override CustomFieldMappingCollectionBase CreateCustomMappingsCollection() {
			return new ASPxAppointmentCustomFieldMappingCollection();
		}
	}
	#endregion
	[
	Editor("DevExpress.Web.ASPxScheduler.Design.ASPxResourceStorageTypeEditor,DevExpress.Web.ASPxScheduler.v8.2.Design", typeof(System.Drawing.Design.UITypeEditor))
	]
	#region ASPxResourceStorage
	public class ASPxResourceStorage : ResourceStorageBase {
		public ASPxResourceStorage(ASPxSchedulerStorage storage)
			: base(storage) {
		}
		#region Properties
		/// <summary>
		/// Same cast rule as the appointment Mappings, tied to CreateMappingInfo below.
		/// </summary>
		[Category("Data"), Description("Provides access to the object containing a set of resource's properties mappings."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), NotifyParentProperty(true), PersistenceMode(PersistenceMode.InnerProperty)]
		public ASPxResourceMappingInfo Mappings { get { return (ASPxResourceMappingInfo)InnerMappings; } }
		/// <summary>
		/// Forwarding overrides that only hide DataSource and DataMember from designers, code
		/// completion and serialization.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public override object DataSource { get { return base.DataSource; } set { base.DataSource = value; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string DataMember { get { return base.DataMember; } set { base.DataMember = value; } }
		[Category("Data"), Description("Provides access to the collection of  mappings of the resource's custom properties."), XtraSerializableProperty(XtraSerializationVisibility.Collection, true, false, true), PersistenceMode(PersistenceMode.InnerProperty), NotifyParentProperty(true), AutoFormatDisable, DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ASPxResourceCustomFieldMappingCollection CustomFieldMappings { get { return (ASPxResourceCustomFieldMappingCollection)InnerCustomFieldMappings; } }
		#endregion
		/// <summary>
		/// The resource storage overrides only the mapping and custom mapping factories; its data
		/// manager and key field stay as the base defines them.
		/// </summary>
		protected internal override MappingInfoBase CreateMappingInfo() {
			return new ASPxResourceMappingInfo();
		}
		protected internal override CustomFieldMappingCollectionBase CreateCustomMappingsCollection() {
			return new ASPxResourceCustomFieldMappingCollection();
		}
	}
	#endregion
	#region ASPxAppointmentCustomFieldMappingCollection
	/// <summary>
	/// Typed collection of appointment custom field mappings: the new indexers hide the base ones
	/// and cast what the base returns, so an item of another mapping type added through the base
	/// throws InvalidCastException when read here.
	/// </summary>
	public class ASPxAppointmentCustomFieldMappingCollection : AppointmentCustomFieldMappingCollection {
		public new ASPxAppointmentCustomFieldMapping this[int index] { get { return (ASPxAppointmentCustomFieldMapping)base[index]; } }
		public new ASPxAppointmentCustomFieldMapping this[string name] { get { return (ASPxAppointmentCustomFieldMapping)base[name]; } }
		/// <summary>
		/// Typed overload that accepts only the ASPx mapping type and returns whatever base.Add
		/// returns.
		/// </summary>
		public int Add(ASPxAppointmentCustomFieldMapping mapping) {
			return base.Add(mapping);
		}
	}
	#endregion
	#region ASPxResourceCustomFieldMappingCollection
	/// <summary>
	/// Resource counterpart of the appointment collection, with the same hiding indexers and the
	/// same cast rule.
	/// </summary>
	public class ASPxResourceCustomFieldMappingCollection : ResourceCustomFieldMappingCollection {
		public new ASPxResourceCustomFieldMapping this[int index] { get { return (ASPxResourceCustomFieldMapping)base[index]; } }
		public new ASPxResourceCustomFieldMapping this[string name] { get { return (ASPxResourceCustomFieldMapping)base[name]; } }
		public int Add(ASPxResourceCustomFieldMapping mapping) {
			return base.Add(mapping);
		}
	}
	#endregion
	#region ASPxAppointmentCustomFieldMapping
	/// <summary>
	/// Appointment custom field mapping whose constructors pass straight to the base; the protected
	/// one also fixes the value type for subclasses.
	/// </summary>
	public class ASPxAppointmentCustomFieldMapping : AppointmentCustomFieldMapping {
		public ASPxAppointmentCustomFieldMapping() { }
		public ASPxAppointmentCustomFieldMapping(string name, string member) : base(name, member) { }
		protected ASPxAppointmentCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
		#region Properties
		/// <summary>
		/// Member only forwards to the base; the override attaches a converter named by string, so
		/// its type is resolved only when a designer asks for it.
		/// </summary>
		[DefaultValue(""), Description("Gets or sets the name of the member in a datasource which should be mapped to a specific property."), NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design")]
		public override string Member { get { return base.Member; } set { base.Member = value; } }
		#endregion
	}
	#endregion
	#region ASPxResourceCustomFieldMapping
	/// <summary>
	/// Resource counterpart of the appointment custom field mapping, differing only in the
	/// converter attached to Member.
	/// </summary>
	public class ASPxResourceCustomFieldMapping : ResourceCustomFieldMapping {
		public ASPxResourceCustomFieldMapping() { }
		public ASPxResourceCustomFieldMapping(string name, string member) : base(name, member) { }
		protected ASPxResourceCustomFieldMapping(string name, string member, FieldValueType valueType) : base(name, member, valueType) { }
		#region Properties
		[DefaultValue(""), Description("Gets or sets the name of the member in a datasource which should be mapped to a specific property."), NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerResourceDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design")]
		public override string Member { get { return base.Member; } set { base.Member = value; } }
		#endregion
	}
	#endregion
	[
	Editor("DevExpress.Web.ASPxScheduler.Design.ASPxAppointmentMappingInfoTypeEditor,DevExpress.Web.ASPxScheduler.v8.2.Design", typeof(System.Drawing.Design.UITypeEditor))
	]
	#region ASPxAppointmentMappingInfo
	public class ASPxAppointmentMappingInfo : AppointmentMappingInfo {
		#region Properties
		/// <summary>
		/// Stores the member under the key "Id", the same key PopuplateMemberDictionary adds,
		/// GetRequiredMappingNames lists and CreateDefaultMemberHash uses as the default field
		/// name; renaming it in one place alone would split them.
		/// </summary>
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field, to which an appointment's unique identifier is bound. ")]
		public virtual string AppointmentId { get { return GetMappingMember("Id"); } set { SetMappingMember("Id", value); } }
		/// <summary>
		/// This and the following overrides, down to Type, change no behavior: each forwards to the
		/// base and re-declares the mapping with the attributes that designers and markup
		/// persistence read.
		/// </summary>
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field which an appointment's Appointment.AllDay property is bound to.")]
		public override string AllDay { get { return base.AllDay; } set { base.AllDay = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.StatusId property is bound.")]
		public override string Status { get { return base.Status; } set { base.Status = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.LabelId property is bound.")]
		public override string Label { get { return base.Label; } set { base.Label = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Description property is bound. ")]
		public override string Description { get { return base.Description; } set { base.Description = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.End property is bound. ")]
		public override string End { get { return base.End; } set { base.End = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Location property is bound. ")]
		public override string Location { get { return base.Location; } set { base.Location = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.RecurrenceInfo property is bound.")]
		public override string RecurrenceInfo { get { return base.RecurrenceInfo; } set { base.RecurrenceInfo = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Reminder property is bound.")]
		public override string ReminderInfo { get { return base.ReminderInfo; } set { base.ReminderInfo = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.ResourceId property is bound.")]
		public override string ResourceId { get { return base.ResourceId; } set { base.ResourceId = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Start property is bound.")]
		public override string Start { get { return base.Start; } set { base.Start = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Subject property is bound. ")]
		public override string Subject { get { return base.Subject; } set { base.Subject = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerAppointmentDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.Type property is bound.")]
		public override string Type { get { return base.Type; } set { base.Type = value; } }
		#endregion
		/// <summary>
		/// Lets the base fill its entries first, then adds one for "Id" with an empty member, so
		/// the dictionary also carries the key that AppointmentId reads and writes.
		/// </summary>
		protected internal override void PopuplateMemberDictionary() {
			base.PopuplateMemberDictionary();
			MemberDictionary.Add("Id", string.Empty);
		}
		/// <summary>
		/// Only the Id type gets the added AppointmentIdMapping; every other type is built by the
		/// base.
		/// </summary>
		protected internal override MappingBase CreateMapping(AppointmentMappingType type) {
			if (type == AppointmentMappingType.Id)
				return new AppointmentIdMapping();
			return base.CreateMapping(type);
		}
		/// <summary>
		/// Copies the base names and appends "Id": a base result of n names becomes n + 1 names
		/// with "Id" last, making the id mapping required as well.
		/// </summary>
		public override string[] GetRequiredMappingNames() {
			List<string> result = new List<string>();
			result.AddRange(base.GetRequiredMappingNames());
			result.Add("Id");
			return result.ToArray();
		}
		/// <summary>
		/// Maps the Id type to a field literally named "Id"; the Hashtable indexer adds the entry
		/// or replaces one the base already set.
		/// </summary>
		protected internal override System.Collections.Hashtable CreateDefaultMemberHash() {
			Hashtable defaultMemberHash = base.CreateDefaultMemberHash();
			defaultMemberHash[AppointmentMappingType.Id] = "Id";
			return defaultMemberHash;
		}
		/// <summary>
		/// Unlike the default hash, this one maps the Id type to the member currently set through
		/// AppointmentId.
		/// </summary>
		protected internal override System.Collections.Hashtable CreateMemberHash() {
			Hashtable memberHash = base.CreateMemberHash();
			memberHash[AppointmentMappingType.Id] = AppointmentId;
			return memberHash;
		}
		/// <summary>
		/// Adds the base mappings first, then the Id mapping from the member hash, passing
		/// ignoreEmptyMember on so the Id mapping follows the same empty-member rule as the rest. A
		/// hash without the Id key yields null from the Hashtable, and AddAppointmentMapping then
		/// receives that null.
		/// </summary>
		protected internal override void AddMappingsCore(MappingCollection mappings, Hashtable memberHash, bool ignoreEmptyMember) {
			base.AddMappingsCore(mappings, memberHash, ignoreEmptyMember);
			AddAppointmentMapping(mappings, AppointmentMappingType.Id, memberHash[AppointmentMappingType.Id], ignoreEmptyMember);
		}
		/// <summary>
		/// Supplies the web token infos in place of the base ones.
		/// </summary>
		protected internal override MappingsTokenInfos GetMappingsTokenInfos() {
			return new ASPxAppointmentMappingsTokenInfos();
		}
	}
	#endregion
	[
	Editor("DevExpress.Web.ASPxScheduler.Design.ASPxResourceMappingInfoTypeEditor,DevExpress.Web.ASPxScheduler.v8.2.Design", typeof(System.Drawing.Design.UITypeEditor))
	]
	#region ASPxResourceMappingInfo
	public class ASPxResourceMappingInfo : ResourceMappingInfo {
		#region Properties
		/// <summary>
		/// ResourceId is an alias of Id: both read and write the same base value.
		/// </summary>
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerResourceDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which an appointment's Appointment.ResourceId property is bound.")]
		public virtual string ResourceId { get { return Id; } set { Id = value; } }
		/// <summary>
		/// Id stays in effect but is hidden from the property grid, code completion and designer
		/// serialization, so designers and markup see this mapping only under ResourceId.
		/// </summary>
		[DefaultValue(""), TypeConverter("DevExpress.XtraScheduler.Design.ColumnNameConverter,DevExpress.XtraScheduler.v8.2.Design"), AutoFormatDisable, NotifyParentProperty(true), Localizable(false), EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Id { get { return base.Id; } set { base.Id = value; } }
		/// <summary>
		/// Caption, Color and Image only forward to the base to attach the resource schema
		/// converter and persistence attributes.
		/// </summary>
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerResourceDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field which a resource's Resource.Caption property is bound to.")]
		public override string Caption { get { return base.Caption; } set { base.Caption = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerResourceDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which a resource's Resource.Color property is bound. ")]
		public override string Color { get { return base.Color; } set { base.Color = value; } }
		[Localizable(false), DefaultValue(""), AutoFormatDisable, NotifyParentProperty(true), TypeConverter("DevExpress.Web.ASPxScheduler.Design.ASPxSchedulerResourceDataSourceViewSchemaConverter, DevExpress.Web.ASPxScheduler.v8.2.Design"), Description("Gets or sets the data field to which a resource's Resource.Image property is bound. ")]
		public override string Image { get { return base.Image; } set { base.Image = value; } }
		#endregion
	}
	#endregion
}
