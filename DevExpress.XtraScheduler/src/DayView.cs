/*
 * Builds a scheduler day view that shows one or more consecutive days split into time cells, along
 * with a print variant, the per-day column object and the layout calculators that place headers
 * and columns. DayView holds the settings: day count, a time scale snapped to the time slot
 * collection, and the visible and work time intervals. It subscribes to the Changed event of
 * whichever TimeOfDayInterval objects it currently holds, so edits to those objects cause a
 * relayout. A layout calculator first creates the day headers and cuts their height off the top of
 * the bounds, then creates one column under each day header. Each DayViewColumn then splits itself
 * into all-day area, cells and time line, and builds one cell per visible row of the view info.
 * The print classes copy settings from the control's own day view and swap in print-specific
 * column, layout and paint objects.
 */
#region Using Directives

using System;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Collections.Generic;
using System.Collections.Specialized;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Design;
using DevExpress.Utils.Serializing;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Commands;
using DevExpress.XtraScheduler.Localization;
using DevExpress.Data.Access;
using DevExpress.XtraScheduler.Native;
using DevExpress.Utils.Serializing.Helpers;
using DevExpress.XtraScheduler.Keyboard;
using DevExpress.XtraScheduler.Services.Implementation;
using DevExpress.XtraScheduler.Internal;
using DevExpress.XtraScheduler.Internal.Commands;
#endregion

namespace DevExpress.XtraScheduler {
	#region DayView
	public class DayView : SchedulerViewBase {
		#region Fields

		/// <summary>
		/// Slot values that TimeScale is snapped to by SetTimeScale, so the effective scale is one
		/// of these values or a bound of their range.
		/// </summary>
		TimeSlotCollection timeSlots = new TimeSlotCollection();
		const int DefaultDayCount = 1;
		const bool DefaultShowWorkTimeOnly = false;
		/// <summary>
		/// Used when the stored scale is the MinValue or MaxValue sentinel and there are no slots
		/// to snap to.
		/// </summary>
		static readonly TimeSpan defaultTimeScale = TimeSpan.FromMinutes(30);
		
		int dayCount = DefaultDayCount;
		TimeSpan timeScale = defaultTimeScale;
		/// <summary>
		/// Keeps the value last passed to the TimeScale setter before snapping, so the getter can
		/// snap it again once slots exist.
		/// </summary>
		TimeSpan assignedTimeScale = defaultTimeScale;
		bool appointmentShadows = true;
		bool showWorkTimeOnly = DefaultShowWorkTimeOnly;
		TimeOfDayInterval workTime;
		TimeOfDayInterval visibleTime;
		bool showAllDayArea = true;
		TimeSpan scrollStartTime;
		TimeRulerCollection timeRulers;
		/// <summary>
		/// Measured by the column painter in CreatePainter and read by DayViewColumn.CalcLayout as
		/// the width of the time line strip.
		/// </summary>
		int timeLineWidth;
		#endregion
		/// <summary>
		/// Starts with one default time ruler and the default day and work intervals, subscribes to
		/// their change events, then computes time parameters and layout.
		/// </summary>
		public DayView(SchedulerControl control)
			: base(control) {
			this.timeRulers = new TimeRulerCollection();
			this.timeRulers.Add(new TimeRuler());
			timeRulers.CollectionChanged += OnTimeRulerCollectionChanged;
			this.visibleTime = TimeOfDayInterval.Day;
			this.workTime = WorkTimeInterval.WorkTime;
			// Without these subscriptions, changing the start or end of the interval objects in
			// place would not trigger UpdateLayout.
			SubscribeTimeOfDayIntervalEvents(visibleTime);
			SubscribeTimeOfDayIntervalEvents(workTime);
			TimeParametersChanged();
			UpdateLayout();
		}
		#region Properties

