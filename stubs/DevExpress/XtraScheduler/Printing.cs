// Stand-in for the missing printing part of DevExpress.XtraScheduler: print style bases, the
// printer, page builders, table rows and header painters, written from the scheduler fragment's calls.
using System;
using System.Collections;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.LookAndFeel;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler.Printing {
	public enum SchedulerPrintStyleKind { Daily, Weekly, Monthly, TriFold, CalendarDetails, Memo }
	public enum PrintStyleSectionKind { DailyCalendar, WeeklyCalendar, MonthlyCalendar }
	public enum PeriodKind { Day, Week, Month }
	public enum ArrangeDaysKind { TopToBottom, LeftToRight }
	public enum PageLayout { OnePage, TwoPage }
	public class PrintColorConverter { }
	public interface IPrintCollectionElement { ObjectPainter CreatePainter(SchedulerPrinter printer); }
	public static class SysDate { public static string ToString(string format, DateTime date) { return date.ToString(format); } }

	#region print styles
	public abstract class SchedulerPrintStyle : ICloneable {
		protected SchedulerPrintStyle(bool baseStyle) { BaseStyle = baseStyle; SetDefaultValue(); }
		public bool BaseStyle { get; private set; }
		public string DisplayName { get; set; } = string.Empty;
		public Font AppointmentFont { get; set; }
		public Font HeadingsFont { get; set; }
		public PrintColorConverter ColorConverter { get; set; }
		public abstract SchedulerPrintStyleKind Kind { get; }
		public abstract object Clone();
		public abstract SchedulerPrintStyle Clone(bool keepBase);
		protected virtual SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) {
			newStyle.DisplayName = DisplayName; newStyle.AppointmentFont = AppointmentFont; newStyle.HeadingsFont = HeadingsFont; newStyle.ColorConverter = ColorConverter;
			return newStyle;
		}
		protected internal virtual bool IsEqual(SchedulerPrintStyle style) { return style != null && style.GetType() == GetType() && style.DisplayName == DisplayName && Equals(style.AppointmentFont, AppointmentFont) && Equals(style.HeadingsFont, HeadingsFont); }
		protected virtual void SetDefaultValue() { AppointmentFont = new Font("Tahoma", 8); HeadingsFont = new Font("Tahoma", 12); ColorConverter = new PrintColorConverter(); }
		protected virtual bool ShouldSerializeDisplayName() { return true; }
		protected virtual string GetBitmapName() { return string.Empty; }
	}
	public abstract class PrintStyleWithDateRange : SchedulerPrintStyle {
		protected PrintStyleWithDateRange(bool baseStyle) : base(baseStyle) { }
		public DateTime StartRangeDate { get; set; }
		public DateTime EndRangeDate { get; set; }
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) { base.Clone(newStyle); ((PrintStyleWithDateRange)newStyle).StartRangeDate = StartRangeDate; ((PrintStyleWithDateRange)newStyle).EndRangeDate = EndRangeDate; return newStyle; }
		protected internal override bool IsEqual(SchedulerPrintStyle style) { return base.IsEqual(style) && ((PrintStyleWithDateRange)style).StartRangeDate == StartRangeDate && ((PrintStyleWithDateRange)style).EndRangeDate == EndRangeDate; }
		protected override void SetDefaultValue() { base.SetDefaultValue(); StartRangeDate = DateTime.Today; EndRangeDate = DateTime.Today.AddDays(1); }
	}
	public abstract class LayoutPrintStyle : PrintStyleWithDateRange {
		protected LayoutPrintStyle(bool baseStyle) : base(baseStyle) { }
		public PageLayout Layout { get; set; }
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) { base.Clone(newStyle); ((LayoutPrintStyle)newStyle).Layout = Layout; return newStyle; }
		protected internal override bool IsEqual(SchedulerPrintStyle style) { return base.IsEqual(style) && ((LayoutPrintStyle)style).Layout == Layout; }
	}
	public class DailyPrintStyle : LayoutPrintStyle {
		public DailyPrintStyle() : this(true) { }
		public DailyPrintStyle(bool baseStyle) : base(baseStyle) { DisplayName = "Daily Style"; }
		public TimeOfDayInterval PrintTime { get; set; } = TimeOfDayInterval.Day;
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.Daily; } }
		public override object Clone() { return Clone(true); }
		public override SchedulerPrintStyle Clone(bool keepBase) { return Clone(new DailyPrintStyle(BaseStyle ? keepBase : BaseStyle)); }
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) { base.Clone(newStyle); ((DailyPrintStyle)newStyle).PrintTime = (TimeOfDayInterval)PrintTime.Clone(); return newStyle; }
	}
	public class TriFoldPrintStyle : PrintStyleWithDateRange {
		public TriFoldPrintStyle(bool baseStyle) : base(baseStyle) { DisplayName = "Tri-fold Style"; }
		public PrintStyleSectionKind LeftSection { get; set; } = PrintStyleSectionKind.DailyCalendar;
		public PrintStyleSectionKind MiddleSection { get; set; } = PrintStyleSectionKind.WeeklyCalendar;
		public PrintStyleSectionKind RightSection { get; set; } = PrintStyleSectionKind.MonthlyCalendar;
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.TriFold; } }
		public override object Clone() { return Clone(true); }
		public override SchedulerPrintStyle Clone(bool keepBase) { TriFoldPrintStyle s = new TriFoldPrintStyle(BaseStyle ? keepBase : BaseStyle); Clone(s); s.LeftSection = LeftSection; s.MiddleSection = MiddleSection; s.RightSection = RightSection; return s; }
	}
	/// <summary>The print styles, starting with the daily, weekly and monthly ones.</summary>
	public class SchedulerPrintStyleCollection : CollectionBase {
		public SchedulerPrintStyleCollection() { Add(new DailyPrintStyle()); Add(new WeeklyPrintStyle()); Add(new MonthlyPrintStyle()); }
		public SchedulerPrintStyle this[int index] { get { return (SchedulerPrintStyle)InnerList[index]; } }
		public int Add(SchedulerPrintStyle style) { return InnerList.Add(style); }
	}
	#endregion

	#region printer and builders
	/// <summary>Lays out printed pages of a scheduler within PrintBounds.</summary>
	public class SchedulerPrinter {
		public SchedulerControl Control { get; private set; }
		public GraphicsInfo GInfo { get; private set; }
		public Rectangle PrintBounds { get; set; } = new Rectangle(0, 0, 700, 1000);
		public PrintColorConverter ColorConverter { get; set; }
	}
	/// <summary>Builds a page per interval: a header and the content of that interval.</summary>
	public abstract class MultiPagePrintBuilder : SchedulerPrintBuilder {
		protected MultiPagePrintBuilder(PrintInfoArgs printInfoArgs) : base(printInfoArgs) { }
		protected virtual TimeIntervalCollection CreateTimeIntervalCollection() { return new DayIntervalCollection(); }
		protected abstract ObjectInfoArgsEx GetHeaderInfo(ref Rectangle elementBounds, DateTime startDate, TimeSpan duration);
		protected abstract ObjectInfoArgsEx GetContentInfo(SchedulerPrintStyle printStyle, Rectangle elementBounds, TimeInterval interval);
		public ObjectInfoArgsEx CreateElementInfo(Rectangle bounds, TimeInterval interval) {
			PrintInfoCollectionArgs result = new PrintInfoCollectionArgs();
			result.Add(GetHeaderInfo(ref bounds, interval.Start, interval.Duration));
			result.Add(GetContentInfo(PrintStyle, bounds, interval));
			return result;
		}
		public override ObjectInfoArgsEx BuildPrintInfo() {
			PrintInfoCollectionArgs result = new PrintInfoCollectionArgs();
			TimeIntervalCollection intervals = CreateTimeIntervalCollection();
			PrintStyleWithDateRange ranged = PrintStyle as PrintStyleWithDateRange;
			if (ranged != null) intervals.Add(new TimeInterval(ranged.StartRangeDate, ranged.EndRangeDate));
			foreach (TimeInterval i in intervals) result.Add(CreateElementInfo(Printer.PrintBounds, i));
			result.Cache = Cache;
			return result;
		}
	}
	/// <summary>A page of one period: its dates as a heading, then its appointments as a table.</summary>
	public class PeriodPrintBuilder : MultiPagePrintBuilder {
		public PeriodPrintBuilder(PrintInfoArgs printInfoArgs) : base(printInfoArgs) { }
		protected override ObjectInfoArgsEx GetHeaderInfo(ref Rectangle elementBounds, DateTime startDate, TimeSpan duration) {
			TwoColumnTable t = new TwoColumnTable();
			t.AddText(Control.ActiveView.ViewInfo.PaintAppearance.HeaderCaption, startDate.ToLongDateString() + (duration > DateTimeHelper.DaySpan ? " - " + (startDate + duration).AddDays(-1).ToLongDateString() : ""));
			return t;
		}
		protected override ObjectInfoArgsEx GetContentInfo(SchedulerPrintStyle printStyle, Rectangle elementBounds, TimeInterval interval) {
			TwoColumnTable t = new TwoColumnTable();
			AppearanceObject app = Control.ActiveView.ViewInfo.PaintAppearance.Appointment;
			if (Control.Storage != null) foreach (Appointment a in Control.Storage.GetAppointments(interval)) t.AddText(app, app, a.Start.ToShortDateString() + " " + a.Start.ToShortTimeString(), a.Subject);
			return t;
		}
	}
	/// <summary>
	/// Unlike the DevExpress daily, weekly and monthly builders, which lay out a calendar view for
	/// printing, these only build a date heading and a two-column text table of appointments per
	/// interval; they differ from each other only in the interval collection they create.
	/// </summary>
	public class DailyPrintBuilder : PeriodPrintBuilder { public DailyPrintBuilder(PrintInfoArgs a) : base(a) { } }
	public class WeeklyPrintBuilder : PeriodPrintBuilder { public WeeklyPrintBuilder(PrintInfoArgs a) : base(a) { } protected override TimeIntervalCollection CreateTimeIntervalCollection() { return new WeekIntervalCollection(); } }
	public class MonthlyPrintBuilder : PeriodPrintBuilder { public MonthlyPrintBuilder(PrintInfoArgs a) : base(a) { } protected override TimeIntervalCollection CreateTimeIntervalCollection() { return new MonthIntervalCollection(); } }
	public class DayPrintInfo : DayViewInfo { public DayPrintInfo(DayPrintView view) : base(view) { } }
	public class SchedulerFlatPrintPaintStyle : SchedulerFlatPaintStyle { public SchedulerFlatPrintPaintStyle(SchedulerControl scheduler) : base(scheduler) { } public override string Name { get { return "FlatPrint"; } } }
	/// <summary>The paint used for printing: drawing can be offset and pages broken at a y.</summary>
	public class XBrickPaint : DevExpress.Utils.Drawing.XPaint {
		Point offset;
		public ArrayList PageBreaks { get; } = new ArrayList();
		public Point SetOffset(Point value) { Point old = offset; offset = value; return old; }
		public void InsertPageBreak(int y) { PageBreaks.Add(y); }
	}
	#endregion

	#region table rows
	public abstract class Row {
		public abstract int Draw(GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth);
		public virtual int CalcMinFirstColumnWidth(SchedulerPrinter printer) { return 0; }
		protected int CalcTextWidth(Graphics g, string text, AppearanceObject appearance, int maxWidth) { return (int)Math.Ceiling(Math.Min(maxWidth, g.MeasureString(text ?? "", appearance.Font).Width)); }
		protected int CalcTextHeight(Graphics g, string text, AppearanceObject appearance, int width) { return (int)Math.Ceiling(g.MeasureString(text ?? "", appearance.Font, Math.Max(1, width)).Height); }
	}
	public class OneColumnTextRow : Row {
		AppearanceObject appearance; string text;
		public OneColumnTextRow(AppearanceObject appearance, string text) { this.appearance = appearance; this.text = text; }
		public override int Draw(GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth) {
			int h = CalcTextHeight(cache.Graphics, text, appearance, bounds.Width);
			appearance.DrawString(cache, text, new Rectangle(bounds.X, y, bounds.Width, h));
			return y + h;
		}
	}
	public class HorizontalLineRow : Row {
		AppearanceObject appearance; int thickness;
		public HorizontalLineRow(AppearanceObject appearance, int thickness) { this.appearance = appearance; this.thickness = thickness; }
		public override int Draw(GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth) {
			using (Brush b = new SolidBrush(appearance.ForeColor)) cache.FillRectangle(b, new Rectangle(bounds.X, y, bounds.Width, thickness));
			return y + thickness;
		}
	}
	#endregion
}

