// Stand-in for the helpers of DevExpress.XtraScheduler: date and rectangle utilities, the
// localizer, menu helpers and the exchange factory, written from the scheduler fragment's calls.
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using System.Xml;
using DevExpress.Utils.Menu;
using DevExpress.XtraScheduler.Exchange;

namespace DevExpress.XtraScheduler.Localization {
	public enum SchedulerStringId {
		Caption_CalendarDetailsPrintStyle, Caption_FormForAllDayEvent, Caption_FormForEvent, Caption_MemoPrintStyle, Caption_MonthlyPrintStyle,
		Caption_UntitledAppointment, Caption_WeeklyPrintStyle, MemoPrintDateFormat, MenuCmd_AppointmentCancel, MenuCmd_AppointmentCopy,
		MenuCmd_AppointmentMove, MenuCmd_CustomizeTimeRuler, MenuCmd_DeleteAppointment, MenuCmd_EditSeries, MenuCmd_GotoDate, MenuCmd_GotoThisDay,
		MenuCmd_GotoToday, MenuCmd_LabelAs, MenuCmd_NewAllDayEvent, MenuCmd_NewAppointment, MenuCmd_NewRecurringAppointment, MenuCmd_NewRecurringEvent,
		MenuCmd_OpenAppointment, MenuCmd_RestoreOccurrence, MenuCmd_ShowTimeAs, MenuCmd_SwitchToDayView, MenuCmd_SwitchViewMenu, Msg_Conflict,
		Msg_InvalidEndDate, Msg_InvalidReminderTimeBeforeStart, ViewDisplayName_Day
	}
	/// <summary>Gives the text of each string id; Active may be replaced by a localizer of another language.</summary>
	public class SchedulerLocalizer {
		static SchedulerLocalizer active;
		static readonly string[] texts = {
			"Calendar Details Style", "{0} - Event", "{0} - Appointment", "Memo Style", "Monthly Style",
			"Untitled", "Weekly Style", "dddd, MMMM dd, yyyy", "C&ancel", "&Copy",
			"&Move", "Customize Time Ruler...", "&Delete", "Edit Series", "&Go to Date...", "Go to This &Day",
			"Go to &Today", "&Label As", "New All Day &Event", "&New Appointment", "New Recurring &Appointment", "New Recurring E&vent",
			"&Open", "&Restore Default State", "S&how Time As", "&Day View", "Change View To", "This appointment conflicts with another one.",
			"The end date you entered occurs before the start date.", "The reminder time must be before the start of the appointment.", "Calendar"
		};
		public static SchedulerLocalizer Active { get { return active ?? (active = new SchedulerLocalizer()); } set { active = value; } }
		public static string GetString(SchedulerStringId id) { return Active.GetLocalizedString(id); }
		public virtual string Language { get { return "English"; } }
		public virtual string GetLocalizedString(SchedulerStringId id) { return texts[(int)id]; }
	}
}

namespace DevExpress.XtraScheduler {
	public class SchedulerPopupMenu : DXPopupMenu {
		public SchedulerPopupMenu() { }
		public SchedulerMenuItemId Id { get; set; }
	}
}

