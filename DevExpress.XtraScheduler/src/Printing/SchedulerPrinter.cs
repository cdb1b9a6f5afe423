/*
 * Builds printable pages for the calendar-details and memo print styles as a list of rows in a
 * two-column table. A builder made by CreateInstance fills the table in BuildPrintInfo. The
 * table's painter then measures the widest left-column text and draws each row in turn. Each row's
 * Draw takes the current y and returns the y where the next row starts, so rows stack down the
 * print bounds. Page breaks are rows that pass the same y through unchanged.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Text;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Localization;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler.Printing {
	#region PageBreakRow
	public class PageBreakRow : Row {
		#region Methods
		public override int Draw(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth) {
			((XBrickPaint)cache.Paint).InsertPageBreak(y);
			return y;
		}
		#endregion
	}
	#endregion
	#region TwoColumnTextRow
	public class TwoColumnTextRow : Row {
		#region Fields
		AppearanceObject leftTextAppearance;
		AppearanceObject rightTextAppearance;
		string leftText;
		string rightText;
		#endregion
		#region Constructor
		public TwoColumnTextRow(AppearanceObject leftTextAppearance, AppearanceObject rightTextAppearance, string leftText, string rightText) {
			this.leftTextAppearance = leftTextAppearance;
			this.rightTextAppearance = rightTextAppearance;
			this.leftText = leftText;
			this.rightText = rightText;
		}
		#endregion
		#region Methods
		/// <summary>
		/// The width of the left text is measured with the whole print width as its limit, so the
		/// table can size its first column to fit the longest label.
		/// </summary>
		public override int CalcMinFirstColumnWidth(SchedulerPrinter printer) {
			return CalcTextWidth(printer.GInfo.Graphics, leftText, leftTextAppearance, printer.PrintBounds.Width);
		}
		public override int Draw(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth) {
			int leftHeight = CalcTextHeight(cache.Graphics, leftText, leftTextAppearance, firstColumnWidth);
			Rectangle leftRect = new Rectangle(bounds.X, y, firstColumnWidth, leftHeight);
			leftTextAppearance.DrawString(cache, leftText, leftRect);
			// The right cell is what RectUtils.CutFromLeft leaves of the bounds after taking away
			// the left cell's width, so the two cells sit side by side.
			Rectangle rightRect = RectUtils.CutFromLeft(bounds, leftRect.Width);
			rightRect.Y = y;
			int rightHeight = CalcTextHeight(cache.Graphics, rightText, rightTextAppearance, rightRect.Width);
			rightRect.Height = rightHeight;
			rightTextAppearance.DrawString(cache, rightText, rightRect);
			// The row is as tall as its taller cell. A 14-pixel label beside a 42-pixel wrapped
			// detail moves the next row down by 42.
			return y + Math.Max(leftHeight, rightHeight);
		}
		#endregion
	}
	#endregion
	#region EmptySpaceRow
	public class EmptySpaceRow : Row {
		#region Fields
		int vSpace;
		#endregion
		#region Constructor
		public EmptySpaceRow(int vSpace) {
			this.vSpace = vSpace;
		}
		#endregion
		#region Methods
		public override int Draw(DevExpress.Utils.Drawing.GraphicsCache cache, Rectangle bounds, int y, int firstColumnWidth) {
			// Draws nothing and only pushes the next row down by vSpace.
			return y + vSpace;
		}
		#endregion
	}
	#endregion
	#region RowsCollection
	/// <summary>
	/// Typed wrapper over CollectionBase that stores Row objects. Count and Clear come from the
	/// base class.
	/// </summary>
	public class RowsCollection : CollectionBase {
		#region this[int index] { get; }
		public Row this[int index] { get { return (Row)InnerList[index]; } }
		#endregion
		#region Add
		public void Add(Row row) {
			InnerList.Add(row);
		}
		#endregion
	}
	#endregion
	#region ObjectInfoArgsEx
	public abstract class ObjectInfoArgsEx : ObjectInfoArgs {
		#region CreatePainter
		public abstract ObjectPainter CreatePainter(SchedulerPrinter printer);
		#endregion
	}
	#endregion
	#region TwoColumnTable
	public class TwoColumnTable : ObjectInfoArgsEx {
		#region Fields
		RowsCollection rows;
		/// <summary>
		/// Stays 0 until CalcFirstColumnWidth runs. The painter calls that method before every
		/// draw.
		/// </summary>
		int firstColumnWidth = 0;
		#endregion
		#region Constructor
		public TwoColumnTable() : base() {
			rows = new RowsCollection();
		}
		#endregion
		#region Properties
		public int FirstColumnWidth { get { return firstColumnWidth; } }
		public RowsCollection Rows { get { return rows; } }
		#endregion
		#region Methods
		public void AddHorizontalLine(AppearanceObject lineAppearance, int lineThickness) {
			rows.Add(new HorizontalLineRow(lineAppearance, lineThickness));
		}
		public void AddVerticalSpace(int vSpace) {
			rows.Add(new EmptySpaceRow(vSpace));
		}
		public void AddPageBreak() {
			rows.Add(new PageBreakRow());
		}
		public void AddText(AppearanceObject textAppearance, string text) {
			rows.Add(new OneColumnTextRow(textAppearance, text));
		}
		public void AddText(AppearanceObject leftTextAppearance, AppearanceObject rightTextAppearance, 
			string leftText, string rightText) {
			rows.Add(new TwoColumnTextRow(leftTextAppearance, rightTextAppearance, leftText, rightText));
		}
		public void AddTextWithCheckRight(AppearanceObject leftTextAppearance, AppearanceObject rightTextAppearance, 
			string leftText, string rightText) {
			// When the right text is null or empty, neither text is added, so the label row is
			// dropped as well.
			if (rightText != null && rightText.Length > 0)
				AddText(leftTextAppearance, rightTextAppearance, leftText, rightText);
		}
		public void Clear() {
			rows.Clear();
		}
		/// <summary>
		/// Takes the largest minimum width asked for by any row. Rows reporting 80, 120 and 95 give
		/// 120, and an empty table gives 0.
		/// </summary>
		public void CalcFirstColumnWidth(SchedulerPrinter printer) {
			int count = rows.Count;
			int width = 0;
			for (int i = 0; i < count; i++)
				width = Math.Max(width, rows[i].CalcMinFirstColumnWidth(printer));
			this.firstColumnWidth = width;
		}
		public override ObjectPainter CreatePainter(SchedulerPrinter printer) {
			return new TablePainter(printer);
		}
		#endregion
	}
	#endregion
	#region TablePainter
	public class TablePainter : ObjectPainter {
		/// <summary>
		/// Gap added after the widest label, so a measured width of 120 gives a first column 140
		/// wide.
		/// </summary>
		const int columnIndent = 20;
		SchedulerPrinter printer;
		public TablePainter(SchedulerPrinter printer) {
			this.printer = printer;
		}
		public override void DrawObject(ObjectInfoArgs info) {
			TwoColumnTable table = (TwoColumnTable)info;
			table.CalcFirstColumnWidth(printer);
			int firstColWidth = table.FirstColumnWidth + columnIndent;
			int rowCount = table.Rows.Count;
			// Drawing starts at the top of the print bounds. Each row's returned y is passed to
			// the next row, so row order is the order on paper.
			int y = printer.PrintBounds.Y;
			for (int i = 0; i < rowCount; i++)
				y = table.Rows[i].Draw(info.Cache, printer.PrintBounds, y, firstColWidth);
		}
	}
	#endregion
	#region SchedulerPrintBuilder
	public abstract class SchedulerPrintBuilder : IDisposable {
		/// <summary>
		/// Static and shared by every builder. Each new builder's constructor overwrites it with
		/// its own printer's graphics.
		/// </summary>
		public static Graphics PrinterGraphics;
		#region Fields
		PrintInfoArgs printInfoArgs;
		#endregion
		#region Constructor
		public static SchedulerPrintBuilder CreateInstance(SchedulerPrinter printer, SchedulerPrintStyle printStyle) {
			PrintInfoArgs printInfo = new PrintInfoArgs(printer, printStyle);
			switch (printStyle.Kind) {
				case SchedulerPrintStyleKind.Daily:
					return new DailyPrintBuilder(printInfo);
				case SchedulerPrintStyleKind.Weekly:
					return new WeeklyPrintBuilder(printInfo);
				case SchedulerPrintStyleKind.Monthly:
					return new MonthlyPrintBuilder(printInfo);
				case SchedulerPrintStyleKind.TriFold:
					return new TriFoldPrintBuilder(printInfo);
				case SchedulerPrintStyleKind.CalendarDetails:
					return new CalendarDetailsPrintBuilder(printInfo);
				case SchedulerPrintStyleKind.Memo:
					return new MemoPrintBuilder(printInfo);
				default:
					// Any print style kind not listed here gives null, so callers must check the
					// result.
					return null;
			}
		}
		public SchedulerPrintBuilder(PrintInfoArgs printInfoArgs) {
			this.printInfoArgs = printInfoArgs;
			PrinterGraphics = printInfoArgs.Printer.GInfo.Graphics;
			// Copies the style's color converter onto the printer before anything is built, so all
			// drawing uses the style's colors.
			Printer.ColorConverter = PrintStyle.ColorConverter;
		}
		#endregion
		protected SchedulerPrinter Printer { get { return printInfoArgs.Printer; } }
		protected SchedulerControl Control { get { return Printer.Control; } }
		public SchedulerPrintStyle PrintStyle { get { return printInfoArgs.PrintStyle; } }
		public GraphicsCache Cache { get { return Printer.GInfo.Cache; } }
		public PrintInfoArgs PrintInfoArgs { get { return printInfoArgs; } }
		public abstract ObjectInfoArgsEx BuildPrintInfo();
		#region IDisposable Members
		/// <summary>
		/// After this, every property that goes through printInfoArgs (Printer, Control,
		/// PrintStyle, Cache) throws NullReferenceException.
		/// </summary>
		public virtual void Dispose() {
			printInfoArgs = null;
		}
		#endregion
	}
	#endregion
}
namespace DevExpress.XtraScheduler.Printing {
	#region CalendarDetailsPrintBuilder
	public class CalendarDetailsPrintBuilder : SchedulerPrintBuilder {
		#region Constants
		const string AllDayString = "AllDay";
		/// <summary>
		/// Shown instead of the description when an appointment that spans several days appears
		/// again on a later day.
		/// </summary>
		const string SeeAboveString = "Please See Above";
		/// <summary>
		/// Vertical space added below each appointment's entry.
		/// </summary>
		const int InfoIndent = 20;
		#endregion
		#region Fields
		TwoColumnTable table;
		TimeInterval printInterval;
		ArrayList printedAppointments;
		bool needPageBreak;
		readonly AppearanceObject leftApp = new AppearanceObject();
		readonly AppearanceObject rightApp = new AppearanceObject();
		readonly AppearanceObject headerApp = new AppearanceObject();
		#endregion
		#region Constructor
		public CalendarDetailsPrintBuilder(PrintInfoArgs printInfoArgs) : base(printInfoArgs) { }
		#endregion
		#region Properties
		public SchedulerViewInfoBase ViewInfo { get { return Control.ActiveView.ViewInfo; } }
		protected TimeInterval PrintInterval { get { return printInterval; } }
		public new CalendarDetailsPrintStyle PrintStyle { get { return (CalendarDetailsPrintStyle)base.PrintStyle; } }
		#endregion
		#region IDisposable
		public override void Dispose() {
			if (printedAppointments != null) {
				printedAppointments.Clear();
				printedAppointments = null;
			}
			base.Dispose();
		}
		#endregion
		/// <summary>
		/// Says whether a page break is due after this date. With Day, every date ends a period.
		/// With Week, a date ends one when the next day is the first day of the week. With Month,
		/// it ends one when the next day is the 1st, so 31 January gives true.
		/// </summary>
		protected bool IsPeriodEndDate(DateTime date) {
			if (!PrintStyle.UseNewPagePeriod)
				return false;
			switch (PrintStyle.StartNewPagePeriod) {
				case PeriodKind.Day:
					return true;
				case PeriodKind.Week:
					return (date.AddDays(1).DayOfWeek == DateTimeHelper.FirstDayOfWeek);
				case PeriodKind.Month:
					return (date.AddDays(1).Day == 1);
				default:
					return false;
			}
		}
		#region BuildPrintInfo
		/// <summary>
		/// Each visible interval's start becomes a one-day print interval, and the days are
		/// processed in order. The bold left font is a bold copy of the style's appointment font
		/// and is used for the time column. The right column uses a plain clone of that font.
		/// </summary>
		public override ObjectInfoArgsEx BuildPrintInfo() {
			table = new TwoColumnTable();
			table.Clear();
			DayIntervalCollection intervals = new DayIntervalCollection();
			int count = ViewInfo.VisibleIntervals.Count;
			for (int i = 0; i < count; i++)
				intervals.Add(ViewInfo.VisibleIntervals[i]);
			printedAppointments = new ArrayList();
			int daysCount = intervals.Count;
			needPageBreak = false;
			Font boldFont = (Font)PrintStyle.AppointmentFont.Clone();
			this.leftApp.Assign(ViewInfo.PaintAppearance.Appointment);
			this.rightApp.Assign(ViewInfo.PaintAppearance.Appointment);
			this.leftApp.Font = new Font(boldFont.FontFamily, boldFont.Size, boldFont.Style | FontStyle.Bold, boldFont.Unit,
				boldFont.GdiCharSet, boldFont.GdiVerticalFont);
			this.rightApp.Font = boldFont;
			this.headerApp.Assign(ViewInfo.PaintAppearance.HeaderCaption);
			this.headerApp.Font = (Font)PrintStyle.HeadingsFont.Clone();
			for (int i = 0; i < daysCount; i++) {
				SetPrintInterval(intervals[i].Start);
				DrawDateInfo();
				// The flag is set only after a day is drawn, so the break lands before the next
				// day that has appointments. If the days in between are empty, the break waits for
				// that next day rather than being lost.
				if (!needPageBreak)
					needPageBreak = IsPeriodEndDate(intervals[i].Start);
			}
			// The table must carry the printer's cache before it is returned, because rows draw
			// through info.Cache.
			table.Cache = Cache;
			return table;
		}
		#endregion
		void SetPrintInterval(DateTime date) {
			printInterval = new TimeInterval(date, DateTimeHelper.DaySpan);
		}
		#region DrawDateInfo
		protected void DrawDateInfo() {
			IList appointments = GetAppointments(PrintInterval.Start);
			// A day with no appointments adds no header and no rows, and it leaves any pending
			// page break for a later day.
			if (appointments.Count == 0)
				return;
			if (needPageBreak) {
				table.AddPageBreak();
				needPageBreak = false;
			}
			DrawHeader();
			for (int i = 0; i < appointments.Count; i++)
				DrawAppointmentInfo((Appointment)appointments[i]);
		}
		#endregion
		#region DrawAppointmentInfo
		void DrawAppointmentInfo(Appointment apt) {
			string timeTxt = GetTimeText(apt);
			string detailTxt = GetDetailText(apt);
			table.AddText(leftApp, rightApp, timeTxt, detailTxt);
			// This must run after GetDetailText. On the first day the appointment shows its
			// description, and only on later days does it show the "see above" text.
			if (!printedAppointments.Contains(apt))
				printedAppointments.Add(apt);
			table.AddVerticalSpace(InfoIndent);
		}
		#endregion
		#region GetTimeText
		string GetTimeText(Appointment apt) {
			if (apt.AllDay)
				return AllDayString;
			DateTime start = apt.Start;
			DateTime end = apt.End;
			// For an appointment spanning several days, only the part inside the printed day is
			// shown. If that part covers the whole day, the text is "AllDay". Otherwise, take
			// Monday 22:00 to Tuesday 02:00: printed for Tuesday it runs from midnight to 02:00,
			// and printed for Monday it runs from 22:00 to the day's end.
			if (!apt.SameDay) {
				TimeInterval newApt = TimeInterval.Intersect(PrintInterval, apt.Interval);
				if (newApt.Duration == DateTimeHelper.DaySpan)
					return AllDayString;
				bool startDate = newApt.Start == PrintInterval.Start;
				start = startDate ? PrintInterval.Start : newApt.Start;
				end = startDate ? newApt.End : PrintInterval.End;
			}
			return GetTimeIntervalString(start, end);
		}
		protected string GetTimeIntervalString(DateTime start, DateTime end) {
			return start.ToShortTimeString() + " - " + end.ToShortTimeString();
		}
		#endregion
		#region GetDetailText
		string GetDetailText(Appointment apt) {
			StringBuilder sb = new StringBuilder();
			sb.Append(apt.Subject);
			// Builds the text as the subject, then " - location" if a location is set, then on a
			// new line either the "see above" text or the description, if one is set.
			string locStr = SchedulerUtils.StringAssigned(apt.Location) ? string.Format(" - {0}", apt.Location) : "";
			if (locStr.Length > 0)
				sb.Append(locStr);
			locStr = printedAppointments.Contains(apt) ? SeeAboveString : SchedulerUtils.StringAssigned(apt.Description) ? apt.Description : string.Empty;
			if (locStr.Length > 0) {
				sb.Append("\r\n");
				sb.Append(locStr);
			}
			return sb.ToString();
		}
		#endregion
		#region GetAppointments
		/// <summary>
		/// Collects the visible appointments whose intervals intersect this day, using the
		/// ExcludingBounds form of the test, and keeps the view's order.
		/// </summary>
		private IList GetAppointments(DateTime date) {
			ArrayList aptList = new ArrayList();
			TimeInterval interval = new TimeInterval(date, DateTimeHelper.DaySpan);
			foreach (Appointment apt in ViewInfo.VisibleAppointments) {
				if (apt.Interval.IntersectsWithExcludingBounds(interval))
					aptList.Add(apt);
			}
			return aptList;
		}
		#endregion
		#region Header
		protected void DrawHeader() {
			// Two lines: the date as "dd MMMM yyyy", then the DayOfWeek enum name. The header goes
			// in a one-column row.
			string headerText = SysDate.ToString("dd MMMM yyyy", PrintInterval.Start) + "\r\n" + PrintInterval.Start.DayOfWeek;
			table.AddText(headerApp, headerText);
		}
		#endregion
	}
	#endregion
	#region MemoPrintStyleSR
	/// <summary>
	/// Fixed labels for the memo's left column.
	/// </summary>
	public class MemoPrintStyleSR {
		public const string
			Subject = "Subject:",
			Location = "Location:",
			StartTime = "Start:",
			EndTime = "End:",
			ShowTimeAs = "Show Time As:",
			Recurrence = "Recurrence:",
			RecurrencePattern = "Recurrence Pattern:",
			NoneRecurrence = "(none)";
	}
	#endregion
	public class MemoPrintBuilder : SchedulerPrintBuilder {
		#region Constants
		/// <summary>
		/// Thickness passed for the line drawn under each resource caption.
		/// </summary>
		const int lineThin = 6;
		const int verticalIndent = 20;
		#endregion
		#region Fields
		TwoColumnTable table;
		readonly AppearanceObject leftApp = new AppearanceObject();
		readonly AppearanceObject rightApp = new AppearanceObject();
		readonly AppearanceObject headerApp = new AppearanceObject();
		#endregion
		#region Constructor
		public MemoPrintBuilder(PrintInfoArgs printInfoArgs) : base(printInfoArgs) { }
		#endregion
		#region Dispose
		public override void Dispose() {
			if (table != null) {
				table.Clear();
				table = null;
			}
			base.Dispose();
		}
		#endregion
		#region BuildPrintInfo
		public override ObjectInfoArgsEx BuildPrintInfo() {
			this.table = new TwoColumnTable();
			// Prints the selected appointments after sorting them with
			// Appointment.DefaultComparer.
			AppointmentBaseCollection appsToPrint = Control.SelectedAppointments;
			appsToPrint.Sort(Appointment.DefaultComparer);
			Font boldFont = (Font)PrintStyle.AppointmentFont.Clone();
			this.leftApp.Assign(ViewInfo.PaintAppearance.Appointment);
			this.rightApp.Assign(ViewInfo.PaintAppearance.Appointment);
			this.leftApp.Font = new Font(boldFont.FontFamily, boldFont.Size, boldFont.Style | FontStyle.Bold, boldFont.Unit, 
				boldFont.GdiCharSet, boldFont.GdiVerticalFont);
			this.rightApp.Font = boldFont;
			this.headerApp.Assign(ViewInfo.PaintAppearance.HeaderCaption);
			this.headerApp.Font = (Font)PrintStyle.HeadingsFont.Clone();
			int count = appsToPrint.Count;
			table.Clear();
			for (int i = 0; i < count; i++)
				DrawAppointmentInfo(appsToPrint[i]);
			table.Cache = Cache;
			return table;
		}
		#endregion
		#region Properties
		public SchedulerViewInfoBase ViewInfo { get { return Control.ActiveView.ViewInfo; } }
		#endregion
		#region InsertPageBreak
		protected void InsertPageBreak() {
			MemoPrintStyle style = (MemoPrintStyle)this.PrintStyle;
			if (style.BreakPageAfterEachItem)
				table.AddPageBreak();
		}
		#endregion
		/// <summary>
		/// Adds one memo block for an appointment: the resource caption over a line, subject and
		/// location, start, end and status, recurrence, then the description. Subject and location
		/// rows are left out when empty. Start, end and "(none)" are never empty, so those rows
		/// always appear.
		/// </summary>
		protected void DrawAppointmentInfo(Appointment apt) {
			table.AddText(headerApp, Control.Storage.Resources.Items.GetResourceById(apt.ResourceId).Caption);
			table.AddHorizontalLine(headerApp, lineThin);
			table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.Subject, apt.Subject);
			table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.Location, apt.Location);
			table.AddVerticalSpace(verticalIndent);
			string dateTimeFormat = SchedulerLocalizer.GetString(SchedulerStringId.MemoPrintDateFormat);
			// The localized format receives three values in this order: the abbreviated day name,
			// the short date and the short time.
			string startTime = string.Format(dateTimeFormat, apt.Start.ToString("ddd"), apt.Start.ToString("d"), apt.Start.ToShortTimeString());
			string endTime = string.Format(dateTimeFormat, apt.End.ToString("ddd"), apt.End.ToString("d"), apt.End.ToShortTimeString());
			table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.StartTime, startTime);
			table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.EndTime, endTime);
			table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.ShowTimeAs, Control.ActiveView.GetStatus(apt.StatusId).DisplayName);
			table.AddVerticalSpace(verticalIndent);
			if (apt.RecurrenceInfo == null)
				table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.Recurrence, MemoPrintStyleSR.NoneRecurrence);
			else {
				table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.Recurrence, apt.RecurrenceInfo.Type.ToString());
				table.AddTextWithCheckRight(leftApp, rightApp, MemoPrintStyleSR.RecurrencePattern, AppointmentPatternFormatHelper.GetPatternString(apt, Control.FirstDayOfWeek));
			}
			table.AddVerticalSpace(verticalIndent);
			table.AddText(rightApp, apt.Description);
			// With BreakPageAfterEachItem set, a break follows every block, including the last
			// one.
			InsertPageBreak();
		}
	}
}