namespace DevExpress.XtraScheduler.Drawing {
	public class GroupSeparator { public static Size DefaultSize { get { return new Size(8, 8); } } }
	public class TimeMarkerViewInfo { public class ColumnInfoCollection : CollectionBase { } }
	/// <summary>Draws a header with flat borders; the sizes and parts are overridden by print painters.</summary>
	public class HorizontalHeaderFlatPainter : SchedulerHeaderPainter {
		public HorizontalHeaderFlatPainter(UserLookAndFeel lookAndFeel) { }
		protected SchedulerHeader Header { get; private set; }
		public virtual int HeaderSeparatorPadding { get { return 0; } }
		public virtual int LeftBorderWidth { get { return 1; } }
		public virtual int RightBorderWidth { get { return 1; } }
		public virtual int TopBorderWidth { get { return 1; } }
		public virtual int BottomBorderWidth { get { return 1; } }
		public virtual int CaptionRightOffset { get { return 2; } }
		public virtual int CaptionLeftOffset { get { return 2; } }
		public virtual int CaptionTopOffset { get { return 1; } }
		public virtual int CaptionBottomOffset { get { return 1; } }
		public virtual int CaptionLineWidth { get { return 1; } }
		public override void DrawObject(ObjectInfoArgs e) {
			Header = (SchedulerHeader)e;
			DrawTopBorder(); DrawBottomBorder(); DrawLeftBorder(); DrawRightBorder(); DrawSeparator(); DrawCaption();
		}
		/// <summary>
		/// DrawSeparator and the four border methods have empty bodies in this stub, so DrawObject
		/// paints only the caption; the DevExpress flat header painter also draws the header's
		/// borders and separator.
		/// </summary>
		protected virtual void DrawSeparator() { }
		protected virtual void DrawTopBorder() { }
		protected virtual void DrawBottomBorder() { }
		protected virtual void DrawLeftBorder() { }
		protected virtual void DrawRightBorder() { }
		protected virtual void DrawCaption() { Header.HeaderCaptionAppearance.DrawString(Header.Cache, Header.Caption, Header.CaptionRect); }
		protected virtual Size CalcDefaultTextSize(SchedulerHeader header, Graphics gr) { return Size.Ceiling(gr.MeasureString(header.Caption, header.HeaderCaptionAppearance.Font)); }
	}
}