namespace DevExpress.XtraScheduler.Native {
	public static class DateTimeHelper {
		public static readonly TimeSpan DaySpan = TimeSpan.FromDays(1);
		public static readonly TimeSpan WeekSpan = TimeSpan.FromDays(7);
		public static readonly TimeSpan ZeroSpan = TimeSpan.Zero;
		public static DayOfWeek FirstDayOfWeek { get { return CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek; } }
		/// <summary>The date of the first day of the week that holds the date.</summary>
		public static DateTime GetStartOfWeekUI(DateTime date, DayOfWeek firstDayOfWeek) { return date.Date.AddDays(-(((int)date.DayOfWeek - (int)firstDayOfWeek + 7) % 7)); }
		public static bool IsBeginOfHour(TimeSpan time) { return time.Minutes == 0 && time.Seconds == 0; }
		public static TimeSpan ToTimeSpan(DateTime time) { return time.TimeOfDay; }
		public static DateTime ToDateTime(TimeSpan time) { return DateTime.Today + time; }
		public static WeekDays ToWeekDays(DayOfWeek day) { return (WeekDays)(1 << (int)day); }
	}
	public static class DateTimeFormatHelper {
		public static StringCollection GenerateFormatsWithoutYear() {
			StringCollection r = new StringCollection();
			r.AddRange(new string[] { "dddd, MMMM d", "ddd, MMM d", "MMM d", "d" });
			return r;
		}
		/// <summary>The longest of the formats whose text fits the width.</summary>
		public static string DateToStringOptimal(Graphics g, Font font, DateTime date, int width, StringCollection formats) {
			foreach (string f in formats) { string s = date.ToString(f); if (g == null || g.MeasureString(s, font).Width <= width) return s; }
			return date.Day.ToString();
		}
		public static string DateToLongDateString(DateTime date) { return date.ToLongDateString(); }
		static string Strip(string format, params string[] parts) {
			foreach (string p in parts) format = format.Replace(p, "");
			return format.Trim(' ', ',', '.', '/', '-');
		}
		public static string StripDayOfWeek(string format) { return Strip(format, "dddd", "ddd"); }
		public static string StripYear(string format) { return Strip(format, "yyyy", "yy"); }
		public static string StripDay(string format) { return Strip(format.Replace("dddd", "\u0001"), "dd", "d").Replace("\u0001", "dddd"); }
	}
	public static class RectUtils {
		public static Rectangle GetLeftSideRect(Rectangle r) { return new Rectangle(r.X, r.Y, 1, r.Height); }
		public static Rectangle GetRightSideRect(Rectangle r) { return new Rectangle(r.Right - 1, r.Y, 1, r.Height); }
		public static Rectangle GetTopSideRect(Rectangle r) { return GetTopSideRect(r, 1); }
		public static Rectangle GetTopSideRect(Rectangle r, int height) { return new Rectangle(r.X, r.Y, r.Width, height); }
		public static Rectangle GetBottomSideRect(Rectangle r) { return new Rectangle(r.X, r.Bottom - 1, r.Width, 1); }
		public static Rectangle CutFromTop(Rectangle r, int height) { return new Rectangle(r.X, r.Y + height, r.Width, Math.Max(0, r.Height - height)); }
		public static Rectangle CutFromLeft(Rectangle r, int width) { return new Rectangle(r.X + width, r.Y, Math.Max(0, r.Width - width), r.Height); }
		/// <summary>Splits the width into count parts; the last takes the remainder.</summary>
		public static Rectangle[] SplitHorizontally(Rectangle r, int count) {
			Rectangle[] result = new Rectangle[Math.Max(0, count)];
			for (int i = 0; i < count; i++) { int x = r.X + r.Width * i / count; result[i] = new Rectangle(x, r.Y, r.X + r.Width * (i + 1) / count - x, r.Height); }
			return result;
		}
		/// <summary>The part of the bounds (which stand for the whole interval, top to bottom) that the inner interval covers.</summary>
		public static Rectangle CalcIntersectionRect(TimeInterval whole, Rectangle bounds, TimeInterval part) {
			if (whole.Duration.Ticks <= 0) return bounds;
			TimeInterval i = whole.Intersect(part);
			int top = bounds.Y + (int)(bounds.Height * (i.Start - whole.Start).Ticks / whole.Duration.Ticks);
			int bottom = bounds.Y + (int)(bounds.Height * (i.End - whole.Start).Ticks / whole.Duration.Ticks);
			return new Rectangle(bounds.X, top, bounds.Width, Math.Max(0, bottom - top));
		}
	}
	public static class SchedulerUtils {
		public static bool StringAssigned(string s) { return !string.IsNullOrEmpty(s); }
		public static bool StringNotAssigned(string s) { return string.IsNullOrEmpty(s); }
		public static int GetValidIndex(ICollection items, int index) { return Math.Max(0, Math.Min(index, items.Count - 1)); }
		public static void RaiseInternalException() { throw new InvalidOperationException("Internal error in the scheduler."); }
	}
	/// <summary>Time spans as people write them: "15 minutes", "1 hour", "2 days", "1 week".</summary>
	public static class HumanReadableTimeSpanHelper {
		static readonly string[] units = { "week", "day", "hour", "minute" };
		static readonly TimeSpan[] spans = { TimeSpan.FromDays(7), TimeSpan.FromDays(1), TimeSpan.FromHours(1), TimeSpan.FromMinutes(1) };
		public static string ToString(TimeSpan span) {
			for (int i = 0; i < units.Length; i++)
				if (span.Ticks % spans[i].Ticks == 0 && span >= spans[i]) { long n = span.Ticks / spans[i].Ticks; return n + " " + units[i] + (n == 1 ? "" : "s"); }
			return "0 minutes";
		}
		/// <summary>The span written in the text; TimeSpan.MinValue when it is blank or cannot be read.</summary>
		public static TimeSpan Parse(string text) {
			string[] parts = (text ?? "").Trim().ToLowerInvariant().Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
			double n;
			if (parts.Length == 0 || !double.TryParse(parts[0], NumberStyles.Float, CultureInfo.CurrentCulture, out n)) return TimeSpan.MinValue;
			string unit = parts.Length > 1 ? parts[1] : "minute";
			for (int i = 0; i < units.Length; i++) if (unit.StartsWith(units[i].Substring(0, 3))) return TimeSpan.FromTicks((long)(n * spans[i].Ticks));
			return TimeSpan.MinValue;
		}
	}
	public static class AppointmentPatternFormatHelper {
		public static string GetPatternString(Appointment apt, DayOfWeek firstDayOfWeek) {
			RecurrenceInfo r = apt.RecurrenceInfo;
			if (r == null) return string.Empty;
			return "Occurs every " + (r.Periodicity > 1 ? r.Periodicity + " " : "") + r.Type.ToString().ToLower().Replace("daily", "day(s)").Replace("weekly", "week(s)").Replace("monthly", "month(s)").Replace("yearly", "year(s)") + " effective " + r.Start.ToShortDateString();
		}
	}
	public static class XmlDeserializeHelper {
		public static XmlNode FindElementNode(XmlNodeList nodes, string name) { foreach (XmlNode n in nodes) if (n.NodeType == XmlNodeType.Element && n.Name == name) return n; return null; }
	}
	/// <summary>Reads the pattern id that an exception's RecurrenceInfo element refers to.</summary>
	public class PatternReferenceXmlInfo {
		public PatternReferenceXmlInfo(Appointment apt) { }
		public Guid Guid { get; private set; }
		public void FromXml(string xml) { RecurrenceInfo r = RecurrenceInfo.FromXml(xml); Guid = r == null ? Guid.Empty : r.Id; }
	}
	/// <summary>Creates an exchanger of another assembly by name; null when that assembly is absent.</summary>
	public static class ExchangeHelper {
		static object Create(SchedulerStorage storage, string assemblyName, string typeName) {
			try { Type t = Type.GetType(typeName + ", " + assemblyName, false); return t == null ? null : Activator.CreateInstance(t, storage); }
			catch (Exception) { return null; }
		}
		public static AppointmentImporter CreateImporter(SchedulerStorage s, string a, string t) { return Create(s, a, t) as AppointmentImporter; }
		public static AppointmentExporter CreateExporter(SchedulerStorage s, string a, string t) { return Create(s, a, t) as AppointmentExporter; }
		public static AppointmentImportSynchronizer CreateImportSynchronizer(SchedulerStorage s, string a, string t) { return Create(s, a, t) as AppointmentImportSynchronizer; }
		public static AppointmentExportSynchronizer CreateExportSynchronizer(SchedulerStorage s, string a, string t) { return Create(s, a, t) as AppointmentExportSynchronizer; }
	}
	public static class PopupMenuHelper {
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click) { return AddMenuItem(menu, id, caption, click, null, false, null); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, bool beginGroup) { return AddMenuItem(menu, id, caption, click, null, beginGroup, null); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, Image image) { return AddMenuItem(menu, id, caption, click, null, false, image); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, EventHandler update) { return AddMenuItem(menu, id, caption, click, update, false, null); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, EventHandler update, bool beginGroup) { return AddMenuItem(menu, id, caption, click, update, beginGroup, null); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, EventHandler update, Image image) { return AddMenuItem(menu, id, caption, click, update, false, image); }
		public static SchedulerMenuItem AddMenuItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler click, EventHandler update, bool beginGroup, Image image) {
			SchedulerMenuItem item = new SchedulerMenuItem(caption, click, image, update) { Id = id, BeginGroup = beginGroup };
			menu.Items.Add(item);
			return item;
		}
		public static SchedulerMenuCheckItem AddMenuCheckItem(SchedulerPopupMenu menu, SchedulerMenuItemId id, string caption, EventHandler checkedChanged, EventHandler update) {
			SchedulerMenuCheckItem item = AddMenuCheckItem(menu, caption, checkedChanged, update);
			item.Id = id;
			return item;
		}
		public static SchedulerMenuCheckItem AddMenuCheckItem(SchedulerPopupMenu menu, string caption, EventHandler checkedChanged, EventHandler update) {
			SchedulerMenuCheckItem item = new SchedulerMenuCheckItem(caption, false, null, checkedChanged, update);
			menu.Items.Add(item);
			return item;
		}
		/// <summary>Runs the items' update handlers (so they show the current state), then shows the menu.</summary>
		public static void ShowMenu(SchedulerPopupMenu menu, Control control, Point pt) {
			Update(menu);
			menu.ShowPopup(control, pt);
		}
		static void Update(DXSubMenuItem menu) {
			foreach (DXMenuItem item in menu.Items) {
				if (item is SchedulerMenuItem) ((SchedulerMenuItem)item).GenerateUpdateEvent();
				if (item is SchedulerMenuCheckItem) ((SchedulerMenuCheckItem)item).GenerateUpdateEvent();
				if (item is DXSubMenuItem) Update((DXSubMenuItem)item);
			}
		}
	}
}

// Namespaces that the fragment's files import; each holds the one type that marks it.
namespace DevExpress.XtraScheduler.Commands { internal static class NamespaceMarker { } }
namespace DevExpress.XtraScheduler.Keyboard { internal static class NamespaceMarker { } }
namespace DevExpress.XtraScheduler.Internal { internal static class NamespaceMarker { } }
namespace DevExpress.XtraScheduler.Internal.Commands { internal static class NamespaceMarker { } }
namespace DevExpress.XtraScheduler.Services.Implementation { internal static class NamespaceMarker { } }
