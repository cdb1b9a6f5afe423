/*
 * Typed collections of view infos that keep items unique: Add returns the index of an existing
 * duplicate instead of storing it again, Insert ignores duplicates and Remove ignores absent
 * items. GetItems builds a new filtered collection of appointment view infos by interval and
 * resource.
 */
#region Using Directives

using System;
using System.Collections;
using System.Windows.Forms;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Native;
#endregion
namespace DevExpress.XtraScheduler.Drawing {
	#region SelectableIntervalViewInfoCollection
	public class SelectableIntervalViewInfoCollection : CollectionBase {
		public SelectableIntervalViewInfo this[int index] { get { return (SelectableIntervalViewInfo)List[index]; } }
		public virtual int Add(SelectableIntervalViewInfo val) {
			if (List.Contains(val))
				return List.IndexOf(val);
			else
				return List.Add(val);
		}
		/// <summary>
		/// Copies every element into the inner list without the duplicate check that Add performs.
		/// </summary>
		public virtual void AddRange(ICollection c) {
			this.InnerList.AddRange(c);
		}
		public virtual void Remove(SelectableIntervalViewInfo val) {
			if (List.Contains(val))
				List.Remove(val);
		}
	}
	#endregion
	#region AppointmentViewInfoCollection
	public class AppointmentViewInfoCollection : SelectableIntervalViewInfoCollection {
		public new AppointmentViewInfo this[int index] { get { return (AppointmentViewInfo)InnerList[index]; } }
		public int Add(AppointmentViewInfo aptViewInfo) {
			if (!List.Contains(aptViewInfo)) {
				return List.Add(aptViewInfo);
			}
			else
				return List.IndexOf(aptViewInfo);
		}
		public void Insert(int index, AppointmentViewInfo aptViewInfo) {
			if (!List.Contains(aptViewInfo))
				List.Insert(index, aptViewInfo);
		}
		public void Remove(AppointmentViewInfo aptViewInfo) {
			if (List.Contains(aptViewInfo))
				List.Remove(aptViewInfo);
		}
		/// <summary>
		/// Items are kept in this collection's order when their interval passes
		/// IntersectsWithExcludingBounds and their resource matches by id.
		/// </summary>
		public AppointmentViewInfoCollection GetItems(TimeInterval interval, Resource resource) {
			AppointmentViewInfoCollection res = new AppointmentViewInfoCollection();
			int count = this.Count;
			for (int i = 0; i < count; i++) {
				if (this[i].Interval.IntersectsWithExcludingBounds(interval) && Resource.MatchIds(this[i].Resource, resource))
					res.Add(this[i]);
			}
			return res;
		}
	}
	#endregion
}
