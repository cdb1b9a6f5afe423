/*
 * Assigns each appointment a lane index so that overlapping appointments are drawn side by side.
 * The calculator holds one IntervalBusyIndexesCollection per time slot (week day, day column, or
 * row of a column), recording which lanes are taken in that slot for a resource. Calc walks the
 * appointments in order and gives each the smallest lane free in all slots it overlaps, then marks
 * that lane busy. Timed appointments that cross midnight may be split in two with separate lanes.
 */
using System;
using System.Collections;
using System.Drawing;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentIndexesCalculator
	public class AppointmentIndexesCalculator : CollectionBase {
		public AppointmentIndexesCalculator(SchedulerViewInfoBase viewInfoBase, Resource resource) {
			this.viewInfoBase = viewInfoBase;
			this.resource = resource;
		}
		Resource resource;
		SchedulerViewInfoBase viewInfoBase;
		/// <summary>
		/// Starts at 1 so lane 0 is tried before anything is busy; after that it is one past the
		/// highest busy lane.
		/// </summary>
		int maxIndex = 0x1;
		IntervalBusyIndexesCollection this[int index] { get { return (IntervalBusyIndexesCollection)List[index]; } }
		/// <summary>
		/// A slot already in the list is not added again; its existing position is returned.
		/// </summary>
		protected int Add(IntervalBusyIndexesCollection obj) {
			if (!List.Contains(obj))
				return List.Add(obj);
			return List.IndexOf(obj);
		}
		#region public class IntervalBusyIndexesCollection : CollectionBase
		public class IntervalBusyIndexesCollection : CollectionBase {
			public IntervalBusyIndexesCollection(TimeInterval interval, Resource resource) {
				this.interval = interval;
				this.resource = resource;
			}
			#region Fields
			TimeInterval interval;
			Resource resource;
			#endregion
			#region Properties
			public TimeInterval Interval { get { return interval; } }
			public Resource Resource { get { return resource; } }
			public int this[int index] { get { return (int)List[index]; } }
			#endregion
			/// <summary>
			/// Lanes are unique, and OnInsertComplete re-sorts the list ascending after each
			/// insert.
			/// </summary>
			public int Add(int indexValue) {
				if (!List.Contains(indexValue))
					return List.Add(indexValue);
				return List.IndexOf(indexValue);
			}
			public void Remove(int indexValue) {
				if (List.Contains(indexValue))
					List.Remove(indexValue);
			}
			protected override void OnInsertComplete(int index, object val) {
				base.OnInsertComplete(index, val);
				InnerList.Sort(Comparer.Default);
			}
			public bool IsBusyIndex(int index) {
				return List.Contains(index);
			}
		}
		#endregion
		/// <summary>
		/// Marks the lane busy in every slot of the same resource that overlaps the interval;
		/// intervals that only touch at a bound do not count.
		/// </summary>
		void MakeIndexBusy(int index, TimeInterval interval, Resource res) {
			for (int i = 0; i < Count; i++) {
				if (interval.IntersectsWithExcludingBounds(this[i].Interval) && Resource.MatchIds(res, this[i].Resource)) {
					this[i].Add(index);
					maxIndex = Math.Max(maxIndex, index + 1);
				}
			}
		}
		protected int CalcMaxIndex() {
			return maxIndex;
		}
		protected bool IsAvailableIndex(int index, TimeInterval interval, Resource res) {
			for (int i = 0; i < Count; i++) {
				IntervalBusyIndexesCollection rate = this[i];
				if (Resource.MatchIds(res, rate.Resource) && rate.Interval.IntersectsWithExcludingBounds(interval) && rate.IsBusyIndex(index))
					return false;
			}
			return true;
		}
		/// <summary>
		/// Tries lanes 0 to maxIndex-1 and returns maxIndex, opening a new lane, when all are
		/// taken. Example: with lanes 0 and 1 busy and maxIndex 2, the result is 2.
		/// </summary>
		int FindMinimalAvailableIndex(TimeInterval interval, Resource res) {
			int maxIndex = CalcMaxIndex();
			for (int i = 0; i < maxIndex; i++)
				if (IsAvailableIndex(i, interval, res)) return i;
			return maxIndex;
		}
		public virtual void Calc(AppointmentViewInfoCollection source, AppointmentViewInfoCollection target) {
			int count = source.Count;
			for (int i = 0; i < count; i++) {
				AppointmentViewInfo apt = source[i];
				// Timed appointments that reach into the next day go through splitting; TopMost
				// ones take lane 0 without reserving it.
				if (!apt.Appointment.LongerThanADay && apt.Interval.ContinuesToNextDay) {
					ArrangeWithPossibleSplitting(i, source, target);
				}
				else if (apt.TopMost)
					apt.Index = 0;
				else {
					int index = FindMinimalAvailableIndex(apt.Interval, apt.Resource);
					apt.Index = index;
					MakeIndexBusy(index, apt.Interval, apt.Resource);
				}
			}
		}
		/// <summary>
		/// The interval is cut at midnight of its end day; for example, 22:00–02:00 becomes
		/// 22:00–00:00 and 00:00–02:00. A split happens only when both parts are non-empty and
		/// their best lanes differ. Then a clone for the first part is inserted into target at i
		/// and the bounds are halved horizontally; the first part keeps the start border and the
		/// second keeps the end border.
		/// </summary>
		void ArrangeWithPossibleSplitting(int i, AppointmentViewInfoCollection source, AppointmentViewInfoCollection target) {
			AppointmentViewInfo apt = source[i];
			TimeInterval beginInterval = new TimeInterval(apt.Interval.Start, apt.Interval.End.Date);
			TimeInterval endInterval = new TimeInterval(apt.Interval.End.Date, apt.Interval.End);
			int beginIndex = FindMinimalAvailableIndex(beginInterval, apt.Resource);
			int endIndex = FindMinimalAvailableIndex(endInterval, apt.Resource);
			if (beginInterval.Duration > TimeSpan.Zero && endInterval.Duration > TimeSpan.Zero && beginIndex != endIndex) {
				Rectangle[] rects = RectUtils.SplitHorizontally(apt.Bounds, 2);
				AppointmentViewInfo clonedApt = AppointmentViewInfo.CreateInstance(viewInfoBase, apt.Appointment, this.resource, apt.Bounds, beginInterval);
				target.Insert(i, clonedApt);
				clonedApt.Bounds = rects[0];
				clonedApt.StartBorder = apt.StartBorder;
				clonedApt.EndBorder = false;
				apt.Interval = endInterval;
				apt.Bounds = rects[1];
				apt.StartBorder = false;
				if (apt.TopMost) {
					clonedApt.Index = 0;
					apt.Index = 0;
				}
				else {
					clonedApt.Index = beginIndex;
					apt.Index = endIndex;
					MakeIndexBusy(beginIndex, beginInterval, apt.Resource);
					MakeIndexBusy(endIndex, endInterval, apt.Resource);
				}
			}
			else {
				if (apt.TopMost) {
					apt.Index = 0;
				}
				else {
					apt.Index = beginIndex;
					// Without a split, the whole interval reserves the first part's lane.
					MakeIndexBusy(beginIndex, apt.Interval, apt.Resource);
				}
			}
		}
	}
	#endregion
	#region WeekAppointmentIndexesCalculator
	/// <summary>
	/// One slot per week day of the row, all for that row's resource.
	/// </summary>
	public class WeekAppointmentIndexesCalculator : AppointmentIndexesCalculator {
		public WeekAppointmentIndexesCalculator(WeekViewInfo viewInfoBase, SimpleWeekViewInfo viewInfo)
			: base(viewInfoBase, viewInfo.Resource) {
			int count = viewInfo.WeekDays.Length;
			for (int i = 0; i < count; i++)
				Add(new IntervalBusyIndexesCollection(viewInfo.WeekDays[i].Interval, viewInfo.Resource));
		}
	}
	#endregion
	#region SeveralDaysAppointmentIndexesCalculator
	/// <summary>
	/// One slot per day column, each with that column's resource.
	/// </summary>
	public class SeveralDaysAppointmentIndexesCalculator : AppointmentIndexesCalculator {
		public SeveralDaysAppointmentIndexesCalculator(DayViewInfo viewInfo)
			: base(viewInfo, null) {
			int count = viewInfo.Columns.Count;
			for (int i = 0; i < count; i++)
				Add(new IntervalBusyIndexesCollection(viewInfo.Columns[i].Interval, viewInfo.Columns[i].Resource));
		}
	}
	#endregion
	#region ShortDaysAppointmentIndexesCalculator
	/// <summary>
	/// One slot per time row of a single column, made absolute by adding the row's start to the
	/// column's start.
	/// </summary>
	public class ShortDaysAppointmentIndexesCalculator : AppointmentIndexesCalculator {
		public ShortDaysAppointmentIndexesCalculator(DayViewInfo viewInfo, DayViewColumn column)
			: base(viewInfo, null) {
			int count = viewInfo.Rows.Count;
			for (int i = 0; i < count; i++)
				Add(new IntervalBusyIndexesCollection(new TimeInterval(column.Interval.Start + viewInfo.Rows[i].Interval.Start, viewInfo.Rows[i].Interval.Duration), column.Resource));
		}
		/// <summary>
		/// Must run after Calc, because it reads the assigned Index values and the final maxIndex.
		/// </summary>
		public void CalcMaxIndexes(AppointmentViewInfoCollection viewInfos) {
			int count = viewInfos.Count;
			for (int i = 0; i < count; i++) {
				AppointmentViewInfo vi = viewInfos[i];
				int maxIndex = FindMaxAvailableIndex(vi);
				vi.MaxIndex = maxIndex;
			}
		}
		/// <summary>
		/// Finds the widest lane an appointment may stretch to, going up from its Index while lanes
		/// stay free and stopping at the first busy one. TopMost appointments reach maxIndex-1.
		/// Example: Index 0 and maxIndex 3, with lane 1 free and lane 2 busy, give 1.
		/// </summary>
		int FindMaxAvailableIndex(AppointmentViewInfo vi) {
			int maxIndex = CalcMaxIndex();
			if (vi.TopMost) {
				if (maxIndex <= 0)
					return maxIndex;
				return maxIndex - 1;
			}
			int prevVal = vi.Index;
			for (int i = vi.Index + 1; i < maxIndex; i++) {
				if (IsAvailableIndex(i, vi.Interval, vi.Resource))
					prevVal = i;
				else
					return prevVal;
			}
			return prevVal;
		}
	}
	#endregion
}