		public override SchedulerViewType Type { get { return SchedulerViewType.Day; } }
		protected override string DefaultDisplayName { get { return SchedulerLocalizer.GetString(SchedulerStringId.ViewDisplayName_Day); } }
		protected override string DefaultMenuCaption { get { return SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_SwitchToDayView); } }
		public override SchedulerMenuItemId MenuItemId { get { return SchedulerMenuItemId.SwitchToDayView; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public DayViewInfo ViewInfo { get { return (DayViewInfo)base.ViewInfo; } }
		[Description("Gets the View's collection of time rulers."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeRulerCollection TimeRulers { get { return this.timeRulers; } }
		[Description("Gets or sets the number of days that are simultaneously displayed within the Day View."), DefaultValue(1), XtraSerializableProperty]
		public virtual int DayCount {
			get { return dayCount; }
			set {
				if (dayCount == value) return;
				// Values below 1 are clamped, so setting 0 or -3 stores 1; the equality test runs
				// before clamping, so setting 0 while the count is 1 still recalculates.
				dayCount = Math.Max(1, value);
				TimeParametersChanged();
				LayoutChanged();
			}
		}
		[Category("Appearance"), Description("Provides access to the properties that control the appearance of the s elements."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new DayViewAppearance Appearance { get { return (DayViewAppearance)base.Appearance; } } 
		[Description("Gets or sets the work time interval for a Day View."), XtraSerializableProperty(XtraSerializationVisibility.Content), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeOfDayInterval WorkTime {
			get { return workTime; }
			set {
				// Moves the change subscription from the old object to the new one, so only the
				// interval currently held raises relayouts.
				if (workTime == value) return;
				UnsubscribeTimeOfDayIntervalEvents(workTime);
				workTime = value;
				SubscribeTimeOfDayIntervalEvents(workTime);
				UpdateLayout();
			}
		}
		[Description("Gets or sets the time of the view's day interval."), XtraSerializableProperty(XtraSerializationVisibility.Content), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeOfDayInterval VisibleTime {
			get {
				// A clone is returned, so callers that edit the result while work-time-only is on
				// do not change WorkTime; the stored visibleTime is kept and returned again once
				// the flag is cleared.
				if (ShowWorkTimeOnly)
					return (TimeOfDayInterval)WorkTime.Clone();
				else
					return visibleTime;
			}
			set {
				if (visibleTime == value) return;
				UnsubscribeTimeOfDayIntervalEvents(visibleTime);
				visibleTime = value;
				SubscribeTimeOfDayIntervalEvents(visibleTime);
				UpdateLayout();
			}
		}
		[Description("Gets or sets a value indicating if the scheduler should show its data only for the working hours in a Day View."), DefaultValue(DefaultShowWorkTimeOnly), XtraSerializableProperty]
		public bool ShowWorkTimeOnly {
			get { return showWorkTimeOnly; }
			set {
				if (showWorkTimeOnly == value) return;
				UnsubscribeTimeOfDayIntervalEvents(visibleTime);
				showWorkTimeOnly = value;
				SubscribeTimeOfDayIntervalEvents(visibleTime);
				UpdateLayout();
			}
		}
		[Description("Gets or sets the time interval for the time zones and time slots in the scheduling area."), XtraSerializableProperty]
		public TimeSpan TimeScale {
			get {
				// MinValue and MaxValue mark a scale that is not resolved yet: if slots exist, the
				// last assigned value is snapped again and stored; otherwise the default is
				// returned without being stored.
				if (timeScale == TimeSpan.MinValue || timeScale == TimeSpan.MaxValue) {
					if (timeSlots.Count > 0) 
						SetTimeScale(assignedTimeScale);
					else
						return defaultTimeScale;
				}
				return timeScale;
			}
			set {
				// The raw value is kept before snapping, and the scroll position returns to the
				// top of the day because the old offset may not match the new scale.
				this.assignedTimeScale = value;
				SetTimeScale(value);
				this.scrollStartTime = TimeSpan.Zero;
				UpdateLayout();
			}
		}		
		protected internal new DayViewPainter Painter { get { return (DayViewPainter)base.Painter; } }
		protected internal new DayViewSelectionController SelectionController { get { return (DayViewSelectionController)base.SelectionController; } }
		/// <summary>
		/// Setting this relayouts only on a real change; SetScrollStartTime writes the same field
		/// without any relayout.
		/// </summary>
		protected internal TimeSpan ScrollStartTime {
			get { return scrollStartTime; }
			set {
				if (scrollStartTime == value)
					return;
				scrollStartTime = value;
				LayoutChanged();
			}
		}
		[Description("Gets the View's collection of time slots."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeSlotCollection TimeSlots { get { return timeSlots; } }
		bool ShouldSerializeTimeSlots() { return !timeSlots.HasDefaultContent(); }
		void ResetTimeSlots() { timeSlots.LoadDefaults(); }
		[Description("Gets or sets a value indicating if shadows are shown for appointments."), DefaultValue(true), XtraSerializableProperty]
		public bool AppointmentShadows {
			get { return appointmentShadows; }
			set {
				if (appointmentShadows == value)
					return;
				appointmentShadows = value;
				// While loading, only the flag is stored; appointments are refreshed only after
				// loading has finished.
				if (!IsLoading)
					ViewInfo.RefreshAppointments();
			}
		}
		[Browsable(false)]
		public new DayIntervalCollection VisibleIntervals { get { return (DayIntervalCollection)base.VisibleIntervals; } }
		[Description("Gets or sets a value which specifies if the All-Day Area is shown when a Scheduler show its data in the Day view."), DefaultValue(true), XtraSerializableProperty]
		public bool ShowAllDayArea {
			get { return showAllDayArea; }
			set {
				if (showAllDayArea == value)
					return;
				showAllDayArea = value;
				UpdateLayout();
			}
		}
		internal int TimeLineWidth { get { return timeLineWidth; } }
		#endregion
		#region Serialization
		/// <summary>
		/// Compares the snapped scale, so an assigned value that snaps to 30 minutes is not
		/// serialized.
		/// </summary>
		bool ShouldSerializeTimeScale() { return timeScale != defaultTimeScale; }
		bool ShouldSerializeVisibleTime() { return !TimeOfDayInterval.Day.Equals(visibleTime); }
		bool ShouldSerializeWorkTime() { return !WorkTimeInterval.WorkTime.Equals(workTime); }
		#region For Compatibility
		/// <summary>
		/// Xtra-prefixed wrappers give the serializer the same decisions as the designer-facing
		/// ShouldSerialize methods.
		/// </summary>
		bool XtraShouldSerializeVisibleTime() { return this.ShouldSerializeVisibleTime(); }
		bool XtraShouldSerializeWorkTime() { return this.ShouldSerializeWorkTime(); }
		#endregion
		#endregion
		public override void Dispose() {
			// Detaches the handler the constructor attached to the time ruler collection.
			this.timeRulers.CollectionChanged -= OnTimeRulerCollectionChanged;
			base.Dispose();
		}
		protected override ViewPainterBase CreatePainter(SchedulerPaintStyle paintStyle) {
			// The time line width is cached here because CalcLayout needs it for every column, and
			// it depends on the painter of the current paint style.
			DayViewPainter painter = (DayViewPainter)paintStyle.CreateDaysPainter(this);
			this.timeLineWidth = painter.ColumnPainter.CalcTimeLineWidth();
			return painter;
		}
		protected override SchedulerViewInfoBase CreateViewInfo() { return new DayViewInfo(this); }
		protected override ViewScrollController CreateScrollController() { return new DayViewScrollController(this); }
		protected override ViewSelectionController CreateSelectionController() { return new DayViewSelectionController(this); }
		protected internal override BaseViewAppearance CreateAppearance() { return new DayViewAppearance(); }
		protected override TimeIntervalCollection CreateTimeIntervalCollection() { return new DayIntervalCollection(); }
		protected internal void SetScrollStartTime(TimeSpan time) { this.scrollStartTime = time; }

		/// <summary>
		/// Covers whole days from midnight: a date at 14:30 with DayCount 3 gives the span from
		/// that day's midnight to midnight three days later.
		/// </summary>
		protected internal override TimeInterval CalcVisibleInterval(DateTime date) {
			return new TimeInterval(date.Date, date.Date.AddDays(this.DayCount));
		}
		/// <summary>
		/// Changes made during loading are skipped here, so they need a later layout pass.
		/// </summary>
		void OnTimeRulerCollectionChanged(object sender, EventArgs e) {
			if (!IsLoading)
				LayoutChanged();
		}
		void OnTimeOfDayIntervalChanged(object sender, EventArgs e) {
			if (!IsLoading)
				UpdateLayout();
		}
		void SubscribeTimeOfDayIntervalEvents(TimeOfDayInterval interval) {
			if (interval == null)
				return;
			interval.Changed += OnTimeOfDayIntervalChanged;
		}
		void UnsubscribeTimeOfDayIntervalEvents(TimeOfDayInterval interval) {
			if (interval == null)
				return;
			interval.Changed -= OnTimeOfDayIntervalChanged;
		}
		/// <summary>
		/// Clamps to the range of the slot values, then picks the slot nearest by absolute tick
		/// difference. With slots of 5, 10, 15, 30 and 60 minutes, 20 gives differences 15, 10, 5,
		/// 10 and 40, so 15 is chosen; 2 gives 5 and 90 gives 60. On a tie, the earlier slot wins
		/// because the comparison is strict.
		/// </summary>
		void SetTimeScale(TimeSpan val) {
			TimeSpan minValue = timeSlots.GetMinValue();
			TimeSpan maxValue = timeSlots.GetMaxValue();
			if (val <= minValue) {
				this.timeScale = minValue;
				return;
			}
			int count = timeSlots.Count;
			if (val >= maxValue) {
				this.timeScale = maxValue;
				return;
			}
			// Starting at Int64.MaxValue makes the first slot the initial candidate.
			long min = Int64.MaxValue;
			TimeSpan target = val;
			for (int i = 0; i < count; i++) {
				long diff = Math.Abs(val.Ticks - timeSlots[i].Value.Ticks);
				if (diff < min) {
					min = diff;
					target = timeSlots[i].Value;
				}
			}
			this.timeScale = target;
		}
		protected internal override void GotoMoreButtonDate(MoreButton more) {
			// The more button's direction is inverted before being passed on as the navigation
			// flag.
			GotoTimeInterval(more.Interval, !more.GoUp); 
		}
		protected override void OnVisibleIntervalsChanged(object sender, EventArgs e) {
			base.OnVisibleIntervalsChanged(sender, e);
			// Writes the field directly and not through DayCount, so no clamping, time parameter
			// update or LayoutChanged call is made from inside this notification.
			this.dayCount = this.VisibleIntervals.Count;
		}
		/// <summary>
		/// DayCount goes through its setter and may trigger layout work; the other settings are
		/// written to their fields directly. Interval subscriptions are moved to the new default
		/// objects.
		/// </summary>
		protected internal override void Reset() {
			base.Reset();
			this.DayCount = DefaultDayCount;
			this.showWorkTimeOnly = DefaultShowWorkTimeOnly;
			// Both the assigned and the effective scale return to 30 minutes, so later re-snapping
			// in the getter uses the default.
			this.assignedTimeScale = timeScale = defaultTimeScale;
			UnsubscribeTimeOfDayIntervalEvents(visibleTime);
			UnsubscribeTimeOfDayIntervalEvents(workTime);
			this.visibleTime = TimeOfDayInterval.Day;
			this.workTime = WorkTimeInterval.WorkTime;
			SubscribeTimeOfDayIntervalEvents(visibleTime);
			SubscribeTimeOfDayIntervalEvents(workTime);
			this.appointmentShadows = true;
			this.showAllDayArea = true;
		}
	}
	#endregion
}

namespace DevExpress.XtraScheduler.Printing {
	using System;
	using System.Collections.Generic;
	using System.Text;
	using DevExpress.XtraScheduler.Drawing;
	using DevExpress.XtraScheduler;
	using DevExpress.XtraScheduler.Printing;
	#region DayPrintView
	/// <summary>
	/// Day view used for printing, configured from a DailyPrintStyle and from the control's regular
	/// day view.
	/// </summary>
	public class DayPrintView : DayView {
		DailyPrintStyle printStyle;
		/// <summary>
		/// Kept false until the constructor's last step, so ShouldRecalc reports no recalculation
		/// while the view is still being set up.
		/// </summary>
		bool shouldRecalc = false;
		/// <summary>
		/// The print style must be stored first because the PrintStyle property reads it on the
		/// next lines. The view then takes the rulers, one print range interval, the print time and
		/// the appearance from the control.
		/// </summary>
		public DayPrintView(DailyPrintStyle printStyle, SchedulerControl control)
			: base(control) {
			this.printStyle = printStyle;
			// With this off, CalcDaysHeaderLayout never gives a header the alternate (today) look
			// in printouts.
			this.MarkTodayHeader = false;
			TimeInterval interval = new TimeInterval(PrintStyle.StartRangeDate, PrintStyle.EndRangeDate);
			this.TimeRulers.Clear();
			this.TimeRulers.AddRange(control.DayView.TimeRulers);
			this.VisibleIntervals.Clear();
			// Cloned so that edits through this view, and the change subscription the setter adds,
			// stay on the copy and not on the print style's PrintTime.
			this.VisibleTime = (TimeOfDayInterval)PrintStyle.PrintTime.Clone(); 
			this.VisibleIntervals.Add(interval);
			// The same range is added to the view info as well as to the view's own intervals.
			this.ViewInfo.VisibleIntervals.Add(interval);
			DayViewAppearance srcAppearance = Control.DayView.Appearance;
			this.Appearance.AllDayArea.Assign(srcAppearance.AllDayArea);
			this.Appearance.AllDayAreaSeparator.Assign(srcAppearance.AllDayAreaSeparator);
			this.Appearance.TimeRuler.Assign(srcAppearance.TimeRuler);
			this.Appearance.TimeRulerHourLine.Assign(srcAppearance.TimeRulerHourLine);
			this.Appearance.TimeRulerLine.Assign(srcAppearance.TimeRulerLine);
			this.Appearance.Appointment.Assign(srcAppearance.Appointment);
			this.Appearance.HeaderCaption.Assign(srcAppearance.HeaderCaption);
			this.Appearance.HeaderCaptionLine.Assign(srcAppearance.HeaderCaptionLine);
			this.GroupType = control.GroupType;
			this.shouldRecalc = true;
		}
		protected override bool ShouldRecalc() {
			return shouldRecalc;
		}
		public TimeOfDayInterval PrintTime { get { return printStyle.PrintTime; } }
		public DailyPrintStyle PrintStyle { get { return printStyle; } }
		protected override SchedulerViewInfoBase CreateViewInfo() {
			return new DayPrintInfo(this);
		}
		/// <summary>
		/// Printing always uses a flat print paint style for the control, whatever style the
		/// control uses on screen.
		/// </summary>
		protected override SchedulerPaintStyle GetPaintStyle() {
			return new SchedulerFlatPrintPaintStyle(Control);
		}
	}
	#endregion
}
namespace DevExpress.XtraScheduler.Drawing {
	#region DayViewColumn
	/// <summary>
	/// Layout and hit-test object for one day of one resource: the all-day area on top, the time
	/// cells below, and a time line strip at the left.
	/// </summary>
	public class DayViewColumn : SelectableIntervalViewInfo {
		#region Fields
		Resource resource;
		DayViewCellCollection cells;
		/// <summary>
		/// Set by CreateCells from the control's work days, and read by IsWorkTime, so work-time
		/// flags are valid only after CreateCells.
		/// </summary>
		bool isWorkDay = false;
		bool firstInGroup = false;
		Color[] cellColors;
		bool drawAllDayAreaSeparator;
		Rectangle allDayAreaBounds;
		Rectangle allDayAreaSeparatorBounds;
		Rectangle cellsBounds;
		Rectangle timeLineBounds;
		#endregion
		public bool DrawAllDayAreaSeparator { get { return drawAllDayAreaSeparator; } }
		public Rectangle AllDayAreaBounds { get { return allDayAreaBounds; } set { allDayAreaBounds = value; } }
		public Rectangle AllDayAreaSeparatorBounds { get { return allDayAreaSeparatorBounds; } }
		public Rectangle CellsBounds { get { return cellsBounds; } }
		public Rectangle TimeLineBounds { get { return timeLineBounds; } }
		public new DayViewInfo ViewInfo { get { return View.ViewInfo; } }
		/// <summary>
		/// The resource is fixed at construction; the setter discards the value.
		/// </summary>
		public override Resource Resource { get { return resource; } set { } }
		public DayViewCellCollection Cells { get { return cells; } }
		public new DayView View { get { return (DayView)base.View; } }
		public bool FirstInGroup { get { return firstInGroup; } set { firstInGroup = value; } }
		public AppearanceObject AllDayAreaAppearance { get { return ViewInfo.PaintAppearance.AllDayArea; } }
		public AppearanceObject AllDayAreaSeparatorAppearance { get { return ViewInfo.PaintAppearance.AllDayAreaSeparator; } }
		public AppearanceObject SelectedAllDayAreaAppearance { get { return ViewInfo.PaintAppearance.SelectedAllDayArea; } }
		public AppearanceObject HeaderCaptionAppearance { get { return ViewInfo.PaintAppearance.HeaderCaption; } }
		public AppearanceObject HeaderCaptionLineAppearance { get { return ViewInfo.PaintAppearance.HeaderCaptionLine; } }
		public AppearanceObject TodayHeaderCaptionAppearance { get { return ViewInfo.PaintAppearance.AlternateHeaderCaption; } }
		public AppearanceObject TodayHeaderCaptionLineAppearance { get { return ViewInfo.PaintAppearance.AlternateHeaderCaptionLine; } }
		public AppearanceObject SelectionAppearance { get { return ViewInfo.PaintAppearance.Selection; } }
		public Color[] CellColors { get { return cellColors; } set { cellColors = value; } }
		/// <summary>
		/// The interval starts as one day and its Start is set later by CreateDaysColumns; cell
		/// colors are looked up once for the resource.
		/// </summary>
		public DayViewColumn(DayView view, Resource resource)
			: base(view) {
			this.Interval = TimeInterval.Day;
			this.resource = resource;
			cells = new DayViewCellCollection();
			this.cellColors = ViewInfo.GetColors(this.Resource);
		}
		#region Methods
		/// <summary>
		/// The return value tells the caller whether a handler of the all-day area custom draw
		/// event took over painting.
		/// </summary>
		protected internal override bool RaiseCustomDrawEvent() {
			CustomDrawObjectEventArgs e = new CustomDrawObjectEventArgs(this, AllDayAreaBounds);
			View.Control.RaiseCustomDrawDayViewAllDayArea(e);
			return e.Handled;
		}
		/// <summary>
		/// The first column gets no separator (Rectangle.Empty). Other columns use the left edge of
		/// the all-day area, shrunk by one pixel at top and bottom.
		/// </summary>
		protected virtual Rectangle CalcAllDayAreaSeparator(bool firstColumn) {
			Rectangle separator = Rectangle.Empty;
			if (!firstColumn) {
				separator = RectUtils.GetLeftSideRect(AllDayAreaBounds);
				separator.Inflate(0, -1);
			}
			return separator;
		}
		/// <summary>
		/// Splits Bounds vertically: a column at Y 0 with height 500 and an all-day height of 40
		/// gets the all-day area over 0 to 40 and cells over 40 to 500. The time line takes the
		/// cells' left side at the view's time line width.
		/// </summary>
		public void CalcLayout(DayViewColumnPainter painter, int allDayAreaHeight) {
			Rectangle allDayAreaCurrBounds = new Rectangle(Bounds.X,
										Bounds.Top,
										Bounds.Width,
										allDayAreaHeight);
			Rectangle cellsCurrBounds = new Rectangle( allDayAreaCurrBounds.X,
										allDayAreaCurrBounds.Bottom,
										allDayAreaCurrBounds.Width,
										Bounds.Bottom - allDayAreaCurrBounds.Bottom);
			Rectangle timeLineCurrBounds = cellsCurrBounds;
			timeLineCurrBounds.Width = View.TimeLineWidth;
			this.allDayAreaBounds = allDayAreaCurrBounds;
			this.cellsBounds = cellsCurrBounds;
			this.timeLineBounds = timeLineCurrBounds;
			DayViewColumnCollection columns = ViewInfo.Columns;
			// The column's position in the view info decides whether it is the first column and so
			// whether it gets a separator.
			int index = columns.IndexOf(this);
			bool firstColumn = index == 0;
			// Only the first column of a later resource group gets its time line adjusted by the
			// painter.
			if (!firstColumn && firstInGroup)
				this.timeLineBounds = painter.AdjustTimeLineBounds(this.timeLineBounds);
			this.allDayAreaSeparatorBounds = CalcAllDayAreaSeparator(firstColumn);
			// The flag follows the rectangle, so an empty separator is never drawn.
			this.drawAllDayAreaSeparator = this.allDayAreaSeparatorBounds != Rectangle.Empty;
		}
		/// <summary>
		/// Needs Bounds and Interval.Start already set. Each visible row yields one cell that takes
		/// its height from the row and its width from the column. Its interval is the column's day
		/// start plus the row's time of day, so a 09:00 to 09:30 row gives a 30-minute cell at
		/// 09:00 on that day.
		/// </summary>
		public void CreateCells() {
			this.isWorkDay = View.Control.WorkDays.IsWorkDay(Interval.Start);
			int count = ViewInfo.VisibleRows.Count;
			for (int i = 0; i < count; i++) {
				DayViewRow row = ViewInfo.VisibleRows[i];
				DayViewCell cell = new DayViewCell(this);
				Rectangle bounds = row.Bounds;
				bounds.X = Bounds.X;
				bounds.Width = Bounds.Width;
				cell.Bounds = bounds;
				cell.Interval = new TimeInterval(Interval.Start + row.Interval.Start, row.Interval.Duration);
				cell.IsWorkTime = IsWorkTime(row.Interval);
				cell.BeginOfHour = DateTimeHelper.IsBeginOfHour(row.Interval.Start);
				cells.Add(cell);
			}
		}
		/// <summary>
		/// False on days that are not work days; otherwise the row must intersect the view's
		/// WorkTime by the interval test that excludes bounds.
		/// </summary>
		public bool IsWorkTime(TimeOfDayInterval interval) {
			return isWorkDay && View.WorkTime.IntersectsWithExcludingBounds(interval);
		}
		/// <summary>
		/// Points outside the column leave info unchanged, and the all-day area is tested before
		/// the cells. The cell loop stops at the first cell that sets a HitTest other than None, so
		/// it depends on HitTest being None on entry.
		/// </summary>
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) {
			if (!Bounds.Contains(pt))
				return;
			if (AllDayAreaBounds.Contains(pt)) {
				info.HitTest = SchedulerHitTest.DaysViewDataHeader;
				info.ViewInfo = this;
				return;
			}
			int count = this.Cells.Count;
			for (int i = 0; i < count; i++) {
				this.Cells[i].CalcHitInfo(info, pt);
				if (info.HitTest != SchedulerHitTest.None)
					return;
			}
		}
		/// <summary>
		/// Adds every cell of this column whose interval intersects the selection, using the same
		/// bound-excluding test as IsWorkTime.
		/// </summary>
		protected internal void SelectCells(TimeInterval selectedInterval, SelectionItemsCollection selection) {
			int count = this.Cells.Count;
			for (int i = 0; i < count; i++) {
				if (selectedInterval.IntersectsWithExcludingBounds(this.Cells[i].Interval))
					selection.Add(this.Cells[i]);
			}
		}
		#endregion
	}
	#endregion
}

namespace DevExpress.XtraScheduler.Printing {
	using System;
	using System.Collections.Generic;
	using System.Text;
	using DevExpress.XtraScheduler;
	using DevExpress.XtraScheduler.Drawing;
	using System.Drawing;
	using DevExpress.XtraScheduler.Native;
	using DevExpress.XtraScheduler.Printing;
	#region DayPrintViewColumn
	/// <summary>
	/// Print column that draws an all-day separator on every column, the first included, at the
	/// full height of the left edge.
	/// </summary>
	public class DayPrintViewColumn : DayViewColumn {
		public DayPrintViewColumn(DayView view, Resource resource) : base(view, resource) { }
		protected override Rectangle CalcAllDayAreaSeparator(bool firstColumn) {
			return RectUtils.GetLeftSideRect(AllDayAreaBounds);
		}
	}
	#endregion
}
namespace DevExpress.XtraScheduler.Drawing {
	#region DayViewLayoutCalc
	/// <summary>
	/// Base layout calculator: subclasses decide how many day header groups exist and which
	/// resources get columns, using the shared header and column builders below.
	/// </summary>
	public abstract class DayViewLayoutCalc : ViewLayoutCalc {
		public DayViewLayoutCalc(DayViewInfo viewInfo) : base(viewInfo) {
		}
		public new DayViewInfo ViewInfo { get { return (DayViewInfo)base.ViewInfo; } }
		public new DayView View { get { return (DayView)base.View; } }
		protected DayIntervalCollection Days { get { return (DayIntervalCollection)ViewInfo.VisibleIntervals; } }

		/// <summary>
		/// Sub-header rectangles are computed from the first days header only.
		/// </summary>
		protected Rectangle[] CalcDaysSubHeadersRects(Rectangle bounds, int count) {
			SchedulerHeaderCollection subHeaders = ViewInfo.DaysHeaders[0].Headers;
			return CalcSubHeadersRects(subHeaders, bounds, count);
		}
		/// <summary>
		/// Measures the minimum header height with a temporary CompositeHeader that uses the view
		/// info's cache; print layouts can override this with 0.
		/// </summary>
		protected virtual int GetDaysHeaderHeight() {
			CompositeHeader compositeHeader = new CompositeHeader(View, View.Painter.CompositeHeaderPainter,
				ViewInfo.PaintAppearance);
			compositeHeader.Cache = ViewInfo.GInfo.Cache;
			return View.Painter.CompositeHeaderPainter.CalcObjectMinBounds(compositeHeader).Height;
		}
		/// <summary>
		/// Default split gives each header group an equal share of the width.
		/// </summary>
		protected virtual Rectangle[] CalcDaysHeadersRects(Rectangle bounds, int count) {
			return RectUtils.SplitHorizontally(bounds, count);
		}
		public abstract void CreateHeaders(ref Rectangle bounds);
		public abstract void CreateColumns(Rectangle bounds);
		/// <summary>
		/// Separators get the full height of bounds as passed in, measured before the header height
		/// is removed. On return, bounds is the area below the headers: with a height of 600 and a
		/// 40-pixel header, it starts 40 lower and is 560 high.
		/// </summary>
		protected void CreateDaysHeaders(ref Rectangle bounds, int count, bool separators, bool subHeaders) {
			Rectangle daysHeaderBounds = bounds;
			int daysHeaderHeight = GetDaysHeaderHeight();
			daysHeaderBounds.Height = daysHeaderHeight;
			if (subHeaders)
				daysHeaderBounds = View.Painter.CompositeHeaderPainter.AdjustSubHeadersBounds(daysHeaderBounds);
			Rectangle[] headersBounds = CalcDaysHeadersRects(daysHeaderBounds, count);
			for (int i = 0; i < count; i++) {
				CompositeHeader daysHeader = CreateDaysHeader(headersBounds[i], bounds.Height, separators);
				AdjustHorizontalHeaderBorders(daysHeader, i, count);
				ViewInfo.DaysHeaders.Add(daysHeader);
			}
			bounds = RectUtils.CutFromTop(bounds, daysHeaderHeight);
		}
		protected CompositeHeader CreateDaysHeader(Rectangle bounds, int separatorHeight, bool separators) {
			CompositeHeader header = new CompositeHeader(View, View.Painter.CompositeHeaderPainter,
				ViewInfo.PaintAppearance);
			header.Cache = ViewInfo.GInfo.Cache;
			header.Bounds = bounds;
			CalcDaysHeaderLayout(header, ViewInfo.GInfo, separatorHeight, separators);
			return header;
		}
		protected void CalcDaysHeaderLayout(CompositeHeader header, GraphicsInfo ginfo, int separatorHeight, bool separators) {
			int dayCount = Days.Count;
			// Passing false for separators gives zero-width separators, so headers fill the width
			// without gaps.
			Size separatorSize = new Size(separators ? CalcVerticalGroupSeparatorWidth() : 0, separatorHeight);
			SchedulerHeaderPainter headerPainter = header.Painter.HeaderPainter;
			SchedulerHeaderCollection dayHeaders = CreateHorizontalHeaders(SchedulerHeaderType.Day,
				dayCount, 
				header.Bounds, 
				separatorSize, 
				headerPainter.HeaderSeparatorWidth);
			// Yearless formats let DateToStringOptimal pick a caption that fits the header's
			// caption width; the tooltip still carries the long date.
			StringCollection formats = DateTimeFormatHelper.GenerateFormatsWithoutYear();
			DateTime today = DateTime.Today;
			for (int i = 0; i < dayCount; i++) {
				DayHeader dayHeader = (DayHeader)dayHeaders[i];
				// Days[i].Start is compared to local midnight today, so a header is marked only
				// when the view marks today and a day's start falls exactly on it.
				dayHeader.Alternate = View.MarkTodayHeader && Days[i].Start == today;
				dayHeader.Caption = DateTimeFormatHelper.DateToStringOptimal(ginfo.Graphics, header.HeaderCaptionAppearance.Font, Days[i].Start, 
					dayHeader.CaptionRect.Width, formats);
				dayHeader.ToolTipText = DateTimeFormatHelper.DateToLongDateString(Days[i].Start);
				dayHeader.Interval = Days[i];
			}
			header.Headers.AddRange(dayHeaders);
		}
		/// <summary>
		/// Virtual factory so that print layouts can supply DayPrintViewColumn instances.
		/// </summary>
		protected virtual DayViewColumn CreateColumn(DayView view, Resource resource) {
			return new DayViewColumn(View, resource);
		}
		/// <summary>
		/// Needs at least Days.Count headers in daysHeader. Each column takes its X and width from
		/// its day header and its Y and height from bounds. Only the first column of the group is
		/// marked FirstInGroup, and each column's Interval.Start is set to its day.
		/// </summary>
		protected void CreateDaysColumns(Rectangle bounds, Resource resource, CompositeHeader daysHeader) {
			int count = Days.Count;
			SchedulerHeaderCollection headers = daysHeader.Headers;
			for (int i = 0; i < count; i++) {
				Rectangle dayHeaderBounds = headers[i].Bounds;
				Rectangle clmBounds = new Rectangle(dayHeaderBounds.X, bounds.Y, dayHeaderBounds.Width, bounds.Height);
				DayViewColumn column = CreateColumn(this.View, resource);
				column.FirstInGroup = i == 0;
				column.Bounds = clmBounds;
				column.Interval.Start = Days[i].Start;
				ViewInfo.AddColumn(column);
			}
		}
	}
	#endregion
	#region DayViewNoneLayoutCalc
	/// <summary>
	/// Layout without resource grouping: one header group and a single set of day columns for
	/// Resource.Empty.
	/// </summary>
	public class DayViewNoneLayoutCalc : DayViewLayoutCalc {
		public DayViewNoneLayoutCalc(DayViewInfo viewInfo) : base(viewInfo) {
		}
		public override void CreateHeaders(ref Rectangle bounds) {
			CreateDaysHeaders(ref bounds, 1, false, false);
		}
		/// <summary>
		/// Reads DaysHeaders[0], so CreateHeaders must run before this.
		/// </summary>
		public override void CreateColumns(Rectangle bounds) {
			CreateDaysColumns(bounds, Resource.Empty, ViewInfo.DaysHeaders[0]);
		}
	}
	#endregion
}

namespace DevExpress.XtraScheduler.Printing {
	#region DayPrintLayoutCalc
	/// <summary>
	/// Print layout: it can omit the day headers, and it uses print columns that have separators on
	/// every column.
	/// </summary>
	public class DayPrintLayoutCalc : DayViewNoneLayoutCalc {
		bool headerPresent;
		public DayPrintLayoutCalc(DayViewInfo dayViewInfo, bool headerPresent) : base(dayViewInfo) {
			this.headerPresent = headerPresent;
		}
		/// <summary>
		/// A height of 0 makes CreateDaysHeaders cut nothing from the bounds, so columns start at
		/// the top.
		/// </summary>
		protected override int GetDaysHeaderHeight() {
			if (!headerPresent)
				return 0;
			return base.GetDaysHeaderHeight();
		}
		protected override DayViewColumn CreateColumn(DayView view, Resource resource) {
			return new DayPrintViewColumn(view, resource);
		}
	}
	#endregion
}
