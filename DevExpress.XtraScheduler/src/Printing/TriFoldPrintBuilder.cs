/*
 * Lays out a page as three side-by-side columns, each filled by a daily, weekly or monthly print
 * builder chosen by the tri-fold style's left, middle and right sections. The base multi-page
 * builder calls back here for the time interval collection and for each page's content. That
 * content is a PrintInfoCollectionArgs holding the three column elements, which
 * CollectionPrintPainter later draws in order.
 */
using System;
using System.Drawing;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Localization;
using DevExpress.XtraScheduler.Native;
using DevExpress.Utils.Localization;
using DevExpress.Utils.Text;

namespace DevExpress.XtraScheduler.Printing {
	#region TriFoldPrintBuilder
	public class TriFoldPrintBuilder : MultiPagePrintBuilder {
		/// <summary>
		/// Horizontal gap in pixels between adjacent columns; two such gaps are taken from the page
		/// width.
		/// </summary>
		const int columnIndent = 20;
		public TriFoldPrintBuilder(PrintInfoArgs printInfoArgs) : base(printInfoArgs) { }
		protected virtual bool IsPresentSectionKind(PrintStyleSectionKind sectionKind) {
			TriFoldPrintStyle printStyle = (TriFoldPrintStyle)PrintStyle;
			return printStyle.LeftSection == sectionKind || printStyle.MiddleSection == sectionKind || printStyle.RightSection == sectionKind;
		}
		/// <summary>
		/// The finest section present decides how pages are split: any daily section wins over
		/// weekly, and monthly is used only when neither appears.
		/// </summary>
		protected override TimeIntervalCollection CreateTimeIntervalCollection() {
			if (IsPresentSectionKind(PrintStyleSectionKind.DailyCalendar))
				return new DayIntervalCollection();
			if (IsPresentSectionKind(PrintStyleSectionKind.WeeklyCalendar))
				return new WeekIntervalCollection();
			return new MonthIntervalCollection();
		}
		MultiPagePrintBuilder CreatePrintBuilder(PrintStyleSectionKind kind) {
			// A fresh style collection is made on each call, and entries 0, 1 and 2 serve the
			// daily, weekly and monthly builders. The tri-fold style's color converter and fonts
			// are copied into all three first, so every column prints with the same colors and
			// fonts.
			SchedulerPrintStyleCollection styles = new SchedulerPrintStyleCollection();
			styles[0].ColorConverter = styles[1].ColorConverter = styles[2].ColorConverter = PrintStyle.ColorConverter;
			styles[0].AppointmentFont = styles[1].AppointmentFont = styles[2].AppointmentFont = PrintStyle.AppointmentFont;
			styles[0].HeadingsFont = styles[1].HeadingsFont = styles[2].HeadingsFont = PrintStyle.HeadingsFont;
			switch (kind) {
				case PrintStyleSectionKind.DailyCalendar: return new DailyPrintBuilder(new PrintInfoArgs(Printer, styles[0]));
				case PrintStyleSectionKind.WeeklyCalendar: return new WeeklyPrintBuilder(new PrintInfoArgs(Printer, styles[1]));
				// Any kind other than daily or weekly falls back to the monthly builder.
				default: return new MonthlyPrintBuilder(new PrintInfoArgs(Printer, styles[2]));
			}
		}
		protected override ObjectInfoArgsEx GetHeaderInfo(ref Rectangle elementBounds, DateTime startDate, TimeSpan duration) {
			// No separate header element is produced for the tri-fold page.
			return null;
		}
		protected override ObjectInfoArgsEx GetContentInfo(SchedulerPrintStyle tprintStyle, Rectangle elementBounds, TimeInterval interval) {
			TriFoldPrintStyle style = (TriFoldPrintStyle)PrintStyle;
			PrintInfoCollectionArgs collection = new PrintInfoCollectionArgs();
			Rectangle columnBounds = elementBounds;
			// The two indents are removed and the rest is split in three. For example, a width of
			// 1000 gives (1000 - 40) / 3 = 320 per column, with the middle column at X + 340 and
			// the right one at X + 680.
			columnBounds.Width = (columnBounds.Width - columnIndent * 2) / 3;
			MultiPagePrintBuilder printStyleBuilder = CreatePrintBuilder(style.LeftSection);
			collection.Add(printStyleBuilder.CreateElementInfo(columnBounds, interval));
			columnBounds.Offset(columnBounds.Width + columnIndent, 0);
			printStyleBuilder = CreatePrintBuilder(style.MiddleSection);
			collection.Add(printStyleBuilder.CreateElementInfo(columnBounds, interval));
			// The right column is aligned to the right edge, which absorbs the integer-division
			// remainder; this uses Right, so it respects elementBounds.X.
			columnBounds.X = elementBounds.Right - columnBounds.Width;
			printStyleBuilder = CreatePrintBuilder(style.RightSection);
			collection.Add(printStyleBuilder.CreateElementInfo(columnBounds, interval));
			return collection;
		}
	}
	#endregion
}
