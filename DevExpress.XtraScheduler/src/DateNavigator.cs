/*
 * Keeps a calendar control in step with a scheduler. It follows the scheduler's visible interval
 * and active view, shows days that hold appointments in bold, and turns the user's date selection
 * into a day, week or month view on the scheduler. Assigning SchedulerControl moves the event
 * subscriptions to the new control and its storage, then rebuilds the map of appointment dates.
 * Storage and appointment events rebuild that map too; the bolded info args read it when they
 * create day cells, and the painter draws flagged cells in bold. The two menu item classes add an
 * Update event that callers raise on demand through GenerateUpdateEvent.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using DevExpress.XtraEditors;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.Calendar;
namespace DevExpress.XtraScheduler {
	#region DateNavigator
	[
	ToolboxItem(true),
	DesignerAttribute("DevExpress.XtraScheduler.Design.XtraSchedulerSuiteControlDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(DevExpress.XtraScheduler.DateNavigator), "Images.datenavigator.bmp")
	]
	public class DateNavigator : DateControl, ISupportInitialize {
		#region Fields
		/// <summary>
		/// The storage is cached apart from schedulerControl.Storage so that its handlers can still
		/// be detached from the old storage after the scheduler reports a storage change.
		/// </summary>
		SchedulerControl schedulerControl;
		SchedulerStorage storage;
		bool boldAppointmentDates = true;
		/// <summary>
		/// Keys are the Start of each day interval that an appointment touches, and each value is
		/// true. Cells look up their date and treat a non-null result as bold.
		/// </summary>
		Hashtable appointmentDatesMap = new Hashtable();
		bool printNavigator = false;
		/// <summary>
		/// Set between BeginInit and EndInit. While it is set, UpdateAppointmentDatesMap only
		/// clears the map, and EndInit rebuilds it once.
		/// </summary>
		bool isLoading = false;
		#endregion
		public DateNavigator() {
			// SystemEvents.TimeChanged is a static event, so the handler keeps this control
			// reachable until Dispose removes it.
			SystemEvents.TimeChanged += new EventHandler(OnTimeChanged);
		}
		#region SchedulerControl
		[
		DefaultValue(null),
		Category("Scheduler"),
		Description("Gets or sets the scheduler control which is assigned to the Date Navigator.")
		]
		public SchedulerControl SchedulerControl {
			get { return schedulerControl; }
			set {
				if (schedulerControl == value)
					return;
				// The old control is still in the field here, so UnsubscribeEvents detaches from
				// the old control and from its cached storage. The storage must be updated before
				// SubscribeEvents, which reads it.
				UnsubscribeEvents();
				this.schedulerControl = value;
				this.storage = schedulerControl == null ? null : schedulerControl.Storage;
				SubscribeEvents();
				UpdateAppointmentDatesMap();
			}
		}
		#endregion
		protected internal new CalendarCollection Calendars { get { return base.Calendars; } }
		[Description("Gets the day which the Date Navigator's week starts from.")]
		public override DayOfWeek FirstDayOfWeek { get { return SchedulerControl == null ? DateTimeHelper.FirstDayOfWeek : SchedulerControl.FirstDayOfWeek; } }
		#region Multiselect
		[
		Category("Behavior"),
		Description("Gets or sets a value indicating if end-users can select several dates at the same time in the Date Navigator."),
		DefaultValue(true)
		]
		public new bool Multiselect {
			get { return base.Multiselect; }
			set { base.Multiselect = value; }
		}
		#endregion
		#region ShowWeekNumbers
		[
		Description("Gets or sets a value indicating if week numbers will be shown in the Date Navigator."),
		DefaultValue(true)
		]
		public new bool ShowWeekNumbers {
			get { return base.ShowWeekNumbers; }
			set { base.ShowWeekNumbers = value; }
		}
		#endregion
		#region BoldAppointmentDates
		[
		Description("Gets or sets a value indicating if the dates which contain appointments should be shown in bold."),
		DefaultValue(true),
		Category("Scheduler")
		]
		public bool BoldAppointmentDates {
			get { return boldAppointmentDates; }
			set {
				if (boldAppointmentDates == value)
					return;
				boldAppointmentDates = value;
				UpdateAppointmentDatesMap();
				LayoutChanged();
			}
		}
		#endregion
		#region AppointmentDatesMap
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		internal Hashtable AppointmentDatesMap { get { return appointmentDatesMap; } }
		#endregion
		protected override bool RecalcStartDate { get { return false; } }
		#region PrintNavigator
		protected internal bool PrintNavigator {
			get { return printNavigator; }
			set {
				if (printNavigator == value)
					return;
				printNavigator = value;
				LayoutChanged();				
			}
		}
		#endregion
		protected override bool ShouldSerializeDateTime() {
			// With a scheduler attached, the displayed date follows the scheduler through
			// SyncNavigatorWithScheduler, so the date is not serialized.
			return schedulerControl == null;
		}
		#region ISupportInitialize Members
		public void BeginInit() {
			isLoading = true;
		}
		public void EndInit() {
			isLoading = false;
			UpdateAppointmentDatesMap();
		}
		#endregion
		protected override void Init() {
			ShowWeekNumbers = true;
			base.Init();
			Multiselect = true;
		}
		#region SubscribeEvents/UnsubscribeEvents
		/// <summary>
		/// Does nothing without a scheduler. Otherwise it hooks the scheduler's view, option and
		/// storage-change events and then the current storage's appointment events.
		/// </summary>
		void SubscribeEvents() {
			if (schedulerControl == null)
				return;
			this.schedulerControl.OptionsView.Changed += new BaseOptionChangedEventHandler(OnOptionsViewChanged);
			this.schedulerControl.VisibleIntervalChanged += new EventHandler(OnVisibleIntervalChanged);
			this.schedulerControl.ActiveViewChanged += new EventHandler(OnActiveViewChanged);
			schedulerControl.StorageChanged += new EventHandler(OnStorageChanged);
			SubscribeSchedulerEvents();
		}
		void UnsubscribeEvents() {
			if (schedulerControl == null)
				return;
			// Removing a newly created delegate works because delegate removal matches by target
			// and method, not by instance.
			schedulerControl.ActiveViewChanged -= new EventHandler(OnActiveViewChanged);
			schedulerControl.VisibleIntervalChanged -= new EventHandler(OnVisibleIntervalChanged);
			schedulerControl.OptionsView.Changed -= new BaseOptionChangedEventHandler(OnOptionsViewChanged);
			schedulerControl.StorageChanged -= new EventHandler(OnStorageChanged);
			UnsubscribeSchedulerEvents();
		}
		void SubscribeSchedulerEvents() {
			if (storage == null)
				return;
			// Clearing, loading, deleting, inserting and changing appointments all lead to a full
			// rebuild of the dates map, not an incremental update.
			this.storage.AppointmentCollectionCleared += new EventHandler(OnAppointmentsCollectionChanged);
			this.storage.AppointmentCollectionLoaded += new EventHandler(OnAppointmentsCollectionChanged);
			this.storage.AppointmentsDeleted += new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
			this.storage.AppointmentsInserted += new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
			this.storage.AppointmentsChanged += new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
		}
		void UnsubscribeSchedulerEvents() {
			if (storage == null)
				return;
			this.storage.AppointmentCollectionCleared -= new EventHandler(OnAppointmentsCollectionChanged);
			this.storage.AppointmentCollectionLoaded -= new EventHandler(OnAppointmentsCollectionChanged);
			this.storage.AppointmentsDeleted -= new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
			this.storage.AppointmentsInserted -= new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
			this.storage.AppointmentsChanged -= new PersistentObjectsEventHandler(this.OnAppointmentsChanged);
		}
		#endregion
		#region OnVisibleIntervalChanged
		void OnVisibleIntervalChanged(object sender, EventArgs e) {
			SyncNavigatorWithScheduler();
		}
		#endregion
		#region OnActiveViewChanged
		void OnActiveViewChanged(object sender, EventArgs e) {
			SyncNavigatorWithScheduler();
		}
		#endregion
		#region OnStorageChanged
		void OnStorageChanged(object sender, EventArgs e) {
			// This must run before storage is reassigned, because afterwards the old storage would
			// no longer be reachable to detach from.
			UnsubscribeSchedulerEvents();
			storage = this.SchedulerControl.Storage;
			SubscribeSchedulerEvents();
			UpdateAppointmentDatesMap();
		}
		#endregion
		#region OnAppointmentsCollectionChanged
		void OnAppointmentsCollectionChanged(object sender, EventArgs e) {
			UpdateAppointmentDatesMap();
		}
		#endregion
		#region OnAppointmentsChanged
		void OnAppointmentsChanged(object sender, PersistentObjectsEventArgs e) {
			UpdateAppointmentDatesMap();
		}
		#endregion
		#region UpdateAppointmentDatesMap
		/// <summary>
		/// Rebuilds the bold-date map for the displayed range. The map is cleared first, so while
		/// bolding is off or loading is in progress the map stays empty and every cell draws
		/// normal. An early return skips LayoutChanged; the BoldAppointmentDates setter calls it
		/// itself.
		/// </summary>
		void UpdateAppointmentDatesMap() {
			appointmentDatesMap.Clear();
			if (!boldAppointmentDates || isLoading)
				return;
			if (storage != null) {
				// EndDate is the last displayed day, so one day is added to make the range end
				// exclusive and include that whole day.
				TimeInterval range = new TimeInterval(StartDate, EndDate + DateTimeHelper.DaySpan);
				AppointmentBaseCollection appointments = storage.GetAppointments(range);
				TimeIntervalCollectionEx intervals = new TimeIntervalCollectionEx();
				int count = appointments.Count;
				for (int i = 0; i < count; i++) {
					TimeInterval time = appointments[i].Interval;
					// Each appointment is clipped to the range. One that spans the whole range
					// becomes the range. One that starts before it keeps its end, so a range
					// starting the 1st and an appointment from the 27th of the previous month to
					// the 2nd give the 1st to the 2nd. One that ends after the range keeps its
					// start.
					if (time.Contains(range))
						time = range;
					else if (time.Start < range.Start)
						time = new TimeInterval(range.Start, time.End);
					else if (time.End > range.End)
						time = new TimeInterval(time.Start, range.End);
					intervals.Add(time);
				}
				// The clipped intervals are added to a day collection, and the Start of each
				// resulting entry becomes a key in the map.
				DayIntervalCollection days = new DayIntervalCollection();
				days.AddRange(intervals);
				AddDaysToAppointmentDatesMap(days);
			}
			LayoutChanged();
		}
		#endregion
		#region AddDaysToAppointmentDatesMap
		void AddDaysToAppointmentDatesMap(DayIntervalCollection days) {
			int count = days.Count;
			for (int i = 0; i < count; i++)
				appointmentDatesMap[days[i].Start] = true;
		}
		#endregion
		#region Sync
		/// <summary>
		/// Runs only from scheduler event handlers, so SchedulerControl is non-null here. The
		/// view's end is exclusive, so one day is subtracted: a visible span from Monday 00:00 to
		/// the next Monday 00:00 gives Monday through Sunday. If that span falls outside the
		/// displayed months, the navigator jumps to the month of the scheduler's start, and the map
		/// is rebuilt for the new range.
		/// </summary>
		void SyncNavigatorWithScheduler() {
			SchedulerViewBase view = SchedulerControl.ActiveView;
			TimeInterval viewInterval = new TimeInterval(view.VisibleIntervals.Start, view.VisibleIntervals.End);
			DateTime schedulerStartDate = viewInterval.Start.Date;
			DateTime schedulerEndDate = viewInterval.End.Date - DateTimeHelper.DaySpan;
			if (schedulerStartDate < StartDate || schedulerEndDate > EndDate) {
				this.fStartDate = GetFirstDayOfMonth(schedulerStartDate);
				UpdateAppointmentDatesMap();
			}
			UpdateSelection();
			LayoutChanged();
		}
		/// <summary>
		/// Replaces the selection with the start of each day in the active view's visible
		/// intervals, so the highlighted days match what the scheduler shows.
		/// </summary>
		void UpdateSelection() {
			DayIntervalCollection intervals = new DayIntervalCollection();
			intervals.AddRange(SchedulerControl.ActiveView.VisibleIntervals);
			Selection.Clear();
			int count = intervals.Count;
			for (int i = 0; i < count; i++)
				Selection.Add(intervals[i].Start);
		}
		#endregion
		#region OnOptionsViewChanged
		void OnOptionsViewChanged(object sender, BaseOptionChangedEventArgs e) {			
			LayoutChanged();
		}
		#endregion
		#region OnTimeChanged
		void OnTimeChanged(object sender, EventArgs e) {
			LayoutChanged();
		}
		#endregion
		protected override void Dispose(bool disposing) {
			SystemEvents.TimeChanged -= new EventHandler(OnTimeChanged);
			base.Dispose(disposing);
		}
		/// <summary>
		/// The painter choice depends on BoldAppointmentDates at the time the painter is created.
		/// </summary>
		protected override DateEditPainter CreatePainter() {
			if (BoldAppointmentDates)
				return new DateNavigatorPainter(this);
			return base.CreatePainter();
		}
		protected override DateEditInfoArgs CreateInfoArgs() {
			// Print mode takes precedence. The print args derive from the bolded args, so bold
			// lookups still happen, but the map is empty when bolding is off.
			if (PrintNavigator)
				return new DateNavigatorPrintInfoArgs(this);
			else
				if (BoldAppointmentDates)
					return new DateNavigatorBoldedInfoArgs(this);
				else
					return new DateNavigatorInfoArgs(this);
		}
		protected override void OnDateTimeCommit(object value, bool cleared) {
			base.OnDateTimeCommit(value, cleared);
			SyncSelection();
		}
		protected override void RaiseEditDateModified(bool recalcLayout) {
			// A layout recalculation can change the displayed range, so the map is rebuilt before
			// the base class raises the event.
			if (recalcLayout)
				UpdateAppointmentDatesMap();
			base.RaiseEditDateModified(recalcLayout);
		}
		protected override void OnEditDateChanged() {
			base.OnEditDateChanged();
			SyncSelection();
		}
		/// <summary>
		/// With a scheduler attached, navigation moves the scheduler's visible intervals instead of
		/// the navigator's date. The offset uses calendar arithmetic from the visible start:
		/// starting on the 31st and adding one month lands on the last day of a shorter month, so
		/// the shift is fewer than 31 days.
		/// </summary>
		protected override void ChangeEditDateCore(int yearOffset, int monthOffset, int daysOffset) {
			if (SchedulerControl == null) {
				base.ChangeEditDateCore(yearOffset, monthOffset, daysOffset);
				return;
			}
			DateTime date = this.SchedulerControl.ActiveView.VisibleIntervals.Start;
			date = date.AddYears(yearOffset);
			date = date.AddMonths(monthOffset);
			date = date.AddDays(daysOffset);
			TimeSpan span = date - this.SchedulerControl.ActiveView.VisibleIntervals.Start;
			this.SchedulerControl.ActiveView.VisibleIntervals.Shift(span);
		}
		int GetCalendarsCount() {
			if (Calendars == null)
				return 0;
			return Calendars.Count;
		}
		/// <summary>
		/// A layout pass can change how many month calendars fit, which changes StartDate and
		/// EndDate. The map is therefore rebuilt only when the calendar count differs before and
		/// after.
		/// </summary>
		protected override void LayoutChanged() {
			int prevCount = GetCalendarsCount();
			base.LayoutChanged();
			int currCount = GetCalendarsCount();
			if (prevCount != currCount)
				UpdateAppointmentDatesMap();
		}
		#region SyncSelection
		/// <summary>
		/// Pushes the navigator's selection into the scheduler. Every selected date becomes a
		/// one-day interval. Exactly seven whole-week days switch to the week view, any larger
		/// multiple of whole weeks switches to the month view, and anything else switches to the
		/// day view. Handlers are detached for the whole operation, so the view and interval
		/// changes made here do not re-enter SyncNavigatorWithScheduler.
		/// </summary>
		void SyncSelection () {
			if (SchedulerControl == null)
				return;
			UnsubscribeEvents();
			DayIntervalCollection days = new DayIntervalCollection();
			int count = Selection.Count;
			for (int i = 0; i < count; i++)
				days.Add(new TimeInterval(Selection[i], DateTimeHelper.DaySpan));
			CreateSelectionInterval();
			if (IsWholeWeekDays(days)) {
				if (days.Count == 7) {
					this.SchedulerControl.ActiveViewType = SchedulerViewType.Week;
					this.SchedulerControl.WeekView.VisibleIntervals.SetContent(days);
				}
				else {
					this.SchedulerControl.ActiveViewType = SchedulerViewType.Month;
					this.SchedulerControl.MonthView.VisibleIntervals.SetContent(days);
				}
				// After a week or month switch, the selection is re-read from the active view's
				// visible intervals and the layout is refreshed.
				UpdateSelection();
				LayoutChanged();
			}
			else {
				this.SchedulerControl.ActiveViewType = SchedulerViewType.Day;
				this.SchedulerControl.DayView.VisibleIntervals.SetContent(days);
			}
			SubscribeEvents();
		}
		/// <summary>
		/// Treats the days as blocks of seven. Each block's first day must fall on FirstDayOfWeek,
		/// and its seventh entry must be exactly six days later. For example, 14 days starting on a
		/// Monday, with Monday as the week start, pass two checks. An empty list or a count that is
		/// not a multiple of seven fails at once.
		/// </summary>
		bool IsWholeWeekDays(DayIntervalCollection days) {
			if (days.Count == 0)
				return false;
			if (days.Count % 7 != 0)
				return false;	  
			int weekCount = days.Count / 7;
			DayOfWeek dayOfWeek = FirstDayOfWeek;
			TimeSpan span = TimeSpan.FromDays(6);
			int intervalIndex = 0;
			for (int j = 0; j < weekCount; j++) {
				DateTime date = days[intervalIndex].Start;
				if (date.DayOfWeek != dayOfWeek)
					return false;
				if (days[intervalIndex + 6].Start - date != span)
					return false;
				intervalIndex += 7;
			}
			return true; 
		}
		TimeInterval CreateSelectionInterval() {
			return CreateSelectionInterval(SelectionStart.Date, SelectionEnd.Date);
		}
		/// <summary>
		/// Orders the two dates and makes the end exclusive. A start on the 5th and an end on the
		/// 3rd give an interval from the 3rd to the 6th.
		/// </summary>
		TimeInterval CreateSelectionInterval(DateTime selectionStart, DateTime selectionEnd) {
			TimeInterval selection;
			if (selectionStart < selectionEnd)
				selection = new TimeInterval(selectionStart, selectionEnd + DateTimeHelper.DaySpan);
			else
				selection = new TimeInterval(selectionEnd, selectionStart + DateTimeHelper.DaySpan);
			return selection;
		}
		#endregion
		/// <summary>
		/// A selection spanning less than six days keeps its start. Longer drags snap to week
		/// bounds. Dragging forward moves the start to the week start that GetStartOfWeekUI
		/// returns. Dragging backward moves it to that week start plus six days, the last day of
		/// the start's week. With Sunday as the week start, dragging back from a Wednesday to the
		/// Monday of the previous week moves the start to the following Saturday.
		/// </summary>
		protected override DateTime AdjustSelectionStart(DateTime start, DateTime end) {
			TimeSpan weekSpan = TimeSpan.FromDays(6);
			if (end >= start) {
				if (end - start < weekSpan)
					return start;
				else
					return DateTimeHelper.GetStartOfWeekUI(start, FirstDayOfWeek);
			}
			else {
				if (start - end < weekSpan)
					return start;
				else
					return DateTimeHelper.GetStartOfWeekUI(start, FirstDayOfWeek) + weekSpan;
			}
		}
		/// <summary>
		/// Mirrors AdjustSelectionStart for the other end. A long forward drag moves the end to the
		/// last day of its week, and a long backward drag moves it to the first day of its week, so
		/// the selection covers whole weeks.
		/// </summary>
		protected override DateTime AdjustSelectionEnd(DateTime start, DateTime end) {
			TimeSpan weekSpan = TimeSpan.FromDays(6);
			if (end >= start) {
				if (end - start < weekSpan)
					return end;
				else
					return DateTimeHelper.GetStartOfWeekUI(end, FirstDayOfWeek) + weekSpan;
			}
			else {
				if (start - end < weekSpan)
					return end;
				else
					return DateTimeHelper.GetStartOfWeekUI(end, FirstDayOfWeek);
			}
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			if (schedulerControl == null) {
				base.OnKeyDown(e);
				return; 
			}
			// With a scheduler attached, every key goes to the active view, and the base
			// calendar's keyboard handling is bypassed.
			schedulerControl.ActiveView.OnKeyDown(e); 
		}
		protected override void OnTodayButtonClick(object sender, EventArgs e) {
			if (schedulerControl == null) {
				base.OnTodayButtonClick(sender, e);
				return;
			}
			// With a scheduler attached, the Today button moves the scheduler, and the navigator
			// follows through the scheduler's change events.
			schedulerControl.GoToToday();
		}
	}
	#endregion
}
namespace DevExpress.XtraScheduler.Drawing {
	#region DateNavigatorDayNumberCellInfo
	/// <summary>
	/// Day cell that carries a Bold flag. DateNavigatorBoldedInfoArgs sets the flag and
	/// DateNavigatorPainter reads it.
	/// </summary>
	public class DateNavigatorDayNumberCellInfo : DayNumberCellInfo {
		#region Fields
		bool bold = false;
		#endregion
		public DateNavigatorDayNumberCellInfo(DateTime date) : base(date) { }
		#region Bold
		public bool Bold { get { return bold; } set { bold = value; } }
		#endregion
	}
	#endregion
	#region DateNavigatorInfoArgs
	public class DateNavigatorInfoArgs : DateEditInfoArgs {
		#region Fields
		DateNavigator navigator;
		#endregion
		public DateNavigatorInfoArgs(DateNavigator control) : base(control) {
			this.navigator = control;
		}
		#region Calendar
		public new DateNavigator Calendar { get { return (DateNavigator)base.Calendar; } }
		#endregion
		protected override bool IsDateActive(DayNumberCellInfo cell) {
			// Compares only the month number with CurrentMonth, so every cell in the displayed
			// month counts as active.
			return cell.Date.Month == CurrentMonth.Month;
		}
	}
	#endregion
	#region DateNavigatorBoldedInfoArgs
	public class DateNavigatorBoldedInfoArgs : DateNavigatorInfoArgs {
		public DateNavigatorBoldedInfoArgs(DateNavigator control) : base(control) { }
		protected override DayNumberCellInfo CreateDayCell(DateTime date) {
			DateNavigatorDayNumberCellInfo result = new DateNavigatorDayNumberCellInfo(date);
			// The Hashtable indexer returns null for a date with no key, so only days recorded in
			// AppointmentDatesMap are drawn bold.
			result.Bold = (Calendar.AppointmentDatesMap[date] != null);
			return result;
		}
	}
	#endregion
	#region DateNavigatorPrintInfoArgs
	/// <summary>
	/// Print layout: all cells are drawn as active, none as selected, and CanAddDate keeps only
	/// dates in the current month.
	/// </summary>
	public class DateNavigatorPrintInfoArgs : DateNavigatorBoldedInfoArgs {
		public DateNavigatorPrintInfoArgs(DateNavigator control) : base(control) { }
		protected override bool IsDateActive(DayNumberCellInfo cell) {
			return true;
		}
		protected override bool IsDateSelected(DayNumberCellInfo cell) {
			return false;
		}
		int GetFirstDayOffset(DateTime firstMonthDate) {
			// Number of days from the week start back to the month's first day. A month starting
			// on Wednesday gives 3 with a Sunday week start and 2 with a Monday week start. A
			// month starting on Sunday with a Monday week start gives (0 - 1 + 7) % 7 = 6.
			return ((int)firstMonthDate.DayOfWeek - (int)FirstDayOfWeek + 7) % 7;
		}
		public override DateTime GetFirstVisibleDate(DateTime editDate) {
			DateTime firstMonthDate = new DateTime(editDate.Year, editDate.Month, 1);
			TimeSpan firstMonthOffset = TimeSpan.FromDays(-GetFirstDayOffset(firstMonthDate));
			// Guards against going below DateTime.MinValue. The tick check returns
			// DateTime.MinValue before the subtraction could throw, and the catch falls back to
			// the control's MinValue.
			if (firstMonthDate.Ticks + firstMonthOffset.Ticks < 0)
				return DateTime.MinValue;
			try {
				return firstMonthDate + firstMonthOffset;
			} catch (ArgumentOutOfRangeException) {
				return this.MinValue;
			}
		}
		protected override bool CanAddDate(DateTime date) {
			if (!base.CanAddDate(date))
				return false;
			return date.Month == this.CurrentMonth.Month;
		}
	}
	#endregion
	#region DateNavigatorPainter
	public class DateNavigatorPainter : DateEditPainter {
		public DateNavigatorPainter(DateNavigator control) : base(control) { }
		protected override void DrawDayCellText(DayNumberCellInfo cell, Brush brush) {
			DateNavigatorDayNumberCellInfo navCell = cell as DateNavigatorDayNumberCellInfo;
			if (navCell != null && navCell.Bold) {
				// A bold variant of the cell's own font is created for each draw and disposed by
				// the using block. Cells without the flag use the appearance's normal drawing.
				using(Font boldFont = new Font(cell.Appearance.Font, cell.Appearance.Font.Style | FontStyle.Bold)) {
					cell.Cache.DrawString(cell.Text, boldFont, brush, cell.TextBounds, cell.Appearance.TextOptions.GetStringFormat());
				}
			}
			else
				cell.Appearance.DrawString(cell.Cache, cell.Text, cell.TextBounds, brush);
		}
	}
	#endregion
	#region DateNavigatorPrintPainter
	public class DateNavigatorPrintPainter : DateNavigatorPainter {
		public DateNavigatorPrintPainter(DateNavigator control) : base(control) {
		}
		/// <summary>
		/// The header is drawn as month and year text only, and the empty DrawTodayFrame override
		/// leaves out the today frame.
		/// </summary>
		protected override void DrawHeader(CalendarObjectInfoArgs info) {
			DateEditInfoArgs dInfo = info as DateEditInfoArgs;
			dInfo.HeaderAppearance.DrawString(dInfo.Cache, dInfo.CurrentMonth.ToString("MMMM yyyy", dInfo.DateFormat), dInfo.Header);
		}
		protected override void DrawTodayFrame(DevExpress.XtraEditors.Calendar.CalendarObjectInfoArgs info, Rectangle bounds) {
		}
	}
	#endregion
}
namespace DevExpress.XtraScheduler {
	#region SchedulerMenuItem
	/// <summary>
	/// Menu item with an Update event whose handlers are kept in a plain delegate field. Every
	/// shorter constructor chains to the four-argument one, and Id starts as Custom.
	/// </summary>
	public class SchedulerMenuItem : DevExpress.Utils.Menu.DXMenuItem {
		#region Fields
		EventHandler update = null;
		#endregion
		#region Events
		public event EventHandler Update { add { update += value; } remove { update -= value; } }
		#endregion
		public SchedulerMenuItem() : this(String.Empty) {}
		public SchedulerMenuItem(string caption) : this(caption, (EventHandler) null) {}
		public SchedulerMenuItem(string caption, EventHandler click) : this(caption, click, (Image) null) {}
		public SchedulerMenuItem(string caption, EventHandler click, Image image) : this(caption, click, image, (EventHandler) null) {}
		#region Id
		SchedulerMenuItemId id = SchedulerMenuItemId.Custom;
		#endregion
		public SchedulerMenuItem(string caption, EventHandler click, Image image, EventHandler update) : base(caption, click, image) {
			this.update = update;
		}
		[Description("Gets or sets the ID value of the menu item.")]
		public SchedulerMenuItemId Id { get { return id; } set { id = value; } }
		/// <summary>
		/// Raises Update with this item as the sender and does nothing when no handler is attached.
		/// GenerateUpdateEvent is the public way to trigger it.
		/// </summary>
		protected virtual void OnUpdate() {
			if (this.update != null)
				this.update(this, EventArgs.Empty);
		}
		public void GenerateUpdateEvent() {
			OnUpdate();
		}
	}
	#endregion
	#region SchedulerMenuCheckItem
	public class SchedulerMenuCheckItem : DevExpress.Utils.Menu.DXMenuCheckItem {
		#region Fields
		EventHandler update = null;
		#endregion
		#region Events
		public event EventHandler Update { add { update += value; } remove { update -= value; } }
		#endregion
		public SchedulerMenuCheckItem() : this("") {}
		public SchedulerMenuCheckItem(string caption) : this(caption, false) {}
		public SchedulerMenuCheckItem(string caption, bool check, Image image, EventHandler checkedChanged) : this(caption, check, image, checkedChanged, (EventHandler) null) {}
		public SchedulerMenuCheckItem(string caption, bool check) : this(caption, check, (EventHandler) null) {}
		#region Id
		SchedulerMenuItemId id = SchedulerMenuItemId.Custom;
		#endregion
		#region Update
		/// <summary>
		/// Set only while Update handlers run. Check-state changes made during that time skip
		/// base.OnCheckedChanged, so refreshing the check mark does not fire the item's
		/// checked-changed handling.
		/// </summary>
		bool updating = false;
		#endregion
		public SchedulerMenuCheckItem(string caption, bool check, Image image,
		   EventHandler checkedChanged, EventHandler update)
			: base(caption, check, image, checkedChanged) {
			this.update = update;
		}
		/// <summary>
		/// This constructor passes no image or checkedChanged handler to the base, only the caption
		/// and check state.
		/// </summary>
		public SchedulerMenuCheckItem(string caption, bool check, EventHandler update) : base(caption, check) {
			this.update = update;
		}
		public SchedulerMenuItemId Id { get { return id; } set { id = value; } }
		protected virtual void OnUpdate() {
			if (this.update != null) {
				updating = true;
				try {
					this.update(this, EventArgs.Empty);
				}
				finally {
					updating = false;
				}
			}
		}
		public void GenerateUpdateEvent() {
			OnUpdate();
		}
		protected override void OnCheckedChanged() {
			if (!updating)
				base.OnCheckedChanged();
		}
	}
	#endregion
}
