// Stand-in for the missing editors of DevExpress.XtraScheduler.UI: the settings classes of the
// fragment's editors, the resource editor, the week-days check editor and the recurrence
// controls that TaskPilot's RecurringTaskEditor and task list hold. Plain Windows Forms inside.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Registrator;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler {
	/// <summary>A time zone, by its system id.</summary>
	public class TimeZoneId {
		public TimeZoneId(string id) { Id = id; }
		public string Id { get; private set; }
		public override bool Equals(object obj) { TimeZoneId t = obj as TimeZoneId; return t != null && t.Id == Id; }
		public override int GetHashCode() { return (Id ?? "").GetHashCode(); }
		public override string ToString() { return Id; }
	}
	public delegate void ExchangeAppointmentEventHandler(object sender, ExchangeAppointmentEventArgs e);
	public delegate void ImportAppointmentEventHandler(object sender, ImportAppointmentEventArgs e);
	public delegate void ExportAppointmentEventHandler(object sender, ExportAppointmentEventArgs e);
}

namespace DevExpress.XtraScheduler.UI {
	static class EditorRegistrar {
		internal static void Register(string name, Type editor, Type properties) { EditorRegistrationInfo.Default.Editors.Add(new EditorClassInfo(name, editor, properties)); }
	}
	public class RepositoryItemDayOfWeek : RepositoryItemImageComboBox {
		public RepositoryItemDayOfWeek() {
			foreach (DayOfWeek d in Enum.GetValues(typeof(DayOfWeek))) Items.Add(new ImageComboBoxItem(CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(d), DateTimeHelper.ToWeekDays(d), -1));
			Items.Add(new ImageComboBoxItem("day", WeekDays.EveryDay, -1));
			Items.Add(new ImageComboBoxItem("weekday", WeekDays.WorkDays, -1));
			Items.Add(new ImageComboBoxItem("weekend day", WeekDays.WeekendDays, -1));
		}
		public static void RegisterWeekDaysEdit() { EditorRegistrar.Register("WeekDaysEdit", typeof(WeekDaysEdit), typeof(RepositoryItemDayOfWeek)); }
	}
	public class RepositoryItemMonth : RepositoryItemImageComboBox {
		public RepositoryItemMonth() { for (int m = 1; m <= 12; m++) Items.Add(new ImageComboBoxItem(CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(m), m, -1)); }
		public static void RegisterMonthEdit() { EditorRegistrar.Register("MonthEdit", typeof(MonthEdit), typeof(RepositoryItemMonth)); }
	}
	public class RepositoryItemWeekOfMonth : RepositoryItemImageComboBox {
		public RepositoryItemWeekOfMonth() { foreach (WeekOfMonth w in new WeekOfMonth[] { WeekOfMonth.First, WeekOfMonth.Second, WeekOfMonth.Third, WeekOfMonth.Fourth, WeekOfMonth.Last }) Items.Add(new ImageComboBoxItem(w.ToString().ToLower(), w, -1)); }
		public static void RegisterWeekOfMonthEdit() { EditorRegistrar.Register("WeekOfMonthEdit", typeof(WeekOfMonthEdit), typeof(RepositoryItemWeekOfMonth)); }
	}
	public class RepositoryItemTimeZone : RepositoryItemImageComboBox {
		public RepositoryItemTimeZone() { foreach (TimeZoneInfo z in TimeZoneInfo.GetSystemTimeZones()) Items.Add(new ImageComboBoxItem(z.DisplayName, new TimeZoneId(z.Id), -1)); }
		public static void RegisterTimeZoneEdit() { EditorRegistrar.Register("TimeZoneEdit", typeof(TimeZoneEdit), typeof(RepositoryItemTimeZone)); }
	}
	public class RepositoryItemAppointmentLabel : RepositoryItemImageComboBox {
		public static void RegisterAppointmentLabelEdit() { EditorRegistrar.Register("AppointmentLabelEdit", typeof(AppointmentLabelEdit), typeof(RepositoryItemAppointmentLabel)); }
	}
	public class RepositoryItemAppointmentStatus : RepositoryItemImageComboBox {
		public static void RegisterAppointmentStatusEdit() { EditorRegistrar.Register("AppointmentStatusEdit", typeof(AppointmentStatusEdit), typeof(RepositoryItemAppointmentStatus)); }
	}
	public class RepositoryItemAppointmentResource : RepositoryItemImageComboBox {
		public static void RegisterAppointmentResourceEdit() { EditorRegistrar.Register("AppointmentResourceEdit", typeof(AppointmentResourceEdit), typeof(RepositoryItemAppointmentResource)); }
	}
	/// <summary>Reminder times offered: 0 minutes up to two weeks (or up to maxDuration).</summary>
	public class RepositoryItemDuration : RepositoryItemComboBox {
		static readonly int[] minutes = { 0, 5, 10, 15, 30, 60, 120, 180, 240, 300, 360, 420, 480, 540, 600, 660, 720, 1080, 1440, 2880, 4320, 5760, 10080, 20160 };
		public RepositoryItemDuration() { LoadDefaults(); }
		public void LoadDefaults() { LoadDefaults(TimeSpan.MaxValue); }
		public void LoadDefaults(TimeSpan maxDuration) {
			Items.Clear();
			foreach (int m in minutes) if (TimeSpan.FromMinutes(m) <= maxDuration) Items.Add(HumanReadableTimeSpanHelper.ToString(TimeSpan.FromMinutes(m)));
		}
		public static void RegisterDurationEdit() { EditorRegistrar.Register("DurationEdit", typeof(DurationEdit), typeof(RepositoryItemDuration)); }
	}
	/// <summary>Picks the resource of an appointment among the storage's resources.</summary>
	public class AppointmentResourceEdit : StorageBindedImageComboBoxEdit {
		static AppointmentResourceEdit() { RepositoryItemAppointmentResource.RegisterAppointmentResourceEdit(); }
		public override string EditorTypeName { get { return GetType().Name; } }
		public new RepositoryItemAppointmentResource Properties { get { return base.Properties as RepositoryItemAppointmentResource; } }
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object ResourceId { get { return EditValue; } set { EditValue = value; } }
		public override void RefreshData() {
			Properties.Items.Clear();
			Properties.Items.Add(new ImageComboBoxItem("(None)", Resource.Empty.Id, -1));
			if (Storage != null) foreach (Resource r in Storage.Resources.Items) Properties.Items.Add(new ImageComboBoxItem(r.Caption, r.Id, -1));
		}
		protected override void SubscribeStorageEvents() { if (Storage != null) { Storage.ResourceCollectionLoaded += OnResourcesChanged; Storage.ResourceInserted += OnResourceChanged; Storage.ResourceDeleted += OnResourceChanged; } }
		protected override void UnsubscribeStorageEvents() { if (Storage != null) { Storage.ResourceCollectionLoaded -= OnResourcesChanged; Storage.ResourceInserted -= OnResourceChanged; Storage.ResourceDeleted -= OnResourceChanged; } }
		void OnResourcesChanged(object sender, EventArgs e) { RefreshData(); }
		void OnResourceChanged(object sender, PersistentObjectEventArgs e) { RefreshData(); }
	}
	/// <summary>Seven check boxes, one per day of the week; WeekDays holds the checked ones.</summary>
	[ToolboxItem(true)]
	public class WeekDaysCheckEdit : XtraUserControl, ISupportInitialize {
		CheckBox[] boxes = new CheckBox[7];
		public WeekDaysCheckEdit() {
			DayOfWeek first = DateTimeHelper.FirstDayOfWeek;
			for (int i = 0; i < 7; i++) {
				DayOfWeek d = (DayOfWeek)(((int)first + i) % 7);
				boxes[i] = new CheckBox { Text = CultureInfo.CurrentCulture.DateTimeFormat.GetAbbreviatedDayName(d), Tag = DateTimeHelper.ToWeekDays(d), AutoSize = true, Location = new Point(i * 70, 0) };
				Controls.Add(boxes[i]);
			}
			Size = new Size(490, 20);
		}
		[DefaultValue(WeekDays.Monday)]
		public WeekDays WeekDays {
			get { WeekDays r = 0; foreach (CheckBox b in boxes) if (b.Checked) r |= (WeekDays)b.Tag; return r; }
			set { foreach (CheckBox b in boxes) b.Checked = (value & (WeekDays)b.Tag) != 0; }
		}
		public void BeginInit() { }
		public void EndInit() { }
	}
	/// <summary>Base of the recurrence controls: a row of captions and number boxes bound to a RecurrenceInfo.</summary>
	public abstract class RecurrenceControlBase : XtraUserControl {
		RecurrenceInfo info = new RecurrenceInfo();
		int x;
		protected RecurrenceControlBase() { Size = new Size(500, 60); }
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public RecurrenceInfo RecurrenceInfo { get { UpdateInfo(info); return info; } set { info = value ?? new RecurrenceInfo(); UpdateControls(info); } }
		protected abstract void UpdateInfo(RecurrenceInfo info);
		protected abstract void UpdateControls(RecurrenceInfo info);
		protected void AddLabel(string text, int y) { Label l = new Label { Text = text, AutoSize = true, Location = new Point(x, y + 3) }; Controls.Add(l); x += TextRenderer.MeasureText(text, Font).Width + 6; }
		protected NumericUpDown AddNumber(int min, int max, int y) { NumericUpDown n = new NumericUpDown { Minimum = min, Maximum = max, Width = 50, Location = new Point(x, y) }; Controls.Add(n); x += 56; return n; }
		protected void NewLine() { x = 0; }
	}
	public class DailyRecurrenceControl : RecurrenceControlBase {
		NumericUpDown days;
		/// <summary>
		/// Only the "every N days" choice exists in this stub; the DevExpress daily recurrence
		/// control also offers recurring every weekday.
		/// </summary>
		public DailyRecurrenceControl() { AddLabel("Every", 0); days = AddNumber(1, 999, 0); AddLabel("day(s)", 0); }
		protected override void UpdateInfo(RecurrenceInfo info) { info.Type = RecurrenceType.Daily; info.Periodicity = (int)days.Value; }
		protected override void UpdateControls(RecurrenceInfo info) { days.Value = Math.Max(1, Math.Min(999, info.Periodicity)); }
	}
	public class WeeklyRecurrenceControl : RecurrenceControlBase {
		NumericUpDown weeks; WeekDaysCheckEdit weekDays = new WeekDaysCheckEdit { Location = new Point(0, 26) };
		public WeeklyRecurrenceControl() { AddLabel("Recur every", 0); weeks = AddNumber(1, 99, 0); AddLabel("week(s) on:", 0); Controls.Add(weekDays); weekDays.WeekDays = WeekDays.Monday; }
		protected override void UpdateInfo(RecurrenceInfo info) { info.Type = RecurrenceType.Weekly; info.Periodicity = (int)weeks.Value; info.WeekDays = weekDays.WeekDays; }
		protected override void UpdateControls(RecurrenceInfo info) { weeks.Value = Math.Max(1, Math.Min(99, info.Periodicity)); weekDays.WeekDays = info.WeekDays; }
	}
	public class MonthlyRecurrenceControl : RecurrenceControlBase {
		NumericUpDown day, months;
		/// <summary>
		/// Only a fixed day number of the month is offered here; the DevExpress monthly control
		/// also lets the rule pick a week of the month and a day of the week.
		/// </summary>
		public MonthlyRecurrenceControl() { AddLabel("Day", 0); day = AddNumber(1, 31, 0); AddLabel("of every", 0); months = AddNumber(1, 99, 0); AddLabel("month(s)", 0); }
		protected override void UpdateInfo(RecurrenceInfo info) { info.Type = RecurrenceType.Monthly; info.DayNumber = (int)day.Value; info.Periodicity = (int)months.Value; }
		protected override void UpdateControls(RecurrenceInfo info) { day.Value = Math.Max(1, Math.Min(31, info.DayNumber)); months.Value = Math.Max(1, Math.Min(99, info.Periodicity)); }
	}
	public class YearlyRecurrenceControl : RecurrenceControlBase {
		NumericUpDown day; ComboBox month = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 100 };
		/// <summary>
		/// Only a month and a day number are offered here; the DevExpress yearly control also has a
		/// choice of week of the month and day of the week within the chosen month.
		/// </summary>
		public YearlyRecurrenceControl() {
			AddLabel("Every", 0);
			month.Location = new Point(50, 0); month.Items.AddRange(CultureInfo.CurrentCulture.DateTimeFormat.MonthNames); month.Items.RemoveAt(12); month.SelectedIndex = 0;
			Controls.Add(month);
			NewLine(); AddLabel("Day", 28); day = AddNumber(1, 31, 26);
		}
		protected override void UpdateInfo(RecurrenceInfo info) { info.Type = RecurrenceType.Yearly; info.Month = month.SelectedIndex + 1; info.DayNumber = (int)day.Value; }
		protected override void UpdateControls(RecurrenceInfo info) { month.SelectedIndex = Math.Max(0, Math.Min(11, info.Month - 1)); day.Value = Math.Max(1, Math.Min(31, info.DayNumber)); }
	}
}

