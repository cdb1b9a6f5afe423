/*
 * This is the base for classes that name which data fields feed object properties. Subclasses turn
 * their field names into mapping objects through AddMapping, and call RaiseChanged when a name
 * changes so that subscribers within the assembly are notified.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using DevExpress.XtraScheduler.Data;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler {
	#region MappingInfoBase (abstract class)
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public abstract class MappingInfoBase : IDataManagerProvider {
		#region Fields
		DataManager dataManager;
		EventHandler changed;
		#endregion
		public MappingInfoBase(DataManager dataManager) {
			this.dataManager = dataManager;
		}
		#region Properties
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("For internal use only."), Browsable(false)]
		public DataManager DataManager { get { return dataManager; } }
		#endregion
		#region Events
		internal event EventHandler Changed { add { changed += value; } remove { changed -= value; } }
		#endregion
		#region Методы
		protected void RaiseChanged() {
			if (changed != null)
				changed(this, EventArgs.Empty);
		}
		public abstract string[] GetRequiredMappingNames();
		protected internal abstract ICollection CreateMappings();
		/// <summary>
		/// Skips the mapping when member is not assigned, so an unbound property adds nothing to
		/// target; otherwise the member name is stored on the mapping before it is added.
		/// </summary>
		protected void AddMapping(ArrayList target, MappingBase mapping, string member) {
			if (SchedulerUtils.StringNotAssigned(member))
				return;
			mapping.Member = member;
			target.Add(mapping);
		}
		#endregion
	}
	#endregion
}
