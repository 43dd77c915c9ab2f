/*
 * Tests two parts of the scheduler storage. Setting the appointment id mapping should become the
 * key field name of the appointments data controller, and "Id" should come last among the required
 * mapping names. Building the storage without a control should throw ArgumentNullException naming
 * "control".
 */
using System;
using System.Linq;
using DevExpress.Web.ASPxScheduler;
using DevExpress.XtraScheduler.Data;
using Xunit;

namespace Fragments.Tests {
	// Scheduler storage mappings (003).
	public class SchedulerTests {
		[Fact]
		public void AppointmentIdMappingKeysTheDataAndIsRequired() {
			ASPxSchedulerStorage storage = new ASPxSchedulerStorage(new ASPxScheduler());
			storage.Appointments.Mappings.AppointmentId = "AptKey";
			Assert.Equal("AptKey", ((DataManager)storage.Appointments.DataManager).DataController.KeyFieldName);
			Assert.Equal("Id", storage.Appointments.Mappings.GetRequiredMappingNames().Last());
		}

		[Fact]
		public void StorageRefusesMissingControl() {
			ArgumentNullException e = Assert.Throws<ArgumentNullException>(() => new ASPxSchedulerStorage(null));
			Assert.Equal("control", e.ParamName);
		}
	}
}