namespace DevExpress.XtraScheduler.UI {
	/// <summary>Edits the recurrence of a pattern: its kind (daily, weekly, monthly, yearly) and rule.
	/// OK keeps it, Remove Recurrence closes with DialogResult.Abort.</summary>
	public class AppointmentRecurrenceForm : XtraForm {
		Appointment pattern;
		RecurrenceControlBase[] controls = { new DailyRecurrenceControl(), new WeeklyRecurrenceControl(), new MonthlyRecurrenceControl(), new YearlyRecurrenceControl() };
		RadioButton[] kinds = new RadioButton[4];
		/// <summary>
		/// The firstDayOfWeek argument is ignored in this stub, and the form edits only the
		/// recurrence kind and its rule; the DevExpress form also shows the appointment's time and
		/// the range of the recurrence.
		/// </summary>
		public AppointmentRecurrenceForm(Appointment pattern, FirstDayOfWeek firstDayOfWeek) {
			this.pattern = pattern;
			Text = "Appointment Recurrence";
			FormBorderStyle = FormBorderStyle.FixedDialog; MaximizeBox = MinimizeBox = false; StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(620, 160);
			string[] names = { "&Daily", "&Weekly", "&Monthly", "&Yearly" };
			RecurrenceInfo info = pattern.RecurrenceInfo ?? new RecurrenceInfo(pattern.Start);
			for (int i = 0; i < 4; i++) {
				int k = i;
				kinds[i] = new RadioButton { Text = names[i], Location = new Point(10, 10 + i * 24), AutoSize = true, Checked = (int)info.Type == i };
				kinds[i].CheckedChanged += delegate { controls[k].Visible = kinds[k].Checked; };
				controls[i].Location = new Point(110, 10); controls[i].Visible = kinds[i].Checked; controls[i].RecurrenceInfo = (RecurrenceInfo)info.Clone();
				Controls.Add(kinds[i]); Controls.Add(controls[i]);
			}
			Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(360, 125) };
			Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(440, 125) };
			Button remove = new Button { Text = "&Remove Recurrence", DialogResult = DialogResult.Abort, Location = new Point(10, 125), AutoSize = true, Enabled = pattern.RecurrenceInfo != null };
			ok.Click += delegate { for (int i = 0; i < 4; i++) if (kinds[i].Checked && this.pattern.RecurrenceInfo != null) this.pattern.RecurrenceInfo.CopyFrom(controls[i].RecurrenceInfo); };
			Controls.AddRange(new Control[] { ok, cancel, remove });
			AcceptButton = ok; CancelButton = cancel;
		}
	}
}
