// Stand-in for the missing data layer of DevExpress.XtraScheduler (time intervals, appointments,
// resources, collections, data managers, mappings, labels, statuses, reminders), written from the
// calls that the scheduler fragment and TaskPilot make. Compiled into the fragment's own assembly.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler {
	#region enums and delegates
	public enum AppointmentType { Normal, Pattern, Occurrence, ChangedOccurrence, DeletedOccurrence }
	public enum DateSavingType { LocalTime }
	public enum PersistentObjectState { Detached, Unchanged, Modified, Deleted }
	public enum ResourceMappingType { Id, Caption, Color }
	public enum AppointmentStatusType { Free, Tentative, Busy, OutOfOffice }
	[Flags] public enum WeekDays { Sunday = 1, Monday = 2, Tuesday = 4, Wednesday = 8, Thursday = 16, Friday = 32, Saturday = 64, WeekendDays = Sunday | Saturday, WorkDays = Monday | Tuesday | Wednesday | Thursday | Friday, EveryDay = WeekendDays | WorkDays }
	public enum WeekOfMonth { None = 0, First = 1, Second = 2, Third = 3, Fourth = 4, Last = 5 }
	public enum RecurrenceType { Daily, Weekly, Monthly, Yearly }
	public enum RecurrenceRange { NoEndDate, OccurrenceCount, EndByDate }
	public delegate void PersistentObjectEventHandler(object sender, PersistentObjectEventArgs e);
	public delegate void PersistentObjectCancelEventHandler(object sender, PersistentObjectCancelEventArgs e);
	public delegate void PersistentObjectsEventHandler(object sender, PersistentObjectsEventArgs e);
	public delegate void CancelListChangedEventHandler(object sender, CancelListChangedEventArgs e);
	public delegate void TimeIntervalEventHandler(object sender, TimeIntervalEventArgs e);
	public delegate void ReminderEventHandler(object sender, ReminderEventArgs e);
	#endregion

	#region TimeInterval
	public class TimeInterval : ICloneable {
		public static readonly TimeInterval Empty = new TimeInterval(DateTime.MinValue, TimeSpan.Zero);
		public static TimeInterval Day { get { return new TimeInterval(DateTime.Today, DateTimeHelper.DaySpan); } }
		DateTime start; TimeSpan duration; bool allDay;
		public TimeInterval() { }
		public TimeInterval(DateTime start, DateTime end) { this.start = start; duration = end >= start ? end - start : TimeSpan.Zero; }
		public TimeInterval(DateTime start, TimeSpan duration) { this.start = start; this.duration = duration; }
		public DateTime Start { get { return start; } set { start = value; } }
		public DateTime End { get { return start + duration; } set { duration = value >= start ? value - start : TimeSpan.Zero; } }
		public TimeSpan Duration { get { return duration; } set { duration = value; } }
		/// <summary>An all-day interval runs from midnight over whole days.</summary>
		public bool AllDay { get { return allDay; } set { allDay = value; if (value) { start = start.Date; duration = TimeSpan.FromDays(Math.Max(1, Math.Ceiling(duration.TotalDays))); } } }
		public bool ContinuesToNextDay { get { return End.Date > start.Date && End != End.Date; } }
		public bool SameDay { get { return End.Date == start.Date || End == start.Date.AddDays(1); } }
		public bool Contains(DateTime date) { return date >= start && date <= End; }
		public bool Contains(TimeInterval i) { return i.Start >= start && i.End <= End; }
		public bool IntersectsWithExcludingBounds(TimeInterval i) { return i.Start < End && i.End > start || (duration == TimeSpan.Zero || i.duration == TimeSpan.Zero) && i.Start >= start && i.Start < End; }
		public TimeInterval Intersect(TimeInterval i) { DateTime s = Max(start, i.Start), e = Min(End, i.End); return e < s ? Empty : new TimeInterval(s, e); }
		public static TimeInterval Intersect(TimeInterval a, TimeInterval b) { return a.Intersect(b); }
		public static TimeInterval Union(TimeInterval a, TimeInterval b) { return new TimeInterval(Min(a.Start, b.Start), Max(a.End, b.End)); }
		static DateTime Min(DateTime a, DateTime b) { return a < b ? a : b; }
		static DateTime Max(DateTime a, DateTime b) { return a > b ? a : b; }
		public virtual object Clone() { return new TimeInterval(start, duration) { allDay = allDay }; }
		public override bool Equals(object obj) { TimeInterval i = obj as TimeInterval; return i != null && i.start == start && i.duration == duration; }
		public override int GetHashCode() { return start.GetHashCode() ^ duration.GetHashCode(); }
		public override string ToString() { return start + " - " + End; }
	}
	public class TimeIntervalCollection : CollectionBase {
		public event EventHandler Changed;
		int lockCount;
		public TimeInterval this[int index] { get { return (TimeInterval)InnerList[index]; } }
		public DateTime Start { get { return Count > 0 ? this[0].Start : DateTime.MinValue; } }
		public DateTime End { get { return Count > 0 ? this[Count - 1].End : DateTime.MinValue; } }
		public virtual int Add(TimeInterval interval) {
			int index = 0;
			while (index < Count && this[index].Start <= interval.Start) index++;
			InnerList.Insert(index, interval);
			RaiseChanged();
			return index;
		}
		public void AddRange(ICollection intervals) { BeginUpdate(); foreach (TimeInterval i in intervals) Add(i); EndUpdate(); }
		public void SetContent(TimeIntervalCollection source) { BeginUpdate(); InnerList.Clear(); foreach (TimeInterval i in source) Add(i); EndUpdate(); }
		public void SetContent(TimeInterval interval) { BeginUpdate(); InnerList.Clear(); Add(interval); EndUpdate(); }
		public void Shift(TimeSpan span) { foreach (TimeInterval i in InnerList) i.Start += span; RaiseChanged(); }
		public void BeginUpdate() { lockCount++; }
		public void EndUpdate() { if (lockCount > 0 && --lockCount == 0) RaiseChanged(); }
		protected override void OnClearComplete() { RaiseChanged(); }
		protected void RaiseChanged() { if (lockCount == 0 && Changed != null) Changed(this, EventArgs.Empty); }
	}
	/// <summary>A collection that holds whole days: every interval added is split into the days it touches.</summary>
	public class DayIntervalCollection : TimeIntervalCollection {
		public override int Add(TimeInterval interval) {
			DateTime day = interval.Start.Date, end = interval.End;
			int result = -1;
			BeginUpdate();
			do {
				TimeInterval d = new TimeInterval(day, DateTimeHelper.DaySpan);
				bool found = false;
				foreach (TimeInterval i in InnerList) if (i.Start == day) { found = true; break; }
				if (!found) result = base.Add(d);
				day = day.AddDays(1);
			} while (day < end);
			EndUpdate();
			return result;
		}
	}
	/// <summary>Holds whole weeks (from FirstDayOfWeek): an interval added becomes the weeks it touches.</summary>
	public class WeekIntervalCollection : TimeIntervalCollection {
		public DayOfWeek FirstDayOfWeek { get; set; } = DateTimeHelper.FirstDayOfWeek;
		public override int Add(TimeInterval interval) {
			int result = -1;
			BeginUpdate();
			for (DateTime w = DateTimeHelper.GetStartOfWeekUI(interval.Start, FirstDayOfWeek); w < interval.End || w <= interval.Start; w = w.AddDays(7)) {
				bool found = false;
				foreach (TimeInterval i in InnerList) if (i.Start == w) found = true;
				if (!found) result = base.Add(new TimeInterval(w, DateTimeHelper.WeekSpan));
			}
			EndUpdate();
			return result;
		}
	}
	/// <summary>Holds whole months: an interval added becomes the months it touches.</summary>
	public class MonthIntervalCollection : TimeIntervalCollection {
		public override int Add(TimeInterval interval) {
			int result = -1;
			BeginUpdate();
			for (DateTime m = new DateTime(interval.Start.Year, interval.Start.Month, 1); m < interval.End || m <= interval.Start; m = m.AddMonths(1)) {
				bool found = false;
				foreach (TimeInterval i in InnerList) if (i.Start == m) found = true;
				if (!found) result = base.Add(new TimeInterval(m, m.AddMonths(1)));
			}
			EndUpdate();
			return result;
		}
	}
	public class TimeIntervalCollectionEx : TimeIntervalCollection { }
	/// <summary>A span within a day (Start and End are offsets from midnight).</summary>
	public class TimeOfDayInterval : ICloneable {
		TimeSpan start, end;
		public event EventHandler Changed;
		public static TimeOfDayInterval Day { get { return new TimeOfDayInterval(TimeSpan.Zero, DateTimeHelper.DaySpan); } }
		public TimeOfDayInterval() { }
		public TimeOfDayInterval(TimeSpan start, TimeSpan end) { this.start = start; this.end = end; }
		public TimeSpan Start { get { return start; } set { if (start == value) return; TimeSpan d = Duration; start = value; end = value + d; OnChanged(); } }
		public TimeSpan End { get { return end; } set { if (end == value) return; end = value; OnChanged(); } }
		public TimeSpan Duration { get { return end - start; } set { if (Duration == value) return; end = start + value; OnChanged(); } }
		public bool IntersectsWithExcludingBounds(TimeOfDayInterval i) { return i.start < end && i.end > start; }
		public bool IsEqual(TimeOfDayInterval i) { return Equals(i); }
		void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
		public object Clone() { return new TimeOfDayInterval(start, end); }
		public override bool Equals(object obj) { TimeOfDayInterval i = obj as TimeOfDayInterval; return i != null && i.start == start && i.end == end; }
		public override int GetHashCode() { return start.GetHashCode() ^ end.GetHashCode(); }
	}
	public class WorkTimeInterval : TimeOfDayInterval {
		public WorkTimeInterval(TimeSpan start, TimeSpan end) : base(start, end) { }
		public static WorkTimeInterval WorkTime { get { return new WorkTimeInterval(TimeSpan.FromHours(9), TimeSpan.FromHours(18)); } }
	}
	public class TimeSlot {
		public TimeSlot(TimeSpan value, string displayName) { Value = value; DisplayName = displayName; MenuCaption = displayName; }
		public TimeSpan Value { get; set; }
		public string DisplayName { get; set; }
		public string MenuCaption { get; set; }
	}
	public class TimeSlotCollection : CollectionBase {
		public TimeSlotCollection() { LoadDefaults(); }
		public TimeSlot this[int index] { get { return (TimeSlot)InnerList[index]; } }
		public int Add(TimeSlot slot) { return InnerList.Add(slot); }
		public int Add(TimeSpan value, string displayName) { return Add(new TimeSlot(value, displayName)); }
		public void LoadDefaults() {
			InnerList.Clear();
			foreach (int m in new int[] { 60, 30, 15, 10, 6, 5 })
				Add(TimeSpan.FromMinutes(m), m + " Minutes");
		}
		public bool HasDefaultContent() { TimeSlotCollection d = new TimeSlotCollection(); if (d.Count != Count) return false; for (int i = 0; i < Count; i++) if (d[i].Value != this[i].Value) return false; return true; }
		public TimeSpan GetMinValue() { TimeSpan r = TimeSpan.MaxValue; foreach (TimeSlot s in InnerList) if (s.Value < r) r = s.Value; return r; }
		public TimeSpan GetMaxValue() { TimeSpan r = TimeSpan.MinValue; foreach (TimeSlot s in InnerList) if (s.Value > r) r = s.Value; return r; }
	}
	/// <summary>A time ruler of a day view (the designer adds them; none of their settings is used).</summary>
	public class TimeRuler { }
	public class TimeRulerCollection : CollectionBase {
		public event EventHandler CollectionChanged;
		public int Add(TimeRuler ruler) { return List.Add(ruler); }
		public void AddRange(ICollection rulers) { foreach (TimeRuler r in rulers) InnerList.Add(r); OnChanged(); }
		protected override void OnInsertComplete(int index, object value) { OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
		protected override void OnClearComplete() { OnChanged(); }
		void OnChanged() { if (CollectionChanged != null) CollectionChanged(this, EventArgs.Empty); }
	}
	#endregion

	#region PersistentObject
	public abstract class PersistentObject {
		int rowHandle = -1;
		int lockCount;
		bool changedWhileLocked;
		internal DataManager Owner;
		public virtual object Id { get; set; }
		public int RowHandle { get { return rowHandle; } set { rowHandle = value; } }
		public Hashtable CustomFields { get; } = new Hashtable();
		public PersistentObjectState State { get; internal set; } = PersistentObjectState.Detached;
		public void BeginUpdate() { lockCount++; }
		public void EndUpdate() { EndUpdate(true); }
		/// <summary>Ends a batch of edits; with raiseChanged false the edits are not reported.</summary>
		public void EndUpdate(bool raiseChanged) { if (lockCount > 0 && --lockCount == 0 && changedWhileLocked) { changedWhileLocked = false; if (raiseChanged) NotifyChanged(); } }
		/// <summary>The owning data manager raises Changing before and Changed after each edit.</summary>
		protected void NotifyChanging() { if (Owner != null && lockCount == 0) Owner.OnObjectChanging(this); }
		protected void NotifyChanged() { if (lockCount > 0) { changedWhileLocked = true; return; } if (Owner != null) { State = PersistentObjectState.Modified; Owner.OnObjectChanged(this); } }
		public virtual void Delete() { if (Owner != null) Owner.DeleteObject(this); State = PersistentObjectState.Deleted; }
	}
	public class PersistentObjectCollection : CollectionBase {
		internal DataManager DataManager;
		public PersistentObject this[int index] { get { return (PersistentObject)InnerList[index]; } }
		public int Add(PersistentObject obj) {
			if (InnerList.Contains(obj)) return InnerList.IndexOf(obj);
			if (DataManager != null && !DataManager.OnObjectInserting(obj)) return -1;
			int index = InnerList.Add(obj);
			if (DataManager != null) DataManager.OnObjectInserted(obj);
			return index;
		}
		public bool Contains(PersistentObject obj) { return InnerList.Contains(obj); }
		public void Remove(PersistentObject obj) { if (InnerList.Contains(obj)) obj.Delete(); }
		internal void RemoveCore(PersistentObject obj) { InnerList.Remove(obj); }
		internal void ClearCore() { InnerList.Clear(); }
		internal void AddCore(PersistentObject obj) { InnerList.Add(obj); }
	}
	/// <summary>Base of the appointment and resource storages: owns the items and their data manager.</summary>
	public abstract class PersistentObjectStorage : Component {
		SchedulerStorage storage; PersistentObjectCollection items; DataManager dataManager;
		protected PersistentObjectStorage(SchedulerStorage storage) {
			this.storage = storage;
			items = CreateCollection();
			dataManager = CreateDataManager();
			items.DataManager = dataManager;
		}
		public SchedulerStorage Storage { get { return storage; } }
		public PersistentObjectCollection Items { get { return items; } }
		public DataManager DataManager { get { return dataManager; } }
		public MappingInfoBase Mappings { get { return dataManager.MappingInfo; } }
		public MappingCollection CustomFieldMappings { get { return dataManager.CustomFieldMappings; } }
		public PersistentObject this[int index] { get { return items[index]; } }
		public int Count { get { return items.Count; } }
		public object DataSource { get { return dataManager.DataSource; } set { dataManager.DataSource = value; } }
		public bool UnboundMode { get { return dataManager.DataSource == null; } }
		public bool AutoReload { get; set; } = true;
		protected abstract PersistentObjectCollection CreateCollection();
		protected abstract DataManager CreateDataManager();
	}
	#endregion

	#region DataManager
	/// <summary>Binds a persistent object collection to a data source (an IList or IListSource such as a DataTable)
	/// through the mappings, and relays the collection's changes to the storage.</summary>
	public abstract class DataManager {
		SchedulerStorage storage; PersistentObjectCollection objects; MappingInfoBase mappingInfo; MappingCollection customFieldMappings;
		MappingCollection mappings = new MappingCollection(null);
		object dataSource; IList rows; int lockCount; int loading;
		protected DataManager(SchedulerStorage storage, PersistentObjectCollection objects) {
			this.storage = storage; this.objects = objects;
			mappingInfo = CreateMappingInfo();
			customFieldMappings = CreateCustomMappingsCollection();
			ResetMappings();
		}
		public SchedulerStorage Storage { get { return storage; } }
		public MappingInfoBase MappingInfo { get { return mappingInfo; } }
		public MappingCollection CustomFieldMappings { get { return customFieldMappings; } }
		public MappingCollection Mappings { get { return mappings; } }
		public object DataSource { get { return dataSource; } set { if (dataSource == value) return; dataSource = value; Refresh(true); } }
		public int RowCount { get { return rows == null ? 0 : rows.Count; } }
		public bool IsLoadingInProgress { get { return loading > 0; } }
		public void BeginUpdate() { lockCount++; }
		public void EndUpdate() { if (lockCount > 0) lockCount--; }
		protected abstract MappingInfoBase CreateMappingInfo();
		protected abstract MappingCollection CreateCustomMappingsCollection();
		protected abstract void LoadCollectionItems(PersistentObjectCollection target);
		protected abstract PersistentObject CreateObject(int rowHandle);
		protected internal abstract void RaiseObjectCollectionLoaded();
		protected abstract void RaiseObjectCollectionCleared();
		protected internal abstract void RaiseObjectCollectionAutoReloading(CancelListChangedEventArgs args);
		protected abstract void RaiseObjectInserted(PersistentObject obj);
		protected abstract void RaiseObjectChanging(PersistentObject obj);
		protected abstract void RaiseObjectChanged(PersistentObject obj);
		protected abstract void RaiseObjectDeleted(PersistentObject obj);
		/// <summary>Unbound, every property is kept: the derived manager adds a mapping for each.</summary>
		protected virtual void ResetMappings() { mappings.Clear(); }
		/// <summary>Bound to a data source, the mappings are the fields that the mapping info and the custom field mappings name.</summary>
		void BuildMappings() {
			if (dataSource == null) { ResetMappings(); return; }
			mappings.Clear();
			foreach (MappingBase m in mappingInfo.CreateMappings()) mappings.Add(m);
			foreach (MappingBase m in customFieldMappings) mappings.Add(m);
		}
		/// <summary>Reloads the collection from the data source.</summary>
		public void Refresh(bool force) {
			BuildMappings();
			rows = GetRows();
			loading++;
			try {
				objects.ClearCore();
				RaiseObjectCollectionCleared();
				if (rows != null) LoadCollectionItems(objects);
				foreach (PersistentObject o in objects) { o.Owner = this; o.State = PersistentObjectState.Unchanged; }
			} finally { loading--; }
			RaiseObjectCollectionLoaded();
		}
		IList GetRows() {
			object ds = dataSource;
			if (ds == null) return null;
			if (ds is IListSource) ds = ((IListSource)ds).GetList();
			return ds as IList;
		}
		PropertyDescriptor GetProperty(int rowHandle, string member) {
			if (rows == null || rowHandle < 0 || rowHandle >= rows.Count || string.IsNullOrEmpty(member)) return null;
			PropertyDescriptorCollection props = rows is ITypedList ? ((ITypedList)rows).GetItemProperties(null) : TypeDescriptor.GetProperties(rows[rowHandle]);
			return props.Find(member, true);
		}
		/// <summary>The value of the field bound to the named mapping, DBNull when unbound.</summary>
		public object GetMappedValue(int rowHandle, string mappingName) {
			MappingBase m = mappings[mappingName];
			if (m == null) return DBNull.Value;
			PropertyDescriptor p = GetProperty(rowHandle, m.Member);
			object v = p == null ? null : p.GetValue(rows[rowHandle]);
			return v ?? DBNull.Value;
		}
		public PersistentObject LoadObject(int rowHandle) {
			PersistentObject obj = CreateObject(rowHandle);
			obj.RowHandle = rowHandle;
			obj.Owner = this;
			foreach (MappingBase m in mappings) {
				object v = GetMappedValue(rowHandle, m.Name);
				if (v != DBNull.Value) m.SetValue(obj, v);
			}
			return obj;
		}
		public object GetObjectRow(PersistentObject obj) { return rows != null && obj.RowHandle >= 0 && obj.RowHandle < rows.Count ? rows[obj.RowHandle] : null; }
		public object GetObjectValue(PersistentObject obj, string columnName) { PropertyDescriptor p = GetProperty(obj.RowHandle, columnName); return p == null ? obj.CustomFields[columnName] : p.GetValue(rows[obj.RowHandle]); }
		public void SetObjectValue(PersistentObject obj, string columnName, object val) { PropertyDescriptor p = GetProperty(obj.RowHandle, columnName); if (p != null) p.SetValue(rows[obj.RowHandle], val); else obj.CustomFields[columnName] = val; }
		public void CreateCustomFields(PersistentObject obj) { foreach (MappingBase m in customFieldMappings) if (!obj.CustomFields.ContainsKey(m.Name)) obj.CustomFields[m.Name] = null; }
		protected virtual void RenumberRowHandle(PersistentObject row, int deletedRowHandle) { if (row.RowHandle > deletedRowHandle) row.RowHandle--; }
		/// <summary>Writes an object's mapped values to its row (a new row is added to the source when it has none).</summary>
		void WriteRow(PersistentObject obj) {
			if (rows == null) return;
			if (obj.RowHandle < 0) {
				if (rows is IBindingList && ((IBindingList)rows).AllowNew) { ((IBindingList)rows).AddNew(); obj.RowHandle = rows.Count - 1; }
				else return;
			}
			foreach (MappingBase m in mappings) {
				PropertyDescriptor p = GetProperty(obj.RowHandle, m.Member);
				if (p != null && !p.IsReadOnly) p.SetValue(rows[obj.RowHandle], m.GetValue(obj) ?? DBNull.Value);
			}
			if (rows[obj.RowHandle] is IEditableObject) ((IEditableObject)rows[obj.RowHandle]).EndEdit();
		}
		internal bool OnObjectInserting(PersistentObject obj) {
			PersistentObjectCancelEventArgs e = new PersistentObjectCancelEventArgs(obj);
			if (obj is Appointment) storage.RaiseAppointmentInserting(e); else storage.RaiseResourceInserting(e);
			return !e.Cancel;
		}
		internal void OnObjectInserted(PersistentObject obj) {
			obj.Owner = this;
			obj.State = PersistentObjectState.Unchanged;
			if (IsLoadingInProgress) return;
			WriteRow(obj);
			RaiseObjectInserted(obj);
		}
		internal void OnObjectChanging(PersistentObject obj) { if (!IsLoadingInProgress) RaiseObjectChanging(obj); }
		internal void OnObjectChanged(PersistentObject obj) { if (IsLoadingInProgress) return; WriteRow(obj); RaiseObjectChanged(obj); }
		internal void DeleteObject(PersistentObject obj) {
			PersistentObjectCancelEventArgs e = new PersistentObjectCancelEventArgs(obj);
			if (obj is Appointment) storage.RaiseAppointmentDeleting(e); else storage.RaiseResourceDeleting(e);
			if (e.Cancel) return;
			objects.RemoveCore(obj);
			int handle = obj.RowHandle;
			if (rows != null && handle >= 0 && handle < rows.Count) {
				loading++;
				try { rows.RemoveAt(handle); foreach (PersistentObject o in objects) RenumberRowHandle(o, handle); } finally { loading--; }
			}
			obj.Owner = null;
			RaiseObjectDeleted(obj);
		}
	}
	#endregion

	#region Mappings
	/// <summary>Binds one persistent property (Name) to a data field (Member).</summary>
	public abstract class MappingBase {
		public string Member { get; set; } = string.Empty;
		public abstract string Name { get; }
		public abstract object GetValue(PersistentObject obj);
		public abstract void SetValue(PersistentObject obj, object value);
	}
	public class MappingCollection : CollectionBase {
		public event EventHandler CollectionChanged;
		public MappingCollection(DataManager dataManager) { }
		public MappingBase this[string name] { get { foreach (MappingBase m in InnerList) if (m.Name == name) return m; return null; } }
		public int Add(MappingBase mapping) { return mapping == null ? -1 : List.Add(mapping); }
		protected override void OnInsertComplete(int index, object value) { OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
		protected override void OnClearComplete() { OnChanged(); }
		void OnChanged() { if (CollectionChanged != null) CollectionChanged(this, EventArgs.Empty); }
	}
	public class AppointmentCustomFieldMappingCollection : MappingCollection {
		public AppointmentCustomFieldMappingCollection(DataManager dataManager) : base(dataManager) { }
	}
	/// <summary>
	/// Only AllDay, End, Start and Subject can be set here, while the members of the other mapping
	/// types stay empty; the DevExpress AppointmentMappingInfo also has properties for Description,
	/// Label, Location, RecurrenceInfo, ReminderInfo, ResourceId, Status and Type.
	/// </summary>
	public class AppointmentMappingInfo : MappingInfoBase {
		static readonly string[] names = Enum.GetNames(typeof(AppointmentMappingType));
		Hashtable members = new Hashtable();
		public AppointmentMappingInfo(DataManager dataManager) : base(dataManager) { }
		string Get(string name) { return (string)members[name] ?? string.Empty; }
		void Set(string name, string value) { if (Get(name) == (value ?? string.Empty)) return; members[name] = value ?? string.Empty; RaiseChanged(); }
		[DefaultValue("")] public string AllDay { get { return Get("AllDay"); } set { Set("AllDay", value); } }
		[DefaultValue("")] public string End { get { return Get("End"); } set { Set("End", value); } }
		[DefaultValue("")] public string Start { get { return Get("Start"); } set { Set("Start", value); } }
		[DefaultValue("")] public string Subject { get { return Get("Subject"); } set { Set("Subject", value); } }
		public override string[] GetRequiredMappingNames() { return new string[] { "Start", "End" }; }
		protected internal override ICollection CreateMappings() {
			ArrayList result = new ArrayList();
			foreach (string n in names) AddMapping(result, CreateMapping((AppointmentMappingType)Enum.Parse(typeof(AppointmentMappingType), n)), Get(n));
			return result;
		}
		internal MappingBase CreateMapping(AppointmentMappingType type) { return new AppointmentPropertyMapping(type); }
	}
	public class ResourceStorage : PersistentObjectStorage {
		public ResourceStorage(SchedulerStorage storage) : base(storage) { }
		public new ResourceCollection Items { get { return (ResourceCollection)base.Items; } }
		public new ResourceDataManager DataManager { get { return (ResourceDataManager)base.DataManager; } }
		/// <summary>The resources that no FilterResource handler hides.</summary>
		public ResourceBaseCollection GetVisibleResources() {
			ResourceBaseCollection result = new ResourceBaseCollection();
			foreach (Resource r in Items) {
				PersistentObjectCancelEventArgs e = new PersistentObjectCancelEventArgs(r);
				Storage.RaiseFilterResource(e);
				if (!e.Cancel) Storage.RaiseInternalFilterResource(e);
				if (!e.Cancel && r.Visible) result.Add(r);
			}
			return result;
		}
		protected override PersistentObjectCollection CreateCollection() { return new ResourceCollection(); }
		protected override DataManager CreateDataManager() { return new ResourceDataManager(Storage, Items); }
	}
	public class ResourceDataManager : DataManager {
		public ResourceDataManager(SchedulerStorage storage, ResourceCollection resources) : base(storage, resources) { }
		public new ResourceMappingInfo MappingInfo { get { return (ResourceMappingInfo)base.MappingInfo; } }
		protected override MappingInfoBase CreateMappingInfo() { return new ResourceMappingInfo(this); }
		protected override MappingCollection CreateCustomMappingsCollection() { return new MappingCollection(this); }
		protected override void LoadCollectionItems(PersistentObjectCollection target) { for (int i = 0; i < RowCount; i++) target.AddCore(LoadObject(i)); }
		protected override PersistentObject CreateObject(int rowHandle) { return new Resource(); }
		protected internal override void RaiseObjectCollectionLoaded() { if (Storage != null) Storage.RaiseResourceCollectionLoaded(); }
		protected override void RaiseObjectCollectionCleared() { if (Storage != null) Storage.RaiseResourceCollectionCleared(); }
		protected internal override void RaiseObjectCollectionAutoReloading(CancelListChangedEventArgs args) { if (Storage != null) Storage.RaiseResourceCollectionAutoReloading(args); }
		protected override void RaiseObjectInserted(PersistentObject obj) { if (Storage != null) Storage.RaiseResourceInserted(new PersistentObjectEventArgs(obj)); }
		protected override void RaiseObjectChanging(PersistentObject obj) { if (Storage != null) Storage.RaiseResourceChanging(new PersistentObjectEventArgs(obj)); }
		protected override void RaiseObjectChanged(PersistentObject obj) { if (Storage != null) Storage.RaiseResourceChanged(new PersistentObjectEventArgs(obj)); }
		protected override void RaiseObjectDeleted(PersistentObject obj) { if (Storage != null) Storage.RaiseResourceDeleted(new PersistentObjectEventArgs(obj)); }
	}
	public interface IDataManagerProvider { DataManager DataManager { get; } }
	public interface IAppointmentLoaderProvider {
		int TotalObjectCount { get; }
		Appointment LoadAppointment(int objectIndex);
		bool SupportsRecurrence { get; }
		Guid GetPatternId(Appointment apt);
	}
	#endregion

	#region Resource
	public class Resource : PersistentObject {
		public static readonly Resource Empty = new Resource(null, string.Empty);
		public Resource() { }
		public Resource(object id, string caption) { Id = id; Caption = caption; }
		public string Caption { get; set; } = string.Empty;
		public Color Color { get; set; } = Color.Empty;
		public bool Visible { get; set; } = true;
		public static bool MatchIds(Resource a, Resource b) { return a == null || b == null || object.Equals(a.Id, Empty.Id) || object.Equals(b.Id, Empty.Id) || object.Equals(a.Id, b.Id); }
		public static bool MatchIds(Resource res, object id) { return res == null || object.Equals(res.Id, Empty.Id) || object.Equals(id, Empty.Id) || object.Equals(res.Id, id); }
	}
	public class ResourceBaseCollection : CollectionBase {
		public Resource this[int index] { get { return (Resource)InnerList[index]; } }
		public int Add(Resource r) { return InnerList.Add(r); }
		public void AddRange(ICollection resources) { InnerList.AddRange(resources); }
		public Resource GetResourceById(object id) { foreach (Resource r in InnerList) if (object.Equals(r.Id, id)) return r; return Resource.Empty; }
	}
	public class ResourceCollection : PersistentObjectCollection {
		public bool ResourceExists(object id) { return GetResourceById(id) != null; }
		public Resource GetResourceById(object id) { foreach (Resource r in InnerList) if (object.Equals(r.Id, id)) return r; return null; }
	}
	#endregion

	#region Appointment
	public class Appointment : PersistentObject {
		AppointmentType type; TimeInterval interval = new TimeInterval(DateTime.Today, TimeSpan.FromMinutes(30));
		string subject = string.Empty, description = string.Empty, location = string.Empty;
		int labelId, statusId; object resourceId = Resource.Empty.Id;
		RecurrenceInfo recurrenceInfo; Reminder reminder; internal Appointment pattern; internal int recurrenceIndex = -1;
		AppointmentBaseCollection exceptions = new AppointmentBaseCollection();
		public static IComparer DefaultComparer { get { return new AppointmentStartComparer(); } }
		public Appointment() : this(AppointmentType.Normal) { }
		public Appointment(AppointmentType type) { SetTypeCore(type); }
		public Appointment(DateTime start, TimeSpan duration) : this() { interval = new TimeInterval(start, duration); }
		void Change(Action set) { NotifyChanging(); set(); NotifyChanged(); }
		public AppointmentType Type { get { return type; } }
		public DateTime Start { get { return interval.Start; } set { if (interval.Start != value) Change(() => interval.Start = value); } }
		public DateTime End { get { return interval.End; } set { if (interval.End != value) Change(() => interval.End = value); } }
		public TimeSpan Duration { get { return interval.Duration; } set { if (interval.Duration != value) Change(() => interval.Duration = value); } }
		public TimeInterval Interval { get { return interval; } }
		public string Subject { get { return subject; } set { if (subject != value) Change(() => subject = value ?? string.Empty); } }
		public string Description { get { return description; } set { if (description != value) Change(() => description = value ?? string.Empty); } }
		public string Location { get { return location; } set { if (location != value) Change(() => location = value ?? string.Empty); } }
		public bool AllDay { get { return interval.AllDay; } set { if (interval.AllDay != value) Change(() => interval.AllDay = value); } }
		public int LabelId { get { return labelId; } set { if (labelId != value) Change(() => labelId = value); } }
		public int StatusId { get { return statusId; } set { if (statusId != value) Change(() => statusId = value); } }
		public object ResourceId { get { return resourceId; } set { if (!object.Equals(resourceId, value)) Change(() => resourceId = value); } }
		public Resource Resource { get { ResourceCollection rc = Owner == null ? null : Owner.Storage.Resources.Items; return (rc == null ? null : rc.GetResourceById(resourceId)) ?? Resource.Empty; } }
		public bool HasReminder { get { return reminder != null; } set { if (value == HasReminder) return; Change(() => reminder = value ? new Reminder(this) : null); } }
		public Reminder Reminder { get { return reminder; } }
		public RecurrenceInfo RecurrenceInfo { get { return recurrenceInfo; } }
		public Appointment RecurrencePattern { get { return pattern; } }
		public int RecurrenceIndex { get { return recurrenceIndex; } }
		public bool IsRecurring { get { return type != AppointmentType.Normal; } }
		public bool IsOccurrence { get { return type == AppointmentType.Occurrence || IsException; } }
		public bool IsException { get { return type == AppointmentType.ChangedOccurrence || type == AppointmentType.DeletedOccurrence; } }
		public bool IsBase { get { return type == AppointmentType.Normal || type == AppointmentType.Pattern; } }
		public bool LongerThanADay { get { return interval.Duration >= DateTimeHelper.DaySpan || interval.AllDay; } }
		public bool SameDay { get { return Interval.SameDay; } }
		internal bool Hidden { get; set; }
		internal bool TopMost { get; set; }
		internal bool ExcludeFromLayout { get; set; }
		internal bool CanDrop { get; set; } = true;
		public void SetType(AppointmentType type) { Change(() => SetTypeCore(type)); }
		protected internal void SetTypeCore(AppointmentType type) {
			this.type = type;
			if (type == AppointmentType.Pattern && recurrenceInfo == null) recurrenceInfo = new RecurrenceInfo(interval.Start);
			if (type == AppointmentType.Normal) recurrenceInfo = null;
		}
		public AppointmentBaseCollection GetExceptions() { return exceptions; }
		internal void RegisterException(Appointment exception) { if (!exceptions.Contains(exception)) exceptions.Add(exception); exception.pattern = this; }
		/// <summary>The recurrence id stored in a RecurrenceInfo field (its Id attribute).</summary>
		internal Guid ReadPatternId(string val) { RecurrenceInfo ri = RecurrenceInfo.FromXml(val); return ri == null ? Guid.Empty : ri.Id; }
		public void CopyFrom(Appointment src) {
			BeginUpdate();
			type = src.type; interval = (TimeInterval)src.interval.Clone(); subject = src.subject; description = src.description; location = src.location;
			labelId = src.labelId; statusId = src.statusId; resourceId = src.resourceId; pattern = src.pattern; recurrenceIndex = src.recurrenceIndex;
			recurrenceInfo = src.recurrenceInfo == null ? null : (RecurrenceInfo)src.recurrenceInfo.Clone();
			reminder = src.reminder == null ? null : new Reminder(this) { TimeBeforeStart = src.reminder.TimeBeforeStart };
			foreach (DictionaryEntry e in src.CustomFields) CustomFields[e.Key] = e.Value;
			EndUpdate();
		}
		/// <summary>Reads an appointment written as an Appointment element: its attributes and a RecurrenceInfo child.</summary>
		public void FromXml(string xml) {
			System.Xml.XmlDocument doc = new System.Xml.XmlDocument(); doc.LoadXml(xml);
			System.Xml.XmlElement e = doc.DocumentElement;
			BeginUpdate();
			SetTypeCore(e.HasAttribute("Type") ? (AppointmentType)int.Parse(e.GetAttribute("Type")) : AppointmentType.Normal);
			if (e.HasAttribute("Start")) Start = DateTime.Parse(e.GetAttribute("Start"), System.Globalization.CultureInfo.InvariantCulture);
			if (e.HasAttribute("End")) End = DateTime.Parse(e.GetAttribute("End"), System.Globalization.CultureInfo.InvariantCulture);
			if (e.HasAttribute("AllDay")) AllDay = bool.Parse(e.GetAttribute("AllDay"));
			Subject = e.GetAttribute("Subject"); Description = e.GetAttribute("Description"); Location = e.GetAttribute("Location");
			if (e.HasAttribute("Label")) LabelId = int.Parse(e.GetAttribute("Label"));
			if (e.HasAttribute("Status")) StatusId = int.Parse(e.GetAttribute("Status"));
			System.Xml.XmlNode r = XmlDeserializeHelper.FindElementNode(e.ChildNodes, "RecurrenceInfo");
			if (r != null && recurrenceInfo != null) recurrenceInfo.CopyFrom(RecurrenceInfo.FromXml(r.OuterXml));
			EndUpdate();
		}
		public Appointment Copy() { Appointment a = new Appointment(type); a.CopyFrom(this); return a; }
		public override string ToString() { return subject; }
		class AppointmentStartComparer : IComparer { public int Compare(object x, object y) { return ((Appointment)x).Start.CompareTo(((Appointment)y).Start); } }
	}
	/// <summary>A recurrence rule. Occurrences repeat the pattern every Periodicity days, weeks, months or years.</summary>
	public class RecurrenceInfo : ICloneable {
		public RecurrenceInfo() : this(DateTime.Today) { }
		public RecurrenceInfo(DateTime start) { Start = start; End = start; }
		public Guid Id { get; set; } = Guid.NewGuid();
		public RecurrenceType Type { get; set; }
		public RecurrenceRange Range { get; set; }
		public DateTime Start { get; set; }
		public DateTime End { get; set; }
		public TimeSpan Duration { get; set; }
		public int Periodicity { get; set; } = 1;
		public int OccurrenceCount { get; set; } = 1;
		public int DayNumber { get; set; } = 1;
		public int Month { get; set; } = 1;
		public WeekDays WeekDays { get; set; } = WeekDays.Monday;
		public WeekOfMonth WeekOfMonth { get; set; }
		public bool AllDay { get; set; }
		public void CopyFrom(RecurrenceInfo src) { Id = src.Id; Type = src.Type; Range = src.Range; Start = src.Start; End = src.End; Duration = src.Duration; Periodicity = src.Periodicity; OccurrenceCount = src.OccurrenceCount; DayNumber = src.DayNumber; Month = src.Month; WeekDays = src.WeekDays; WeekOfMonth = src.WeekOfMonth; AllDay = src.AllDay; }
		public object Clone() { RecurrenceInfo r = new RecurrenceInfo(); r.CopyFrom(this); return r; }
		/// <summary>
		/// Only Id, Type and Periodicity are written, and FromXml below reads back just these
		/// three. The DevExpress RecurrenceInfo XML also carries the start, end, range, occurrence
		/// count, week days and the other rule settings, so in this stub those settings are not
		/// kept in a bound RecurrenceInfo field.
		/// </summary>
		public string ToXml() { return "<RecurrenceInfo Id=\"" + Id + "\" Type=\"" + (int)Type + "\" Periodicity=\"" + Periodicity + "\" />"; }
		public static RecurrenceInfo FromXml(string val) {
			if (string.IsNullOrEmpty(val)) return null;
			try {
				System.Xml.XmlDocument doc = new System.Xml.XmlDocument(); doc.LoadXml(val);
				System.Xml.XmlElement e = doc.DocumentElement; RecurrenceInfo r = new RecurrenceInfo();
				if (e.HasAttribute("Id")) r.Id = new Guid(e.GetAttribute("Id"));
				if (e.HasAttribute("Type")) r.Type = (RecurrenceType)int.Parse(e.GetAttribute("Type"));
				if (e.HasAttribute("Periodicity")) r.Periodicity = int.Parse(e.GetAttribute("Periodicity"));
				return r;
			} catch (Exception) { return null; }
		}
	}
	public class AppointmentBaseCollection : CollectionBase {
		int lockCount;
		public event EventHandler CollectionChanged;
		public Appointment this[int index] { get { return (Appointment)InnerList[index]; } }
		public int Add(Appointment apt) { if (InnerList.Contains(apt)) return InnerList.IndexOf(apt); return List.Add(apt); }
		public void AddRange(ICollection apts) { BeginUpdate(); foreach (Appointment a in apts) Add(a); EndUpdate(); }
		public bool Contains(Appointment apt) { return InnerList.Contains(apt); }
		public int IndexOf(Appointment apt) { return InnerList.IndexOf(apt); }
		public void Remove(Appointment apt) { if (InnerList.Contains(apt)) List.Remove(apt); }
		public void Sort(IComparer comparer) { InnerList.Sort(comparer); }
		public void BeginUpdate() { lockCount++; }
		public void EndUpdate() { if (lockCount > 0 && --lockCount == 0) OnChanged(); }
		/// <summary>The first appointment after (forward) or the last before the interval's start.</summary>
		public Appointment FindNearest(TimeInterval interval, bool forward) {
			Appointment result = null;
			foreach (Appointment a in InnerList) {
				if (forward && a.Start >= interval.Start && (result == null || a.Start < result.Start)) result = a;
				if (!forward && a.Start < interval.Start && (result == null || a.Start > result.Start)) result = a;
			}
			return result;
		}
		protected override void OnInsertComplete(int index, object value) { OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
		protected override void OnClearComplete() { OnChanged(); }
		void OnChanged() { if (lockCount == 0 && CollectionChanged != null) CollectionChanged(this, EventArgs.Empty); }
	}
	public class AppointmentCollection : PersistentObjectCollection {
		SchedulerStorage storage;
		public AppointmentCollection(SchedulerStorage storage) { this.storage = storage; }
		public int Add(Appointment apt) { return base.Add(apt); }
		public void AddRange(ICollection apts) { if (storage != null) storage.BeginUpdate(); try { foreach (Appointment a in apts) Add(a); } finally { if (storage != null) storage.EndUpdate(); } }
		public void Remove(Appointment apt) { base.Remove(apt); }
		public bool Contains(Appointment apt) { return base.Contains(apt); }
		public bool IsNewAppointment(Appointment apt) { return !InnerList.Contains(apt); }
		public AppointmentBaseCollection GetExceptions(Appointment pattern) { return pattern.GetExceptions(); }
		/// <summary>Occurrence number recurrenceIndex of a pattern (every Periodicity days, weeks, months or years).</summary>
		public Appointment GetOccurrence(Appointment pattern, int recurrenceIndex) {
			RecurrenceInfo ri = pattern.RecurrenceInfo;
			if (ri == null) return null;
			Appointment a = new Appointment(AppointmentType.Occurrence);
			a.CopyFrom(pattern); a.SetTypeCore(AppointmentType.Occurrence);
			int n = recurrenceIndex * Math.Max(1, ri.Periodicity);
			a.Start = ri.Type == RecurrenceType.Yearly ? pattern.Start.AddYears(n) : ri.Type == RecurrenceType.Monthly ? pattern.Start.AddMonths(n) : pattern.Start.AddDays(n * (ri.Type == RecurrenceType.Weekly ? 7 : 1));
			a.pattern = pattern; a.recurrenceIndex = recurrenceIndex;
			return a;
		}
		public Appointment CreateException(Appointment pattern, AppointmentType type, int recurrenceIndex) {
			Appointment a = GetOccurrence(pattern, recurrenceIndex);
			if (a == null) return null;
			a.SetTypeCore(type);
			pattern.RegisterException(a);
			return a;
		}
		public void RestoreOccurrence(Appointment apt) { if (apt.RecurrencePattern != null) apt.RecurrencePattern.GetExceptions().Remove(apt); }
		public AppointmentBaseCollection GetConflicts(Appointment appointment, TimeInterval interval) {
			AppointmentBaseCollection result = new AppointmentBaseCollection();
			foreach (Appointment a in InnerList)
				if (a != appointment && a.Interval.IntersectsWithExcludingBounds(interval) && object.Equals(a.ResourceId, appointment.ResourceId)) result.Add(a);
			return result;
		}
		public bool IsIntersecting(TimeInterval interval, Resource resource) {
			foreach (Appointment a in InnerList) if (a.Interval.IntersectsWithExcludingBounds(interval) && Resource.MatchIds(resource, a.ResourceId)) return true;
			return false;
		}
		public static bool AreIntersecting(Appointment a, Appointment b) { return a.Interval.IntersectsWithExcludingBounds(b.Interval); }
		/// <summary>Appointments that touch [start, end), with the occurrences of recurring ones.</summary>
		public AppointmentBaseCollection GetAppointments(DateTime start, DateTime end) {
			AppointmentBaseCollection result = new AppointmentBaseCollection();
			TimeInterval range = new TimeInterval(start, end);
			foreach (Appointment a in InnerList) {
				if (a.Type == AppointmentType.Pattern) {
					for (int i = 0; i < 1000; i++) {
						Appointment o = GetOccurrence(a, i);
						if (o == null || o.Start >= end) break;
						if (a.RecurrenceInfo.Range == RecurrenceRange.OccurrenceCount && i >= a.RecurrenceInfo.OccurrenceCount) break;
						if (a.RecurrenceInfo.Range == RecurrenceRange.EndByDate && o.Start > a.RecurrenceInfo.End) break;
						if (o.Interval.IntersectsWithExcludingBounds(range)) result.Add(o);
					}
				} else if (a.Interval.IntersectsWithExcludingBounds(range) || a.Start == start) result.Add(a);
			}
			result.Sort(Appointment.DefaultComparer);
			return result;
		}
	}
	#endregion

	#region Labels and statuses
	/// <summary>A collection that reports each change through CollectionChanged.</summary>
	public class NotifyingCollection : CollectionBase {
		public event EventHandler CollectionChanged;
		protected override void OnInsertComplete(int index, object value) { OnChanged(); }
		protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
		protected override void OnClearComplete() { OnChanged(); }
		void OnChanged() { if (CollectionChanged != null) CollectionChanged(this, EventArgs.Empty); }
	}
	public class AppointmentLabel {
		public AppointmentLabel(Color color, string displayName, string menuCaption) { Color = color; DisplayName = displayName; MenuCaption = menuCaption; }
		public Color Color { get; set; }
		public string DisplayName { get; set; }
		public string MenuCaption { get; set; }
		public Bitmap CreateBitmap(int width, int height) {
			Bitmap b = new Bitmap(width, height);
			using (Graphics g = Graphics.FromImage(b)) { using (Brush br = new SolidBrush(Color)) g.FillRectangle(br, 0, 0, width - 1, height - 1); g.DrawRectangle(Pens.Gray, 0, 0, width - 1, height - 1); }
			return b;
		}
	}
	public class AppointmentLabelCollection : NotifyingCollection {
		public AppointmentLabel this[int index] { get { return index >= 0 && index < Count ? (AppointmentLabel)InnerList[index] : null; } }
		public int Add(AppointmentLabel label) { return List.Add(label); }
		public int IndexOf(AppointmentLabel label) { return InnerList.IndexOf(label); }
		public void LoadDefaults() {
			Clear();
			Color[] colors = { AppointmentLabelColor.None, AppointmentLabelColor.Important, AppointmentLabelColor.Business, AppointmentLabelColor.Personal, AppointmentLabelColor.Vacation, AppointmentLabelColor.MustAttend, AppointmentLabelColor.TravelRequired, AppointmentLabelColor.NeedsPreparation, AppointmentLabelColor.Birthday, AppointmentLabelColor.Anniversary, AppointmentLabelColor.PhoneCall };
			string[] names = { "None", "Important", "Business", "Personal", "Vacation", "Must Attend", "Travel Required", "Needs Preparation", "Birthday", "Anniversary", "Phone Call" };
			for (int i = 0; i < colors.Length; i++) Add(new AppointmentLabel(colors[i], names[i], "&" + names[i]));
		}
		public bool HasDefaultContent() { AppointmentLabelCollection d = new AppointmentLabelCollection(); d.LoadDefaults(); if (d.Count != Count) return false; for (int i = 0; i < Count; i++) if (d[i].Color != this[i].Color || d[i].DisplayName != this[i].DisplayName) return false; return true; }
	}
	public class AppointmentStatus {
		Brush brush;
		public AppointmentStatus(AppointmentStatusType type, Color color, string displayName) : this(type, color, displayName, displayName) { }
		public AppointmentStatus(AppointmentStatusType type, Color color, string displayName, string menuCaption) { Type = type; Color = color; DisplayName = displayName; MenuCaption = menuCaption; }
		public AppointmentStatusType Type { get; set; }
		public Color Color { get { return color; } set { color = value; brush = null; } }
		Color color;
		public string DisplayName { get; set; }
		public string MenuCaption { get; set; }
		public Brush Brush { get { return brush ?? (brush = new SolidBrush(color)); } set { brush = value; } }
		public Bitmap CreateBitmap(int width, int height) {
			Bitmap b = new Bitmap(width, height);
			using (Graphics g = Graphics.FromImage(b)) { g.FillRectangle(Brush, 0, 0, width - 1, height - 1); g.DrawRectangle(Pens.Gray, 0, 0, width - 1, height - 1); }
			return b;
		}
	}
	public class AppointmentStatusCollection : NotifyingCollection {
		public AppointmentStatus this[int index] { get { return index >= 0 && index < Count ? (AppointmentStatus)InnerList[index] : null; } }
		public int Add(AppointmentStatus status) { return List.Add(status); }
		public int IndexOf(AppointmentStatus status) { return InnerList.IndexOf(status); }
		public AppointmentStatus GetDefaultStatus(AppointmentStatusType type) { foreach (AppointmentStatus s in InnerList) if (s.Type == type) return s; return null; }
		public void LoadDefaults() {
			Clear();
			Add(new AppointmentStatus(AppointmentStatusType.Free, Color.White, "Free"));
			Add(new AppointmentStatus(AppointmentStatusType.Tentative, Color.FromArgb(128, 128, 255), "Tentative"));
			Add(new AppointmentStatus(AppointmentStatusType.Busy, Color.Blue, "Busy"));
			Add(new AppointmentStatus(AppointmentStatusType.OutOfOffice, Color.Purple, "Out Of Office"));
		}
		public bool HasDefaultContent() { AppointmentStatusCollection d = new AppointmentStatusCollection(); d.LoadDefaults(); if (d.Count != Count) return false; for (int i = 0; i < Count; i++) if (d[i].Type != this[i].Type || d[i].DisplayName != this[i].DisplayName) return false; return true; }
	}
	#endregion

	#region Reminders
	public class Reminder {
		public Reminder(Appointment apt) { Appointment = apt; }
		public Appointment Appointment { get; private set; }
		public TimeSpan TimeBeforeStart { get; set; } = TimeSpan.FromMinutes(15);
		public DateTime AlertTime { get { return Appointment.Start - TimeBeforeStart; } }
		public bool Dismissed { get; set; }
	}
	public class ReminderAlertNotification {
		public ReminderAlertNotification(Reminder reminder) { Reminder = reminder; }
		public Reminder Reminder { get; private set; }
	}
	public class ReminderAlertNotificationCollection : CollectionBase {
		public int Add(ReminderAlertNotification n) { return InnerList.Add(n); }
	}
	/// <summary>Watches the appointments that have reminders and raises ReminderAlert when one falls due.</summary>
	public class ReminderEngine : IDisposable {
		ArrayList reminders = new ArrayList();
		System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 15000 };
		public event ReminderEventHandler ReminderAlert;
		public ReminderEngine() { timer.Tick += delegate { Check(DateTime.Now); }; }
		public bool Enabled { get { return timer.Enabled; } set { timer.Enabled = value; } }
		public void OnAppointmentCollectionLoaded(ICollection apts) { reminders.Clear(); OnAppointmentsInserted(apts); }
		public void OnAppointmentCollectionCleared() { reminders.Clear(); }
		public void OnAppointmentsInserted(ICollection apts) { foreach (Appointment a in apts) if (a.HasReminder && !reminders.Contains(a.Reminder)) reminders.Add(a.Reminder); }
		public void OnAppointmentsChanged(ICollection apts) { OnAppointmentsDeleted(apts); OnAppointmentsInserted(apts); }
		public void OnAppointmentsDeleted(ICollection apts) { foreach (Appointment a in apts) for (int i = reminders.Count - 1; i >= 0; i--) if (((Reminder)reminders[i]).Appointment == a) reminders.RemoveAt(i); }
		public void Check(DateTime now) {
			ReminderAlertNotificationCollection alerts = new ReminderAlertNotificationCollection();
			foreach (Reminder r in reminders) if (!r.Dismissed && r.AlertTime <= now) { r.Dismissed = true; alerts.Add(new ReminderAlertNotification(r)); }
			if (alerts.Count > 0 && ReminderAlert != null) ReminderAlert(this, new ReminderEventArgs(alerts));
		}
		public void Dispose() { timer.Dispose(); }
	}
	#endregion
}

namespace DevExpress.XtraScheduler.Native {
	/// <summary>The appointment properties a field can be bound to, in the order they are loaded (Start before End).</summary>
	public enum AppointmentMappingType { Type, Start, End, AllDay, Description, Label, Location, RecurrenceInfo, ReminderInfo, ResourceId, Status, Subject }
	/// <summary>Reads and writes one appointment property by its mapping type.</summary>
	public class AppointmentPropertyMapping : MappingBase {
		AppointmentMappingType type;
		public AppointmentPropertyMapping(AppointmentMappingType type) { this.type = type; }
		public override string Name { get { return type.ToString(); } }
		/// <summary>
		/// ReminderInfo is written as a bare TimeSpan string and read back only when it parses as
		/// one. DevExpress keeps reminders in this field as XML, and such XML fails TryParse here
		/// and leaves the appointment without a reminder.
		/// </summary>
		public override object GetValue(PersistentObject obj) {
			Appointment a = (Appointment)obj;
			switch (type) {
				case AppointmentMappingType.AllDay: return a.AllDay;
				case AppointmentMappingType.Description: return a.Description;
				case AppointmentMappingType.End: return a.End;
				case AppointmentMappingType.Label: return a.LabelId;
				case AppointmentMappingType.Location: return a.Location;
				case AppointmentMappingType.RecurrenceInfo: return a.RecurrenceInfo == null ? null : a.RecurrenceInfo.ToXml();
				case AppointmentMappingType.ReminderInfo: return a.HasReminder ? a.Reminder.TimeBeforeStart.ToString() : null;
				case AppointmentMappingType.ResourceId: return a.ResourceId;
				case AppointmentMappingType.Start: return a.Start;
				case AppointmentMappingType.Status: return a.StatusId;
				case AppointmentMappingType.Subject: return a.Subject;
				default: return (int)a.Type;
			}
		}
		public override void SetValue(PersistentObject obj, object v) {
			Appointment a = (Appointment)obj;
			switch (type) {
				case AppointmentMappingType.AllDay: a.AllDay = Convert.ToBoolean(v); break;
				case AppointmentMappingType.Description: a.Description = Convert.ToString(v); break;
				case AppointmentMappingType.End: a.End = Convert.ToDateTime(v); break;
				case AppointmentMappingType.Label: a.LabelId = Convert.ToInt32(v); break;
				case AppointmentMappingType.Location: a.Location = Convert.ToString(v); break;
				case AppointmentMappingType.RecurrenceInfo: RecurrenceInfo ri = RecurrenceInfo.FromXml(Convert.ToString(v)); if (ri != null && a.RecurrenceInfo != null) a.RecurrenceInfo.CopyFrom(ri); break;
				case AppointmentMappingType.ReminderInfo: TimeSpan t; if (TimeSpan.TryParse(Convert.ToString(v), out t)) { a.HasReminder = true; a.Reminder.TimeBeforeStart = t; } break;
				case AppointmentMappingType.ResourceId: a.ResourceId = v; break;
				case AppointmentMappingType.Start: a.Start = Convert.ToDateTime(v); break;
				case AppointmentMappingType.Status: a.StatusId = Convert.ToInt32(v); break;
				case AppointmentMappingType.Subject: a.Subject = Convert.ToString(v); break;
			}
		}
	}
	public abstract class ResourceMappingBase : MappingBase {
		public override object GetValue(PersistentObject obj) { return Get((Resource)obj); }
		public override void SetValue(PersistentObject obj, object value) { Set((Resource)obj, value); }
		protected abstract object Get(Resource r);
		protected abstract void Set(Resource r, object value);
	}
	public class ResourceIdMapping : ResourceMappingBase {
		public override string Name { get { return "Id"; } }
		protected override object Get(Resource r) { return r.Id; }
		protected override void Set(Resource r, object value) { r.Id = value; }
	}
	public class ResourceCaptionMapping : ResourceMappingBase {
		public override string Name { get { return "Caption"; } }
		protected override object Get(Resource r) { return r.Caption; }
		protected override void Set(Resource r, object value) { r.Caption = Convert.ToString(value); }
	}
	public class ResourceColorMapping : ResourceMappingBase {
		public override string Name { get { return "Color"; } }
		protected override object Get(Resource r) { return r.Color.ToArgb(); }
		protected override void Set(Resource r, object value) { r.Color = value is Color ? (Color)value : Color.FromArgb(Convert.ToInt32(value)); }
	}
	public static class AppointmentLabelColor {
		public static readonly Color None = Color.White;
		public static readonly Color Important = Color.FromArgb(255, 194, 190);
		public static readonly Color Business = Color.FromArgb(168, 213, 255);
		public static readonly Color Personal = Color.FromArgb(193, 244, 156);
		public static readonly Color Vacation = Color.FromArgb(243, 228, 199);
		public static readonly Color MustAttend = Color.FromArgb(244, 206, 147);
		public static readonly Color TravelRequired = Color.FromArgb(199, 244, 255);
		public static readonly Color NeedsPreparation = Color.FromArgb(207, 219, 152);
		public static readonly Color Birthday = Color.FromArgb(224, 207, 233);
		public static readonly Color Anniversary = Color.FromArgb(141, 233, 223);
		public static readonly Color PhoneCall = Color.FromArgb(255, 247, 165);
	}
}
