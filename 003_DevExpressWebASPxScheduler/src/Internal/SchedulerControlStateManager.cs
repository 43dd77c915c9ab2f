/*
 * Tracks how the scheduler control's layout changes from a baseline. CreateInitialSnapShot records
 * a full-layout snapshot once, and CreateStateDiff snapshots again and serializes only the
 * differences as a compressed Base64 string. ApplyStateDiff deserializes such a string back onto
 * the control, and CreateStateDiff returns null until the baseline exists.
 */
using DevExpress.Web.ASPxClasses;
using DevExpress.Utils.Serializing;
using DevExpress.Utils.Serializing.Helpers;
using DevExpress.Utils;
using DevExpress.XtraScheduler.Native;
using DevExpress.Web.ASPxScheduler.Internal.CustomFields;
using DevExpress.XtraScheduler;

namespace DevExpress.Web.ASPxScheduler.Internal {
	#region SchedulerControlStateManager
	public class SchedulerControlStateManager : StateManager {
		IXtraPropertyCollection firstSnapShot;
		ASPxScheduler control;
		
		public SchedulerControlStateManager(ASPxScheduler control) {
			if (control == null)
				Exceptions.ThrowArgumentNullException("control");
			this.control = control;
		}

		#region Properties
		internal ASPxScheduler Control { get { return control; } }
		internal IXtraPropertyCollection FirstSnapShot { get { return firstSnapShot; } }
		#endregion
		protected internal virtual IXtraPropertyCollection CreateSnapShot() {
			SnapshotSerializeHelper helper = new SnapshotSerializeHelper();
			return helper.SerializeObject(Control, OptionsLayoutBase.FullLayout);
		}
		/// <summary>
		/// Only the first call records the baseline; later calls keep it.
		/// </summary>
		protected internal virtual void CreateInitialSnapShot() { 
			if (this.firstSnapShot == null)
				this.firstSnapShot = CreateSnapShot();
		}
		/// <summary>
		/// Null means there is no baseline, no difference, or an empty serialized result.
		/// </summary>
		protected internal virtual string CreateStateDiff() {
			if (this.firstSnapShot == null)
				return null;
			IXtraPropertyCollection currentSnapShot = CreateSnapShot();
			IXtraPropertyCollection items = SerializationDiffCalculator.CalculateDiffCore(this.firstSnapShot, currentSnapShot);
			if (items.Count > 0) {
				CompressedBase64XtraSerializer serializer = new CompressedBase64XtraSerializer();
				string res = serializer.Serialize(items);
				if (!string.IsNullOrEmpty(res))
					return res;
			}
			return null;
		}
		/// <summary>
		/// Null or empty input leaves the control untouched.
		/// </summary>
		protected internal virtual void ApplyStateDiff(string stateDiff) {
			if (!string.IsNullOrEmpty(stateDiff)) {
				CompressedBase64XtraSerializer serializer = new CompressedBase64XtraSerializer();
				serializer.Deserialize(Control, stateDiff);
			}
		}
	}
	#endregion
}
