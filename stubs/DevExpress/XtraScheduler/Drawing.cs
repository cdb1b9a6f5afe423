// Stand-in for the missing drawing part of DevExpress.XtraScheduler: view infos, cells, headers,
// painters, paint style base, selection and scroll controllers, written from the calls that the
// scheduler fragment makes. The stand-in SchedulerControl draws plainly and does not go through them.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.LookAndFeel;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler.Drawing {
	public enum TimeShowing { None = 0, StartTime = 1, EndTime = 2, TimeAsClock = 4, Bell = 8 }
	public enum ShadowIndexes { BottomLeftCorner, BottomSide, BottomRightCorner, RightSide, TopRightCorner }
	public enum AppointmentImageType { Custom, Recurrence, RecurrenceException, Reminder }
	[Flags] public enum AppointmentViewInfoBorders { None = 0, Start = 1, End = 2, Both = 3 }
	public enum SchedulerHeaderType { Day }

	public partial class AppointmentViewInfo {
		/// <summary>The text takes the rectangle left over by the images and times.</summary>
		protected void CalcTextRect(Rectangle r) { fTextRect = r; }
	}
	/// <summary>What a view shows: visible days, resources and appointments, and the selection.</summary>
	public class SchedulerViewInfoBase {
		public SchedulerViewInfoBase(SchedulerViewBase view) { View = view; VisibleIntervals = new DayIntervalCollection(); GInfo = new GraphicsInfo(); }
		public SchedulerViewBase View { get; private set; }
		public TimeIntervalCollection VisibleIntervals { get; private set; }
		public ResourceBaseCollection VisibleResources { get; } = new ResourceBaseCollection();
		public AppointmentBaseCollection VisibleAppointments { get; } = new AppointmentBaseCollection();
		public AppointmentBaseCollection SelectedAppointments { get; } = new AppointmentBaseCollection();
		public AppointmentBaseCollection ModifiedAppointments { get; } = new AppointmentBaseCollection();
		public AppointmentViewInfoCollection AppointmentViewInfos { get; } = new AppointmentViewInfoCollection();
		public SelectionItemsCollection AppointmentSelection { get { SelectionItemsCollection r = new SelectionItemsCollection(); foreach (AppointmentViewInfo vi in AppointmentViewInfos) if (SelectedAppointments.Contains(vi.Appointment)) r.Add(vi); return r; } }
		public GraphicsInfo GInfo { get; private set; }
		public BaseViewAppearance PaintAppearance { get { return View.Appearance; } }
		public virtual AppointmentViewInfo CreateAppointmentViewInfo(Appointment apt, Resource resource) { return new AppointmentViewInfo(View, apt, resource); }
		public virtual TimeShowing GetTimeShowing(Appointment apt) { return apt.HasReminder ? TimeShowing.Bell : TimeShowing.None; }
		/// <summary>
		/// The resource argument is ignored, so every resource gets the same two colors in this
		/// stub. DevExpress takes them from each resource's color scheme.
		/// </summary>
		public Color[] GetColors(Resource resource) { return new Color[] { Color.LightYellow, Color.Khaki }; }
		public void RefreshAppointments() { View.LayoutChanged(); }
		/// <summary>
		/// This stub tests only appointment view infos, so a point over a cell or header gives
		/// SchedulerHitTest.None, and with layoutOnly nothing is tested at all. DevExpress also
		/// finds cells and headers, and with layoutOnly it still tests them.
		/// </summary>
		public SchedulerHitInfo CalcHitInfo(Point pt, bool layoutOnly) {
			SchedulerHitInfo info = new SchedulerHitInfo();
			for (int i = AppointmentViewInfos.Count - 1; i >= 0 && info.HitTest == SchedulerHitTest.None && !layoutOnly; i--) AppointmentViewInfos[i].CalcHitInfo(info, pt);
			return info;
		}
	}
	public class DayViewInfo : SchedulerViewInfoBase {
		public DayViewInfo(DayView view) : base(view) { }
		public new DayView View { get { return (DayView)base.View; } }
		public new DayViewAppearance PaintAppearance { get { return View.Appearance; } }
		public DayViewColumnCollection Columns { get; } = new DayViewColumnCollection();
		public DayViewRowCollection Rows { get; } = new DayViewRowCollection();
		public DayViewRowCollection VisibleRows { get; } = new DayViewRowCollection();
		public CompositeHeaderCollection DaysHeaders { get; } = new CompositeHeaderCollection();
		public Rectangle DataBounds { get; set; }
		public void AddColumn(DayViewColumn column) { Columns.Add(column); }
		public override AppointmentViewInfo CreateAppointmentViewInfo(Appointment apt, Resource resource) { return new DayShortAppointmentViewInfo(View, apt, resource); }
	}
	public class WeekViewInfo : SchedulerViewInfoBase {
		public WeekViewInfo(WeekView view) : base(view) { }
		public override AppointmentViewInfo CreateAppointmentViewInfo(Appointment apt, Resource resource) { return new WeeksShortAppointmentViewInfo(View, apt, resource); }
	}
	/// <summary>One week of a week or month view for one resource.</summary>
	public class SimpleWeekViewInfo {
		public Resource Resource { get; private set; }
		public SchedulerHeader[] WeekDays { get; private set; }
	}
	public abstract class ViewLayoutCalc {
		protected ViewLayoutCalc(SchedulerViewInfoBase viewInfo) { ViewInfo = viewInfo; }
		public SchedulerViewInfoBase ViewInfo { get; private set; }
		public SchedulerViewBase View { get { return ViewInfo.View; } }
		protected Rectangle[] CalcSubHeadersRects(SchedulerHeaderCollection subHeaders, Rectangle bounds, int count) { return RectUtils.SplitHorizontally(bounds, count); }
		protected int CalcVerticalGroupSeparatorWidth() { return 2; }
		protected void AdjustHorizontalHeaderBorders(CompositeHeader header, int index, int count) { }
		/// <summary>Headers of one type laid side by side across the bounds, a separator between them.</summary>
		protected SchedulerHeaderCollection CreateHorizontalHeaders(SchedulerHeaderType type, int count, Rectangle bounds, Size separatorSize, int headerSeparatorWidth) {
			SchedulerHeaderCollection result = new SchedulerHeaderCollection();
			Rectangle[] rects = RectUtils.SplitHorizontally(bounds, count);
			for (int i = 0; i < count; i++) {
				SchedulerHeader h = type == SchedulerHeaderType.Day ? new DayHeader(View) : new SchedulerHeader(View);
				h.Bounds = rects[i];
				h.CaptionRect = Rectangle.Inflate(rects[i], -headerSeparatorWidth, 0);
				result.Add(h);
			}
			return result;
		}
	}
	#region cells, rows, headers
	public class DayViewCell : SelectableIntervalViewInfo {
		public DayViewCell(DayViewColumn column) : base(column.View) { Column = column; Interval = TimeInterval.Empty; }
		public DayViewColumn Column { get; private set; }
		public override Resource Resource { get { return Column.Resource; } set { } }
		public bool IsWorkTime { get; set; }
		public bool BeginOfHour { get; set; }
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) { if (Bounds.Contains(pt)) { info.HitTest = SchedulerHitTest.Cell; info.ViewInfo = this; } }
	}
	public class DayViewRow {
		public Rectangle Bounds { get; set; }
		public TimeOfDayInterval Interval { get; set; } = new TimeOfDayInterval();
	}
	public class DayViewCellCollection : SelectableIntervalViewInfoCollection {
		public new DayViewCell this[int index] { get { return (DayViewCell)base[index]; } }
	}
	public class DayViewRowCollection : CollectionBase {
		public DayViewRow this[int index] { get { return (DayViewRow)InnerList[index]; } }
	}
	public class DayViewColumnCollection : SelectableIntervalViewInfoCollection {
		public new DayViewColumn this[int index] { get { return (DayViewColumn)base[index]; } }
		public int IndexOf(DayViewColumn column) { return InnerList.IndexOf(column); }
	}
	public class SelectionItemsCollection : SelectableIntervalViewInfoCollection { public bool Contains(SelectableIntervalViewInfo item) { return List.Contains(item); } }
	public class SchedulerHeader : SelectableIntervalViewInfo {
		public SchedulerHeader(SchedulerViewBase view) : base(view) { Interval = TimeInterval.Empty; }
		public string Caption { get; set; } = string.Empty;
		public string ToolTipText { get; set; } = string.Empty;
		public Rectangle CaptionRect { get; set; }
		public bool Alternate { get; set; }
		public override Resource Resource { get; set; } = Resource.Empty;
		public BaseHeaderAppearance HeaderAppearance { get { return View.Appearance; } }
		public AppearanceObject HeaderCaptionAppearance { get { return Alternate ? HeaderAppearance.AlternateHeaderCaption : HeaderAppearance.HeaderCaption; } }
		public Rectangle FullHeaderSeparatorRect { get { return RectUtils.GetRightSideRect(Bounds); } }
		public Rectangle HeaderSeparatorRect { get { return RectUtils.GetRightSideRect(Bounds); } }
		public Rectangle TopBorderRect { get { return RectUtils.GetTopSideRect(Bounds); } }
		public Rectangle BottomBorderRect { get { return RectUtils.GetBottomSideRect(Bounds); } }
		public Rectangle LeftBorderRect { get { return RectUtils.GetLeftSideRect(Bounds); } }
		public Rectangle RightBorderRect { get { return RectUtils.GetRightSideRect(Bounds); } }
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) { if (Bounds.Contains(pt)) { info.HitTest = SchedulerHitTest.DayHeader; info.ViewInfo = this; } }
	}
	public class DayHeader : SchedulerHeader { public DayHeader(SchedulerViewBase view) : base(view) { } }
	public class SchedulerHeaderCollection : CollectionBase {
		public SchedulerHeader this[int index] { get { return (SchedulerHeader)InnerList[index]; } }
		public int Add(SchedulerHeader header) { return InnerList.Add(header); }
		public void AddRange(SchedulerHeaderCollection headers) { InnerList.AddRange(headers); }
	}
	/// <summary>A header band holding day headers.</summary>
	public class CompositeHeader : ObjectInfoArgs {
		public CompositeHeader(SchedulerViewBase view, CompositeHeaderPainter painter, BaseViewAppearance appearance) { View = view; Painter = painter; HeaderCaptionAppearance = appearance.HeaderCaption; }
		public SchedulerViewBase View { get; private set; }
		public CompositeHeaderPainter Painter { get; private set; }
		public AppearanceObject HeaderCaptionAppearance { get; private set; }
		public SchedulerHeaderCollection Headers { get; } = new SchedulerHeaderCollection();
	}
	public class CompositeHeaderCollection : CollectionBase {
		public CompositeHeader this[int index] { get { return (CompositeHeader)InnerList[index]; } }
		public int Add(CompositeHeader header) { return InnerList.Add(header); }
	}
	public class MoreButton : SelectableIntervalViewInfo {
		public MoreButton(SchedulerViewBase view) : base(view) { }
		public bool GoUp { get; set; }
		public override Resource Resource { get; set; } = Resource.Empty;
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) { if (Bounds.Contains(pt)) { info.HitTest = SchedulerHitTest.MoreButton; info.ViewInfo = this; } }
	}
	#endregion
	#region controllers
	/// <summary>Scrolls a day view by time-scale rows.</summary>
	public class DayViewScrollController : ViewScrollController {
		public DayViewScrollController(DayView view) : base(view) { }
		DayView DayView { get { return (DayView)View; } }
		public override bool UpdateVScrollBar(DevExpress.XtraEditors.VScrollBar vScrollBar) { vScrollBar.Minimum = 0; vScrollBar.Maximum = (int)(DateTimeHelper.DaySpan.Ticks / DayView.TimeScale.Ticks); return ShouldShowScrollBar(); }
		public override void OnVScroll(DevExpress.XtraEditors.VScrollBar vScrollBar, ScrollEventArgs e) { OnVScrollValueChanged(vScrollBar, e); }
		public override void OnVScrollValueChanged(DevExpress.XtraEditors.VScrollBar vScrollBar, EventArgs e) { DayView.ScrollStartTime = TimeSpan.FromTicks(DayView.TimeScale.Ticks * vScrollBar.Value); }
		public override void VScroll(DevExpress.XtraEditors.VScrollBar vScrollBar, int delta) { vScrollBar.Value = NormalizePosition(vScrollBar.Value + delta, vScrollBar); OnVScrollValueChanged(vScrollBar, EventArgs.Empty); }
		protected override bool ShouldShowScrollBar() { return true; }
		/// <summary>
		/// The date argument is ignored, so the position always comes from ScrollStartTime.
		/// DevExpress converts the given date to a position.
		/// </summary>
		protected override int DateToPosition(DateTime date) { return (int)(DayView.ScrollStartTime.Ticks / DayView.TimeScale.Ticks); }
	}
	#endregion
	#region painters
	/// <summary>
	/// These painters draw nothing in this stub, while each DevExpress paint style draws its view.
	/// </summary>
	public class ViewPainterBase : ObjectPainter {
		public ViewPainterBase(SchedulerViewBase view) { View = view; }
		public SchedulerViewBase View { get; private set; }
		public CompositeHeaderPainter CompositeHeaderPainter { get; } = new CompositeHeaderPainter();
	}
	public class SchedulerHeaderPainter : ObjectPainter {
		public virtual int HeaderSeparatorWidth { get { return 1; } }
	}
	public class CompositeHeaderPainter : ObjectPainter {
		public SchedulerHeaderPainter HeaderPainter { get; } = new SchedulerHeaderPainter();
		public Rectangle AdjustSubHeadersBounds(Rectangle bounds) { return bounds; }
		/// <summary>
		/// The minimum height is fixed at 20 pixels whatever the caption font, while DevExpress
		/// measures the header caption.
		/// </summary>
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) { return new Rectangle(0, 0, 0, 20); }
	}
	public class DayViewColumnPainter : ObjectPainter {
		public virtual int CalcTimeLineWidth() { return 6; }
		public virtual Rectangle AdjustTimeLineBounds(Rectangle bounds) { return bounds; }
	}
	public class DayViewPainter : ViewPainterBase {
		public DayViewPainter(DayView view) : base(view) { }
		public DayViewColumnPainter ColumnPainter { get; } = new DayViewColumnPainter();
	}
	public class WeekViewPainter : ViewPainterBase { public WeekViewPainter(WeekView view) : base(view) { } }
	public class MonthViewPainter : WeekViewPainter { public MonthViewPainter(MonthView view) : base(view) { } }
	public class DayViewPainterFlat : DayViewPainter { public DayViewPainterFlat(DayView view) : base(view) { } }
	public class DayViewPainterWindowsXP : DayViewPainter { public DayViewPainterWindowsXP(DayView view) : base(view) { } }
	public class DayViewPainterUltraFlat : DayViewPainter { public DayViewPainterUltraFlat(DayView view) : base(view) { } }
	public class DayViewPainterOffice2003 : DayViewPainter { public DayViewPainterOffice2003(DayView view) : base(view) { } }
	public class DayViewPainterSkin : DayViewPainter { public DayViewPainterSkin(DayView view) : base(view) { } }
	public class WeekViewPainterFlat : WeekViewPainter { public WeekViewPainterFlat(WeekView view) : base(view) { } }
	public class WeekViewPainterWindowsXP : WeekViewPainter { public WeekViewPainterWindowsXP(WeekView view) : base(view) { } }
	public class WeekViewPainterUltraFlat : WeekViewPainter { public WeekViewPainterUltraFlat(WeekView view) : base(view) { } }
	public class WeekViewPainterOffice2003 : WeekViewPainter { public WeekViewPainterOffice2003(WeekView view) : base(view) { } }
	public class WeekViewPainterSkin : WeekViewPainter { public WeekViewPainterSkin(WeekView view) : base(view) { } }
	public class MonthViewPainterFlat : MonthViewPainter { public MonthViewPainterFlat(MonthView view) : base(view) { } }
	public class MonthViewPainterWindowsXP : MonthViewPainter { public MonthViewPainterWindowsXP(MonthView view) : base(view) { } }
	public class MonthViewPainterUltraFlat : MonthViewPainter { public MonthViewPainterUltraFlat(MonthView view) : base(view) { } }
	public class MonthViewPainterOffice2003 : MonthViewPainter { public MonthViewPainterOffice2003(MonthView view) : base(view) { } }
	public class MonthViewPainterSkin : MonthViewPainter { public MonthViewPainterSkin(MonthView view) : base(view) { } }
	/// <summary>
	/// The look-and-feel argument is ignored, so this painter draws like a plain BorderPainter and
	/// not with the skin, unlike DevExpress.
	/// </summary>
	public class SchedulerControlBorderSkinPainter : BorderPainter { public SchedulerControlBorderSkinPainter(UserLookAndFeel lookAndFeel) { } }
	/// <summary>Base of the paint styles: creates the painters of each view type and keeps a look-and-feel.</summary>
	public abstract class SchedulerPaintStyle : IDisposable {
		UserLookAndFeel lookAndFeel;
		protected SchedulerPaintStyle(SchedulerControl scheduler) { Scheduler = scheduler; }
		public SchedulerControl Scheduler { get; private set; }
		public abstract string Name { get; }
		public UserLookAndFeel LookAndFeel { get { return lookAndFeel ?? (lookAndFeel = CreateLookAndFeel()); } }
		public abstract ViewPainterBase CreateDaysPainter(DayView view);
		public abstract ViewPainterBase CreateWeeksPainter(WeekView view);
		public abstract ViewPainterBase CreateMonthPainter(MonthView view);
		protected abstract UserLookAndFeel CreateLookAndFeel();
		public virtual BorderPainter CreateBorderPainter(DevExpress.XtraEditors.Controls.BorderStyles borderStyle) { return new BorderPainter(); }
		public void Dispose() { }
	}
	#endregion
}

namespace DevExpress.XtraScheduler {
	public class ViewSelectionController {
		public ViewSelectionController(SchedulerViewBase view) { View = view; }
		public SchedulerViewBase View { get; private set; }
	}
	public class DayViewSelectionController : ViewSelectionController { public DayViewSelectionController(DayView view) : base(view) { } }
}
