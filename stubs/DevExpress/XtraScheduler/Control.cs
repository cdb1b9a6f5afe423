// Stand-in for the missing control part of DevExpress.XtraScheduler: SchedulerControl, the view
// base and the week, work-week and month views, their options and enums. Written from the calls
// that the scheduler fragment and TaskPilot make; the scheduler draws its views plainly.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.LookAndFeel;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraScheduler.UI;

namespace DevExpress.XtraScheduler {
	/// <summary>
	/// Imitates the DevExpress scheduler control with its week, work-week and month views, their
	/// options and enums. SchedulerControl keeps one instance of each view in a
	/// SchedulerViewRepository and picks the active one by ActiveViewType. Each view holds its
	/// visible days and its selection, and asks the control to redraw through Invalidate. Mouse,
	/// key and context-menu handlers on the control select times and appointments, open the
	/// appointment form and delete appointments.
	/// </summary>
	public enum SchedulerViewType { Day, Week, Month, WorkWeek }
	/// <summary>
	/// Only None is defined here. DevExpress also defines Date and Resource grouping, so a view in
	/// this stub never groups.
	/// </summary>
	public enum SchedulerGroupType { None }
	public enum UsedAppointmentType { None, Recurring, NonRecurring, All, Custom }
	/// <summary>
	/// DevExpress also defines Forbidden and Custom. This stub has only Allowed (with Allow as
	/// another name for it), so no conflict mode can be set that forbids overlaps.
	/// </summary>
	public enum AppointmentConflictsMode { Allowed, Allow = Allowed }
	public enum FirstDayOfWeek { System, Sunday, Monday, Tuesday, Wednesday, Thursday, Friday, Saturday }
	public enum ToolTipVisibility { Standard }
	public enum SchedulerHitTest { None, Cell, AppointmentContent, AppointmentMoveEdge, AppointmentResizingEdge, DaysViewDataHeader, Ruler, MoreButton, DayHeader }
	public enum SchedulerViewStateType { Normal, CellSelection, ColumnSelection, AppointmentDrag, AppointmentResize }
	public enum SchedulerMenuItemId { Custom, DefaultMenu, AppointmentMenu, RulerMenu, AppointmentDragMenu, SwitchViewMenu, StatusSubMenu, LabelSubMenu, NewAppointment, NewAllDayEvent, NewRecurringAppointment, NewRecurringEvent, GotoThisDay, GotoToday, GotoDate, OpenAppointment, EditSeries, RestoreOccurrence, DeleteAppointment, AppointmentDragMove, AppointmentDragCopy, AppointmentDragCancel, CustomizeTimeRuler, SwitchToDayView, SwitchToWorkWeekView, SwitchToWeekView, SwitchToMonthView }

	#region options
	/// <summary>Options that report each change through Changed.</summary>
	public class SchedulerNotificationOptions : BaseOptions {
		public event BaseOptionChangedEventHandler Changed;
		protected virtual void OnChanged(BaseOptionChangedEventArgs e) { if (Changed != null) Changed(this, e); }
	}
	public class BaseHeaderAppearance {
		public BaseHeaderAppearance() { CreateAppearances(); }
		public AppearanceObject HeaderCaption { get; private set; }
		public AppearanceObject HeaderCaptionLine { get; private set; }
		public AppearanceObject AlternateHeaderCaption { get; private set; }
		public AppearanceObject AlternateHeaderCaptionLine { get; private set; }
		public AppearanceObject Selection { get; private set; }
		protected virtual void CreateAppearances() {
			HeaderCaption = CreateAppearance("HeaderCaption"); HeaderCaptionLine = CreateAppearance("HeaderCaptionLine");
			AlternateHeaderCaption = CreateAppearance("AlternateHeaderCaption"); AlternateHeaderCaptionLine = CreateAppearance("AlternateHeaderCaptionLine");
			Selection = CreateAppearance("Selection");
		}
		protected AppearanceObject CreateAppearance(string name) { return new AppearanceObject(); }
	}
	public class DayViewAppearance : BaseViewAppearance {
		public AppearanceObject AllDayArea { get; private set; }
		public AppearanceObject AllDayAreaSeparator { get; private set; }
		public AppearanceObject SelectedAllDayArea { get; private set; }
		public AppearanceObject TimeRuler { get; private set; }
		public AppearanceObject TimeRulerHourLine { get; private set; }
		public AppearanceObject TimeRulerLine { get; private set; }
		protected override void CreateAppearances() {
			base.CreateAppearances();
			AllDayArea = CreateAppearance("AllDayArea"); AllDayAreaSeparator = CreateAppearance("AllDayAreaSeparator"); SelectedAllDayArea = CreateAppearance("SelectedAllDayArea");
			TimeRuler = CreateAppearance("TimeRuler"); TimeRulerHourLine = CreateAppearance("TimeRulerHourLine"); TimeRulerLine = CreateAppearance("TimeRulerLine");
		}
	}
	/// <summary>The work days of the scheduler (Monday to Friday unless changed).</summary>
	public class WorkDaysCollection {
		public WeekDays Days { get; set; } = WeekDays.WorkDays;
		public bool IsWorkDay(DateTime date) { return (Days & DateTimeHelper.ToWeekDays(date.DayOfWeek)) != 0; }
	}
	#endregion

	#region views
	/// <summary>Base of the views: keeps the visible days and the selection, and tells the control to redraw.</summary>
	public abstract class SchedulerViewBase : IDisposable {
		SchedulerControl control; TimeIntervalCollection visibleIntervals; SchedulerViewInfoBase viewInfo;
		BaseViewAppearance appearance; ViewPainterBase painter; ViewSelectionController selectionController; ViewScrollController scrollController;
		string menuCaption;
		protected SchedulerViewBase(SchedulerControl control) {
			this.control = control;
			appearance = CreateAppearance();
			visibleIntervals = CreateTimeIntervalCollection();
			visibleIntervals.Add(CalcVisibleInterval(DateTime.Today));
			visibleIntervals.Changed += OnVisibleIntervalsChanged;
			SelectedInterval = new TimeInterval(DateTime.Today.AddHours(8), TimeSpan.FromMinutes(30));
		}
		public SchedulerControl Control { get { return control; } }
		public abstract SchedulerViewType Type { get; }
		public virtual SchedulerMenuItemId MenuItemId { get { return SchedulerMenuItemId.Custom; } }
		protected virtual string DefaultDisplayName { get { return Type.ToString(); } }
		protected virtual string DefaultMenuCaption { get { return DefaultDisplayName; } }
		public string MenuCaption { get { return menuCaption ?? DefaultMenuCaption; } set { menuCaption = value; } }
		public bool MarkTodayHeader { get; set; } = true;
		public SchedulerGroupType GroupType { get; set; }
		public bool IsLoading { get { return control != null && control.IsLoading; } }
		public TimeIntervalCollection VisibleIntervals { get { return visibleIntervals; } }
		public DateTime VisibleStart { get { return visibleIntervals.Start; } }
		public TimeInterval SelectedInterval { get; private set; }
		public Resource SelectedResource { get; private set; } = Resource.Empty;
		public BaseViewAppearance Appearance { get { return appearance; } }
		public SchedulerViewInfoBase ViewInfo { get { return viewInfo ?? (viewInfo = CreateViewInfo()); } }
		protected internal ViewPainterBase Painter { get { return painter ?? (painter = CreatePainter(GetPaintStyle())); } }
		protected internal ViewSelectionController SelectionController { get { return selectionController ?? (selectionController = CreateSelectionController()); } }
		protected internal ViewScrollController ScrollController { get { return scrollController ?? (scrollController = CreateScrollController()); } }
		protected virtual SchedulerPaintStyle GetPaintStyle() { return new SchedulerFlatPaintStyle(control); }
		protected virtual ViewPainterBase CreatePainter(SchedulerPaintStyle paintStyle) { return null; }
		protected virtual SchedulerViewInfoBase CreateViewInfo() { return new SchedulerViewInfoBase(this); }
		protected virtual ViewScrollController CreateScrollController() { return null; }
		protected virtual ViewSelectionController CreateSelectionController() { return new ViewSelectionController(this); }
		protected internal virtual BaseViewAppearance CreateAppearance() { return new BaseViewAppearance(); }
		protected virtual TimeIntervalCollection CreateTimeIntervalCollection() { return new DayIntervalCollection(); }
		protected internal virtual TimeInterval CalcVisibleInterval(DateTime date) { return new TimeInterval(date.Date, DateTimeHelper.DaySpan); }
		protected virtual bool ShouldRecalc() { return true; }
		/// <summary>A change of the visible days is reported by the control when this is its active view; the selection
		/// moves to the first of them, at its time of day.</summary>
		protected virtual void OnVisibleIntervalsChanged(object sender, EventArgs e) {
			if (control != null && control.ActiveView == this) { control.RaiseVisibleIntervalChanged(); SetSelection(new TimeInterval(VisibleStart + SelectedInterval.Start.TimeOfDay, SelectedInterval.Duration), SelectedResource); }
			LayoutChanged();
		}
		protected internal virtual void GotoMoreButtonDate(MoreButton more) { GotoTimeInterval(more.Interval); }
		protected internal virtual void Reset() { menuCaption = null; MarkTodayHeader = true; }
		public void GotoTimeInterval(TimeInterval interval) { GotoTimeInterval(interval, true); }
		protected internal void GotoTimeInterval(TimeInterval interval, bool start) {
			if (interval.Start >= visibleIntervals.Start && interval.End <= visibleIntervals.End) return;
			visibleIntervals.SetContent(CalcVisibleInterval(start ? interval.Start : interval.End));
		}
		/// <summary>A change of the day count or time settings recomputes the visible days from the first one, and so redraws.</summary>
		protected internal void TimeParametersChanged() {
			TimeInterval days = CalcVisibleInterval(VisibleStart);
			if (days.Start != visibleIntervals.Start || days.End != visibleIntervals.End) visibleIntervals.SetContent(days); else LayoutChanged();
		}
		protected internal void UpdateLayout() { LayoutChanged(); }
		public void LayoutChanged() { if (control != null && !IsLoading && ShouldRecalc()) control.Invalidate(); }
		protected internal void SetSelection(TimeInterval interval, Resource resource) { SelectedInterval = interval; SelectedResource = resource ?? Resource.Empty; LayoutChanged(); if (control != null) control.RaiseSelectionChanged(); }
		public void SelectAppointment(Appointment apt) { ChangeAppointmentSelection(apt); GotoTimeInterval(apt.Interval); }
		protected internal void ChangeAppointmentSelection(Appointment apt) { ViewInfo.SelectedAppointments.Clear(); ViewInfo.SelectedAppointments.Add(apt); LayoutChanged(); }
		protected internal void AddAppointmentSelection(Appointment apt) { ViewInfo.SelectedAppointments.Add(apt); LayoutChanged(); }
		protected internal void ReverseAppointmentSelection(Appointment apt) { if (ViewInfo.SelectedAppointments.Contains(apt)) ViewInfo.SelectedAppointments.Remove(apt); else ViewInfo.SelectedAppointments.Add(apt); LayoutChanged(); }
		/// <summary>Arrow keys move the selection by a time slot (up, down) or a day (left, right).</summary>
		protected internal virtual bool HandleSelectionKey(KeyEventArgs e) {
			TimeSpan step = this is DayView ? ((DayView)this).TimeScale : DateTimeHelper.DaySpan;
			TimeSpan offset;
			switch (e.KeyCode) {
				case Keys.Up: offset = -step; break;
				case Keys.Down: offset = step; break;
				case Keys.Left: offset = -DateTimeHelper.DaySpan; break;
				case Keys.Right: offset = DateTimeHelper.DaySpan; break;
				default: return false;
			}
			TimeInterval i = new TimeInterval(SelectedInterval.Start + offset, SelectedInterval.Duration);
			SetSelection(i, SelectedResource);
			GotoTimeInterval(i);
			return true;
		}
		/// <summary>Keys sent to the view (a date navigator forwards its keys here) act as on the control.</summary>
		protected internal virtual void OnKeyDown(KeyEventArgs e) { if (control != null) control.HandleViewKey(e); }
		protected internal void OnMouseMove(MouseEventArgs e) { if (control != null && e != null) control.InputHandlerFor(this).HandleMouseMove(e); }
		protected internal void VScroll(DevExpress.XtraEditors.VScrollBar scrollBar, int delta) { if (ScrollController != null) ScrollController.VScroll(scrollBar, delta); }
		protected internal AppointmentStatus GetStatus(int statusId) { return control == null || control.Storage == null ? null : control.Storage.Appointments.Statuses[statusId]; }
		protected internal object GetAppointmentImages() { return control == null ? null : control.AppointmentImages; }
		public virtual void Dispose() { visibleIntervals.Changed -= OnVisibleIntervalsChanged; }
	}
	public class WeekView : SchedulerViewBase {
		public WeekView(SchedulerControl control) : base(control) { }
		public override SchedulerViewType Type { get { return SchedulerViewType.Week; } }
		public override SchedulerMenuItemId MenuItemId { get { return SchedulerMenuItemId.SwitchToWeekView; } }
		protected override string DefaultMenuCaption { get { return "&Week View"; } }
		protected override ViewPainterBase CreatePainter(SchedulerPaintStyle paintStyle) { return paintStyle.CreateWeeksPainter(this); }
		protected override SchedulerViewInfoBase CreateViewInfo() { return new WeekViewInfo(this); }
		protected internal override TimeInterval CalcVisibleInterval(DateTime date) { return new TimeInterval(DateTimeHelper.GetStartOfWeekUI(date, Control == null ? DayOfWeek.Sunday : Control.FirstDayOfWeek), TimeSpan.FromDays(7 * WeekCountCore)); }
		protected virtual int WeekCountCore { get { return 1; } }
	}
	public class MonthView : WeekView {
		int weekCount = 5;
		public MonthView(SchedulerControl control) : base(control) { }
		public override SchedulerViewType Type { get { return SchedulerViewType.Month; } }
		public override SchedulerMenuItemId MenuItemId { get { return SchedulerMenuItemId.SwitchToMonthView; } }
		protected override string DefaultMenuCaption { get { return "&Month View"; } }
		protected override ViewPainterBase CreatePainter(SchedulerPaintStyle paintStyle) { return paintStyle.CreateMonthPainter(this); }
		protected override int WeekCountCore { get { return weekCount; } }
		[DefaultValue(5)]
		public int WeekCount {
			get { return weekCount; }
			set { value = Math.Max(1, value); if (weekCount == value) return; weekCount = value; VisibleIntervals.SetContent(CalcVisibleInterval(VisibleStart)); }
		}
		bool showWeekend = true, compressWeekend = true;
		/// <summary>Without the weekend the grid shows the five work days of each week.</summary>
		public bool ShowWeekend { get { return showWeekend; } set { if (showWeekend == value) return; showWeekend = value; WeekendChanged(); } }
		/// <summary>Saturday and Sunday share one column, Sunday beneath; the weeks then start on Monday.</summary>
		public bool CompressWeekend { get { return compressWeekend; } set { if (compressWeekend == value) return; compressWeekend = value; WeekendChanged(); } }
		internal bool WeekendCompressed { get { return showWeekend && compressWeekend; } }
		/// <summary>The weeks are laid out anew from the second visible day, so that a change of the first day of the week keeps the dates in view.</summary>
		void WeekendChanged() { VisibleIntervals.SetContent(CalcVisibleInterval(VisibleStart.AddDays(1))); }
		protected internal override TimeInterval CalcVisibleInterval(DateTime date) {
			return WeekendCompressed ? new TimeInterval(DateTimeHelper.GetStartOfWeekUI(date, DayOfWeek.Monday), TimeSpan.FromDays(7 * weekCount)) : base.CalcVisibleInterval(date);
		}
	}
	public class WorkWeekView : DayView {
		public WorkWeekView(SchedulerControl control) : base(control) { }
		public override SchedulerViewType Type { get { return SchedulerViewType.WorkWeek; } }
		public override SchedulerMenuItemId MenuItemId { get { return SchedulerMenuItemId.SwitchToWorkWeekView; } }
		protected override string DefaultMenuCaption { get { return "Wor&k Week View"; } }
		/// <summary>The work days of the week that holds the date.</summary>
		protected internal override TimeInterval CalcVisibleInterval(DateTime date) {
			DateTime start = DateTimeHelper.GetStartOfWeekUI(date, Control == null ? DayOfWeek.Sunday : Control.FirstDayOfWeek);
			while (Control != null && !Control.WorkDays.IsWorkDay(start) && start < date.Date.AddDays(7)) start = start.AddDays(1);
			return new TimeInterval(start, TimeSpan.FromDays(5));
		}
	}
	public class SchedulerViewRepository {
		public SchedulerViewRepository(SchedulerControl control) {
			DayView = new DayView(control); WorkWeekView = new WorkWeekView(control); WeekView = new WeekView(control); MonthView = new MonthView(control);
		}
		public DayView DayView { get; private set; }
		public WorkWeekView WorkWeekView { get; private set; }
		public WeekView WeekView { get; private set; }
		public MonthView MonthView { get; private set; }
		public int Count { get { return 4; } }
		public SchedulerViewBase this[int index] { get { return new SchedulerViewBase[] { DayView, WorkWeekView, WeekView, MonthView }[index]; } }
		public SchedulerViewBase this[SchedulerViewType type] { get { foreach (SchedulerViewBase v in new SchedulerViewBase[] { DayView, WorkWeekView, WeekView, MonthView }) if (v.Type == type) return v; return DayView; } }
	}
	#endregion

	#region SchedulerControl
	/// <summary>Shows the appointments of its storage in the day, work-week, week or month view.
	/// A click selects a time, a double click opens the appointment form, right click the context menu.</summary>
	[ToolboxItem(true)]
	public partial class SchedulerControl : Control, ISupportInitialize {
		SchedulerStorage storage; SchedulerViewType activeViewType = SchedulerViewType.Day; int initCount;
		Hashtable inputHandlers = new Hashtable();
		SchedulerControlContextMenuHelper menuHelper;
		SchedulerEditController editController;
		public event EventHandler StorageChanged, ActiveViewChanged, VisibleIntervalChanged, SelectionChanged;
		public event CustomDrawObjectEventHandler CustomDrawAppointment, CustomDrawDayViewAllDayArea;
		public event AppointmentImagesEventHandler InitAppointmentImages;
		public SchedulerControl() {
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable | ControlStyles.UserPaint, true);
			BackColor = SystemColors.Window;
			OptionsView = new SchedulerOptionsView();
			OptionsBehavior = new SchedulerOptionsBehavior();
			OptionsCustomization = new SchedulerOptionsCustomization();
			LookAndFeel = new UserLookAndFeel(this);
			WorkDays = new WorkDaysCollection();
			VScrollBar = new DevExpress.XtraEditors.VScrollBar { Visible = false };
			Views = new SchedulerViewRepository(this);
			OptionsView.Changed += delegate { Invalidate(); };
			menuHelper = new SchedulerControlContextMenuHelper(this);
		}
		#region properties
		public SchedulerStorage Storage {
			get { return storage; }
			set {
				if (storage == value) return;
				if (storage != null) UnsubscribeStorage();
				storage = value;
				if (storage != null) SubscribeStorage();
				if (StorageChanged != null) StorageChanged(this, EventArgs.Empty);
				Invalidate();
			}
		}
		public SchedulerViewRepository Views { get; private set; }
		public DayView DayView { get { return Views.DayView; } }
		public WeekView WeekView { get { return Views.WeekView; } }
		public MonthView MonthView { get { return Views.MonthView; } }
		public SchedulerViewBase ActiveView { get { return Views[activeViewType]; } }
		[DefaultValue(SchedulerViewType.Day)]
		public SchedulerViewType ActiveViewType {
			get { return activeViewType; }
			set {
				if (activeViewType == value) return;
				DateTime start = ActiveView.VisibleStart;
				activeViewType = value;
				ActiveView.VisibleIntervals.SetContent(ActiveView.CalcVisibleInterval(start));
				if (ActiveViewChanged != null) ActiveViewChanged(this, EventArgs.Empty);
				Invalidate();
			}
		}
		/// <summary>The first visible day of the active view.</summary>
		public DateTime Start { get { return ActiveView.VisibleStart; } set { ActiveView.VisibleIntervals.SetContent(ActiveView.CalcVisibleInterval(value)); } }
		public SchedulerOptionsView OptionsView { get; private set; }
		public SchedulerOptionsBehavior OptionsBehavior { get; private set; }
		public SchedulerOptionsCustomization OptionsCustomization { get; private set; }
		public UserLookAndFeel LookAndFeel { get; private set; }
		public SchedulerGroupType GroupType { get; set; }
		public WorkDaysCollection WorkDays { get; private set; }
		public object AppointmentImages { get; set; }
		public DevExpress.XtraEditors.VScrollBar VScrollBar { get; private set; }
		public SchedulerPopupMenu PopupMenu { get; set; }
		public SchedulerPopupMenu DefaultContextMenu { get { return menuHelper.CreateDefaultContextMenu(); } }
		public SchedulerPopupMenu AppointmentContextMenu { get { return menuHelper.CreateAppointmentContextMenu(); } }
		public SchedulerPopupMenu RulerContextMenu { get { return menuHelper.CreateRulerContextMenu(); } }
		public SchedulerPopupMenu AppointmentDragMenu { get { return menuHelper.CreateAppointmentDragPopupMenu(); } }
		public DayOfWeek FirstDayOfWeek { get { return OptionsView.FirstDayOfWeek == DevExpress.XtraScheduler.FirstDayOfWeek.System ? DateTimeHelper.FirstDayOfWeek : (DayOfWeek)((int)OptionsView.FirstDayOfWeek - 1); } }
		public AppointmentBaseCollection SelectedAppointments { get { return ActiveView.ViewInfo.SelectedAppointments; } }
		public TimeInterval SelectedInterval { get { return ActiveView.SelectedInterval; } }
		public bool SupportsRecurrence { get { return storage != null && storage.SupportsRecurrence; } }
		public bool RemindersEnabled { get { return storage != null && storage.RemindersEnabled; } }
		internal bool IsLoading { get { return initCount > 0; } }
		#endregion
		public void BeginInit() { initCount++; }
		/// <summary>After loading, the visible days are reported so that attached date navigators follow them.</summary>
		public void EndInit() { if (initCount > 0 && --initCount == 0) { RaiseVisibleIntervalChanged(); Invalidate(); } }
		protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); RaiseVisibleIntervalChanged(); }
		void SubscribeStorage() {
			storage.AppointmentsInserted += OnAppointmentsChanged; storage.AppointmentsChanged += OnAppointmentsChanged; storage.AppointmentsDeleted += OnAppointmentsChanged;
			storage.AppointmentCollectionLoaded += OnStorageReloaded; storage.AppointmentCollectionCleared += OnStorageReloaded;
		}
		void UnsubscribeStorage() {
			storage.AppointmentsInserted -= OnAppointmentsChanged; storage.AppointmentsChanged -= OnAppointmentsChanged; storage.AppointmentsDeleted -= OnAppointmentsChanged;
			storage.AppointmentCollectionLoaded -= OnStorageReloaded; storage.AppointmentCollectionCleared -= OnStorageReloaded;
		}
		void OnAppointmentsChanged(object sender, PersistentObjectsEventArgs e) { Invalidate(); }
		void OnStorageReloaded(object sender, EventArgs e) { Invalidate(); }
		internal void RaiseVisibleIntervalChanged() { if (VisibleIntervalChanged != null) VisibleIntervalChanged(this, EventArgs.Empty); }
		internal void RaiseSelectionChanged() { if (SelectionChanged != null) SelectionChanged(this, EventArgs.Empty); }
		internal InputHandler InputHandlerFor(SchedulerViewBase view) { InputHandler h = (InputHandler)inputHandlers[view]; if (h == null) inputHandlers[view] = h = new InputHandler(view); return h; }
		public void GoToToday() { Start = DateTime.Today; }
		protected override void Dispose(bool disposing) {
			if (disposing) { Storage = null; menuHelper.Dispose(); if (editController != null) editController.Dispose(); for (int i = 0; i < Views.Count; i++) Views[i].Dispose(); }
			base.Dispose(disposing);
		}
		#region appointment commands
		bool Allowed(UsedAppointmentType allow, Appointment apt) { return allow == UsedAppointmentType.All || allow == UsedAppointmentType.Custom || (allow == UsedAppointmentType.Recurring) == (apt != null && apt.IsRecurring) && allow != UsedAppointmentType.None; }
		public bool CanEditAppointment(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentEdit, apt); }
		public bool CanDeleteAppointment(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentDelete, apt); }
		public bool CanDeleteAppointments() { foreach (Appointment a in SelectedAppointments) if (!CanDeleteAppointment(a)) return false; return SelectedAppointments.Count > 0; }
		public bool CanCopyAppointment(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentCopy, apt); }
		public bool CanDragAppointment(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentDrag, apt); }
		public bool CanResizeAppointment(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentResize, apt); }
		public bool CanDragAppointmentBetweenResources(Appointment apt) { return Allowed(OptionsCustomization.AllowAppointmentDragBetweenResources, apt); }
		public bool CanUseInplaceEditor(Appointment apt) { return Allowed(OptionsCustomization.AllowInplaceEditor, apt); }
		/// <summary>True when the changed copy may take its place: conflicts allowed, or no other appointment overlaps it.</summary>
		public bool IsConflictResolved(Appointment clone, Appointment source, bool copy) { return IsConflictResolved(copy ? null : source, clone.Interval, clone.ResourceId); }
		public bool IsConflictResolved(Appointment source, TimeInterval interval, object resourceId) {
			// With Allowed as the only member of the conflict mode, this test always passes here,
			// so the method always returns true. In DevExpress, Forbidden makes it check for
			// overlapping appointments.
			if (OptionsCustomization.AllowAppointmentConflicts == AppointmentConflictsMode.Allowed || storage == null) return true;
			foreach (Appointment a in storage.GetAppointments(interval))
				if (a != source && (source == null || a.RecurrencePattern != source) && a.Interval.IntersectsWithExcludingBounds(interval) && Resource.MatchIds(a.Resource, resourceId)) return false;
			return true;
		}
		public Appointment CreateAppointmentForSelection() {
			Appointment apt = new Appointment(SelectedInterval.Start, SelectedInterval.Duration);
			apt.ResourceId = ActiveView.SelectedResource.Id;
			if (SelectedInterval.Duration >= DateTimeHelper.DaySpan) apt.AllDay = true;
			return apt;
		}
		public void CreateNewAppointment() { CheckForNullScheduler(); ShowEditAppointmentForm(CreateAppointmentForSelection()); }
		public void ShowEditAppointmentForm(Appointment apt) { ShowEditAppointmentForm(apt, false); }
		public void ShowEditAppointmentForm(Appointment apt, bool openRecurrenceForm) {
			if (storage == null) return;
			using (AppointmentForm form = new AppointmentForm(this, apt, openRecurrenceForm)) form.ShowDialog(FindForm());
			Invalidate();
		}
		public void DeleteSelectedAppointments() {
			AppointmentBaseCollection apts = new AppointmentBaseCollection(); apts.AddRange(SelectedAppointments);
			SelectedAppointments.Clear();
			foreach (Appointment a in apts) if (CanDeleteAppointment(a)) (a.IsOccurrence && a.RecurrencePattern != null && !a.IsException ? storage.Appointments.CreateException(a.RecurrencePattern, AppointmentType.DeletedOccurrence, a.RecurrenceIndex) : a).Delete();
		}
		public void SelectPrevAppointment() { new AppointmentSelector(this).SelectPrevAppointment(); }
		public void SelectNextAppointment() { new AppointmentSelector(this).SelectNextAppointment(); }
		internal void CheckForNullScheduler() { if (storage == null) throw new InvalidOperationException("The scheduler has no storage."); }
		internal void UpdateEditController(bool activate) {
			if (editController == null) editController = new SchedulerEditController(this);
			if (!activate) { editController.Deactivate(); return; }
			AppointmentViewInfoCollection vis = ActiveView.ViewInfo.AppointmentViewInfos;
			foreach (AppointmentViewInfo vi in vis) if (SelectedAppointments.Contains(vi.Appointment) && CanUseInplaceEditor(vi.Appointment)) { editController.Activate(vi); return; }
		}
		internal void RaiseCustomDrawAppointment(CustomDrawObjectEventArgs e) { if (CustomDrawAppointment != null) CustomDrawAppointment(this, e); }
		internal void RaiseCustomDrawDayViewAllDayArea(CustomDrawObjectEventArgs e) { if (CustomDrawDayViewAllDayArea != null) CustomDrawDayViewAllDayArea(this, e); }
		internal void OnInitAppointmentImages(AppointmentImagesEventArgs e) { if (InitAppointmentImages != null) InitAppointmentImages(this, e); }
		#endregion
		#region menu handlers
		Appointment SelectedAppointment { get { return SelectedAppointments.Count == 1 ? SelectedAppointments[0] : null; } }
		static void SetEnabled(object sender, bool enabled) { DevExpress.Utils.Menu.DXMenuItem item = sender as DevExpress.Utils.Menu.DXMenuItem; if (item != null) item.Enabled = enabled; }
		static void SetChecked(object sender, bool check) { DevExpress.Utils.Menu.DXMenuCheckItem item = sender as DevExpress.Utils.Menu.DXMenuCheckItem; if (item != null) item.Checked = check; }
		internal void OnSwitchToView(object sender, EventArgs e) { ActiveViewType = ((SchedulerViewBase)((DevExpress.Utils.Menu.DXMenuItem)sender).Tag).Type; }
		internal void OnUpdateSwitchToView(object sender, EventArgs e) { SetChecked(sender, ((DevExpress.Utils.Menu.DXMenuItem)sender).Tag == ActiveView); }
		internal void OnNewAppointment(object sender, EventArgs e) { CreateNewAppointment(); }
		internal void OnUpdateNewAppointment(object sender, EventArgs e) { SetEnabled(sender, OptionsCustomization.AllowAppointmentCreate != UsedAppointmentType.None); }
		internal void OnNewAllDayEvent(object sender, EventArgs e) { Appointment a = CreateAppointmentForSelection(); a.AllDay = true; ShowEditAppointmentForm(a); }
		internal void OnUpdateNewAllDayEvent(object sender, EventArgs e) { OnUpdateNewAppointment(sender, e); }
		internal void OnNewRecurringAppointment(object sender, EventArgs e) { Appointment a = CreateAppointmentForSelection(); a.SetTypeCore(AppointmentType.Pattern); ShowEditAppointmentForm(a, true); }
		internal void OnUpdateNewRecurringAppointment(object sender, EventArgs e) { SetEnabled(sender, SupportsRecurrence); }
		internal void OnNewRecurringEvent(object sender, EventArgs e) { Appointment a = CreateAppointmentForSelection(); a.AllDay = true; a.SetTypeCore(AppointmentType.Pattern); ShowEditAppointmentForm(a, true); }
		internal void OnUpdateNewRecurringEvent(object sender, EventArgs e) { SetEnabled(sender, SupportsRecurrence); }
		internal void OnGotoThisDay(object sender, EventArgs e) { ActiveViewType = SchedulerViewType.Day; Start = SelectedInterval.Start; }
		internal void OnUpdateGotoThisDay(object sender, EventArgs e) { SetEnabled(sender, activeViewType != SchedulerViewType.Day); }
		internal void OnGotoToday(object sender, EventArgs e) { GoToToday(); }
		/// <summary>
		/// DevExpress opens a dialog that asks for the date to show. This stub ignores that and
		/// goes to today, just as Go to Today does.
		/// </summary>
		internal void OnGotoDate(object sender, EventArgs e) { GoToToday(); }
		/// <summary>
		/// Left empty in this stub. In DevExpress this menu item opens a form for setting up the
		/// time ruler.
		/// </summary>
		internal void OnCustomizeTimeRuler(object sender, EventArgs e) { }
		internal void OnChangeTimeScale(object sender, EventArgs e) { DayView.TimeScale = (TimeSpan)((DevExpress.Utils.Menu.DXMenuItem)sender).Tag; }
		internal void OnUpdateChangeTimeScale(object sender, EventArgs e) { SetChecked(sender, object.Equals(((DevExpress.Utils.Menu.DXMenuItem)sender).Tag, DayView.TimeScale)); }
		internal void OnAppointmentEdit(object sender, EventArgs e) { if (SelectedAppointment != null) ShowEditAppointmentForm(SelectedAppointment); }
		internal void OnUpdateAppointmentEdit(object sender, EventArgs e) { SetEnabled(sender, SelectedAppointment != null && CanEditAppointment(SelectedAppointment)); }
		internal void OnEditSeries(object sender, EventArgs e) { if (SelectedAppointment != null && SelectedAppointment.RecurrencePattern != null) ShowEditAppointmentForm(SelectedAppointment.RecurrencePattern); }
		internal void OnUpdateEditSeries(object sender, EventArgs e) { SetEnabled(sender, SelectedAppointment != null && SelectedAppointment.IsOccurrence); }
		internal void OnRestoreOccurrence(object sender, EventArgs e) { if (SelectedAppointment != null) storage.Appointments.RestoreOccurrence(SelectedAppointment); }
		internal void OnUpdateRestoreOccurrence(object sender, EventArgs e) { SetEnabled(sender, SelectedAppointment != null && SelectedAppointment.Type == AppointmentType.ChangedOccurrence); }
		internal void OnChangeStatus(object sender, EventArgs e) { int id = storage.Appointments.Statuses.IndexOf((AppointmentStatus)((DevExpress.Utils.Menu.DXMenuItem)sender).Tag); foreach (Appointment a in SelectedAppointments) a.StatusId = id; }
		internal void OnUpdateChangeStatus(object sender, EventArgs e) { SetChecked(sender, SelectedAppointment != null && storage.Appointments.Statuses[SelectedAppointment.StatusId] == ((DevExpress.Utils.Menu.DXMenuItem)sender).Tag); }
		internal void OnChangeAppointmentLabel(object sender, EventArgs e) { int id = storage.Appointments.Labels.IndexOf((AppointmentLabel)((DevExpress.Utils.Menu.DXMenuItem)sender).Tag); foreach (Appointment a in SelectedAppointments) a.LabelId = id; }
		internal void OnUpdateChangeAppointmentLabel(object sender, EventArgs e) { SetChecked(sender, SelectedAppointment != null && storage.Appointments.Labels[SelectedAppointment.LabelId] == ((DevExpress.Utils.Menu.DXMenuItem)sender).Tag); }
		internal void OnAppointmentDelete(object sender, EventArgs e) { DeleteSelectedAppointments(); }
		internal void OnUpdateAppointmentDelete(object sender, EventArgs e) { SetEnabled(sender, CanDeleteAppointments()); }
		/// <summary>
		/// The move, copy and cancel handlers of the drag menu do nothing in this stub. In
		/// DevExpress they move the dragged appointment, copy it, or cancel the drag.
		/// </summary>
		internal void OnAppointmentMove(object sender, EventArgs e) { }
		internal void OnAppointmentCopy(object sender, EventArgs e) { }
		internal void OnUpdateAppointmentCopy(object sender, EventArgs e) { }
		internal void OnAppointmentCancel(object sender, EventArgs e) { }
		#endregion
		#region input
		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown(e);
			Focus();
			Appointment apt = HitAppointment(e.Location);
			if (apt != null) ActiveView.ChangeAppointmentSelection(apt);
			else {
				ActiveView.ViewInfo.SelectedAppointments.Clear();
				TimeInterval cell = HitCell(e.Location);
				if (cell != null) ActiveView.SetSelection(cell, Resource.Empty);
			}
			if (e.Button == MouseButtons.Right) ShowContextMenu(e.Location, apt != null ? AppointmentContextMenu : DefaultContextMenu);
		}
		protected override void OnMouseDoubleClick(MouseEventArgs e) {
			base.OnMouseDoubleClick(e);
			if (e.Button != MouseButtons.Left || storage == null) return;
			Appointment apt = HitAppointment(e.Location);
			if (apt != null) { if (CanEditAppointment(apt)) ShowEditAppointmentForm(apt); }
			else if (OptionsCustomization.AllowAppointmentCreate != UsedAppointmentType.None) CreateNewAppointment();
		}
		protected override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); HandleViewKey(e); }
		internal void HandleViewKey(KeyEventArgs e) {
			if (e.KeyCode == Keys.Delete && CanDeleteAppointments()) DeleteSelectedAppointments();
			else if (e.KeyCode == Keys.Enter && SelectedAppointment != null) ShowEditAppointmentForm(SelectedAppointment);
			else if (ActiveView.HandleSelectionKey(e)) e.Handled = true;
		}
		protected override bool IsInputKey(Keys keyData) { return (keyData & Keys.KeyCode) >= Keys.Left && (keyData & Keys.KeyCode) <= Keys.Down || base.IsInputKey(keyData); }
		void ShowContextMenu(Point pt, SchedulerPopupMenu menu) { PopupMenu = menu; PopupMenuHelper.ShowMenu(menu, this, pt); }
		#endregion
	}
	public delegate void CustomDrawObjectEventHandler(object sender, CustomDrawObjectEventArgs e);
	public delegate void AppointmentImagesEventHandler(object sender, AppointmentImagesEventArgs e);
	#endregion
}
