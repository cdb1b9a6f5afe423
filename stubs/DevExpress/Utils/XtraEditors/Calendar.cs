// Stand-in for the DevExpress editors library: the month calendar control (DateControl), its layout
// information and its painter (DevExpress.XtraEditors.Controls, .Calendar, .ViewInfo, .Drawing).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Calendar;
using DevExpress.XtraEditors.Drawing;
using DevExpress.XtraEditors.ViewInfo;

namespace DevExpress.XtraEditors.Calendar {
	/// <summary>One day of a month calendar: its date, text and where it is drawn.</summary>
	public class DayNumberCellInfo : StyleObjectInfoArgs {
		public DayNumberCellInfo(DateTime date) { Date = date; Text = date.Day.ToString(); }
		public DateTime Date { get; private set; }
		public string Text { get; set; }
		public Rectangle TextBounds { get; set; }
		public bool IsActive { get; set; }
		public bool Selected { get; set; }
		public bool Today { get; set; }
	}
	public class DayNumberCellInfoCollection : CollectionBase {
		public DayNumberCellInfo this[int index] { get { return (DayNumberCellInfo)List[index]; } }
		public int Add(DayNumberCellInfo cell) { return List.Add(cell); }
	}

	/// <summary>The layout of one month: header, week day names, week numbers and day cells.</summary>
	public class CalendarObjectInfoArgs : StyleObjectInfoArgs {
		public CalendarObjectInfoArgs() { DayCells = new DayNumberCellInfoCollection(); HeaderAppearance = new AppearanceObject(); DateFormat = CultureInfo.CurrentCulture.DateTimeFormat; }
		public DateTime CurrentMonth { get; set; }
		public DayOfWeek FirstDayOfWeek { get; set; }
		public DateTimeFormatInfo DateFormat { get; set; }
		public AppearanceObject HeaderAppearance { get; set; }
		public Rectangle Header { get; set; }
		public Rectangle LeftArrow { get; set; }
		public Rectangle RightArrow { get; set; }
		public Rectangle WeekDaysBounds { get; set; }
		public Rectangle WeekNumbersBounds { get; set; }
		public bool ShowLeftArrow { get; set; }
		public bool ShowRightArrow { get; set; }
		public DayNumberCellInfoCollection DayCells { get; private set; }
		public DayNumberCellInfo GetCellAt(Point p) { foreach(DayNumberCellInfo c in DayCells) if(c.Bounds.Contains(p)) return c; return null; }
	}

	public class CalendarCollection : CollectionBase {
		public CalendarObjectInfoArgs this[int index] { get { return (CalendarObjectInfoArgs)List[index]; } }
		public int Add(CalendarObjectInfoArgs info) { return List.Add(info); }
	}

	/// <summary>The selected dates of a calendar; a change is reported so the calendar repaints.</summary>
	public class DateTimeCollection : CollectionBase {
		public event EventHandler Changed;
		public DateTime this[int index] { get { return (DateTime)List[index]; } }
		public int Add(DateTime date) { date = date.Date; return List.Contains(date) ? List.IndexOf(date) : List.Add(date); }
		public bool Contains(DateTime date) { return List.Contains(date.Date); }
		protected override void OnInsertComplete(int index, object value) { if(Changed != null) Changed(this, EventArgs.Empty); }
		protected override void OnRemoveComplete(int index, object value) { if(Changed != null) Changed(this, EventArgs.Empty); }
		protected override void OnClearComplete() { if(Changed != null) Changed(this, EventArgs.Empty); }
	}
}

namespace DevExpress.XtraEditors.ViewInfo {
	/// <summary>The layout of one month of a DateControl. Derived classes choose which days show, and how.</summary>
	public class DateEditInfoArgs : CalendarObjectInfoArgs {
		public DateEditInfoArgs(DevExpress.XtraEditors.Controls.DateControl calendar) {
			Calendar = calendar;
			FirstDayOfWeek = calendar.FirstDayOfWeek;
			MinValue = calendar.MinValue;
			MaxValue = calendar.MaxValue;
			HeaderAppearance = calendar.AppearanceHeader;
			AppearanceObject a = new AppearanceObject(calendar.AppearanceCalendar);
			if(!a.Options.UseFont) a.Font = calendar.Font;
			a.TextOptions.HAlignment = HorzAlignment.Center;
			a.TextOptions.VAlignment = VertAlignment.Center;
			Appearance = a;
		}
		public DevExpress.XtraEditors.Controls.DateControl Calendar { get; private set; }
		public DateTime MinValue { get; set; }
		public DateTime MaxValue { get; set; }
		protected virtual bool IsDateActive(DayNumberCellInfo cell) { return cell.Date.Month == CurrentMonth.Month; }
		protected virtual bool IsDateSelected(DayNumberCellInfo cell) { return Calendar.IsDateSelected(cell.Date); }
		protected virtual DayNumberCellInfo CreateDayCell(DateTime date) { return new DayNumberCellInfo(date); }
		protected virtual bool CanAddDate(DateTime date) { return date >= MinValue.Date && date <= MaxValue; }
		/// <summary>The first day shown for a month: the week's first day on or before the 1st.</summary>
		public virtual DateTime GetFirstVisibleDate(DateTime editDate) {
			DateTime first = new DateTime(editDate.Year, editDate.Month, 1);
			int offset = ((int)first.DayOfWeek - (int)FirstDayOfWeek + 7) % 7;
			return first.Ticks >= TimeSpan.FromDays(offset).Ticks ? first.AddDays(-offset) : first;
		}
		/// <summary>Lays out the header, the week day row and six weeks of day cells inside Bounds.</summary>
		public virtual void CalcViewInfo(Graphics g) {
			DevExpress.XtraEditors.Controls.DateControl c = Calendar;
			Rectangle r = Bounds;
			Size cell = c.CellSize(g);
			int headerH = cell.Height + 6, x0 = r.X + (c.ShowWeekNumbers ? cell.Width : 0);
			Header = new Rectangle(r.X, r.Y, r.Width, headerH);
			LeftArrow = new Rectangle(r.X + 2, r.Y + 2, headerH - 4, headerH - 4);
			RightArrow = new Rectangle(r.Right - headerH + 2, r.Y + 2, headerH - 4, headerH - 4);
			WeekDaysBounds = new Rectangle(x0, Header.Bottom, 7 * cell.Width, cell.Height);
			WeekNumbersBounds = c.ShowWeekNumbers ? new Rectangle(r.X, WeekDaysBounds.Bottom, cell.Width, 6 * cell.Height) : Rectangle.Empty;
			DayCells.Clear();
			DateTime date = GetFirstVisibleDate(CurrentMonth);
			for(int i = 0; i < 42; i++, date = date.AddDays(1)) {
				if(!CanAddDate(date)) { if(date >= MaxValue.Date) break; continue; }
				DayNumberCellInfo cellInfo = CreateDayCell(date);
				cellInfo.Bounds = new Rectangle(x0 + (i % 7) * cell.Width, WeekDaysBounds.Bottom + (i / 7) * cell.Height, cell.Width, cell.Height);
				cellInfo.TextBounds = cellInfo.Bounds;
				cellInfo.Cache = Cache;
				cellInfo.Appearance = Appearance;
				cellInfo.IsActive = IsDateActive(cellInfo);
				cellInfo.Selected = IsDateSelected(cellInfo);
				cellInfo.Today = date == DateTime.Today;
				DayCells.Add(cellInfo);
				if(date == DateTime.MaxValue.Date) break;
			}
		}
		public int GetWeekNumber(DateTime date) {
			CalendarWeekRule rule = DateFormat.CalendarWeekRule;
			switch(Calendar.WeekNumberRule) {
				case DevExpress.XtraEditors.Controls.WeekNumberRule.FirstDay: rule = CalendarWeekRule.FirstDay; break;
				case DevExpress.XtraEditors.Controls.WeekNumberRule.FirstFullWeek: rule = CalendarWeekRule.FirstFullWeek; break;
				case DevExpress.XtraEditors.Controls.WeekNumberRule.FirstFourDayWeek: rule = CalendarWeekRule.FirstFourDayWeek; break;
			}
			return DateFormat.Calendar.GetWeekOfYear(date, rule, FirstDayOfWeek);
		}
	}
}

namespace DevExpress.XtraEditors.Drawing {
	/// <summary>Draws one month of a DateControl.</summary>
	public class DateEditPainter : ObjectPainter {
		public DateEditPainter(DevExpress.XtraEditors.Controls.DateControl calendar) { Calendar = calendar; }
		public DevExpress.XtraEditors.Controls.DateControl Calendar { get; private set; }
		public override void DrawObject(ObjectInfoArgs e) {
			DateEditInfoArgs info = (DateEditInfoArgs)e;
			GraphicsCache cache = info.Cache;
			// Colours come from fixed system colours in this stub. The BackColor and ForeColor of
			// AppearanceCalendar and AppearanceHeader are never used, and only their fonts are.
			// The library paints these parts with the appearances and the look and feel.
			cache.FillRectangle(SystemColors.Window, info.Bounds);
			DrawHeader(info);
			DrawWeekDays(info);
			foreach(DayNumberCellInfo cell in info.DayCells) {
				cell.Cache = cache;
				DrawDayCell(info, cell);
			}
		}
		protected virtual void DrawHeader(CalendarObjectInfoArgs info) {
			info.Cache.FillRectangle(SystemColors.Control, info.Header);
			StringFormat sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
			Font f = info.HeaderAppearance.Options.UseFont ? info.HeaderAppearance.Font : Calendar.Font;
			info.Cache.DrawString(info.CurrentMonth.ToString("MMMM yyyy", info.DateFormat), f, info.Cache.GetSolidBrush(SystemColors.ControlText), info.Header, sf);
			if(info.ShowLeftArrow) info.Cache.DrawString("\u25C4", f, info.Cache.GetSolidBrush(SystemColors.ControlText), info.LeftArrow, sf);
			if(info.ShowRightArrow) info.Cache.DrawString("\u25BA", f, info.Cache.GetSolidBrush(SystemColors.ControlText), info.RightArrow, sf);
		}
		protected virtual void DrawWeekDays(DateEditInfoArgs info) {
			StringFormat sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
			Rectangle r = info.WeekDaysBounds;
			int w = r.Width / 7;
			Brush b = info.Cache.GetSolidBrush(SystemColors.ControlText);
			for(int i = 0; i < 7; i++) {
				string name = info.DateFormat.ShortestDayNames[((int)info.FirstDayOfWeek + i) % 7];
				info.Cache.DrawString(name, Calendar.Font, b, new Rectangle(r.X + i * w, r.Y, w, r.Height), sf);
			}
			info.Cache.DrawLine(info.Cache.GetPen(SystemColors.ControlDark), new Point(r.X, r.Bottom - 1), new Point(r.Right, r.Bottom - 1));
			if(info.WeekNumbersBounds.IsEmpty) return;
			Rectangle wn = info.WeekNumbersBounds;
			for(int row = 0; row * 7 < info.DayCells.Count; row++) {
				DayNumberCellInfo first = info.DayCells[row * 7];
				Rectangle cr = new Rectangle(wn.X, first.Bounds.Y, wn.Width, first.Bounds.Height);
				info.Cache.DrawString(info.GetWeekNumber(first.Date).ToString(), Calendar.Font, info.Cache.GetSolidBrush(SystemColors.GrayText), cr, sf);
			}
			info.Cache.DrawLine(info.Cache.GetPen(SystemColors.ControlDark), new Point(wn.Right - 1, wn.Y), new Point(wn.Right - 1, wn.Bottom));
		}
		protected virtual void DrawDayCell(DateEditInfoArgs info, DayNumberCellInfo cell) {
			Color fore = !cell.IsActive ? SystemColors.GrayText : SystemColors.WindowText;
			if(cell.Selected) { cell.Cache.FillRectangle(SystemColors.Highlight, Rectangle.Inflate(cell.Bounds, -1, -1)); fore = SystemColors.HighlightText; }
			if(cell.Today) DrawTodayFrame(info, cell.Bounds);
			DrawDayCellText(cell, cell.Cache.GetSolidBrush(fore));
		}
		protected virtual void DrawTodayFrame(CalendarObjectInfoArgs info, Rectangle bounds) {
			Rectangle r = Rectangle.Inflate(bounds, -1, -1); r.Width--; r.Height--;
			info.Cache.DrawRectangle(info.Cache.GetPen(Color.Red), r);
		}
		protected virtual void DrawDayCellText(DayNumberCellInfo cell, Brush brush) {
			cell.Appearance.DrawString(cell.Cache, cell.Text, cell.TextBounds, brush);
		}
	}
}

namespace DevExpress.XtraEditors.Controls {
	/// <summary>
	/// A month calendar that shows as many months as fit. A click picks a day, a drag (with
	/// Multiselect) picks a range, arrows in the headers page through months, and the Today button
	/// goes to today. Derived controls change how days are chosen, shown and committed.
	/// </summary>
	public class DateControl : Control {
		protected DateTime fStartDate;
		DateTime editDate;
		DateEditPainter painter;
		readonly CalendarCollection calendars = new CalendarCollection();
		bool showWeekNumbers, showTodayButton = true, multiselect, dragging, selecting;
		DateTime dragStart;
		Rectangle todayButton;
		public DateControl() {
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			BackColor = SystemColors.Window;
			AppearanceCalendar = new AppearanceObject();
			AppearanceHeader = new AppearanceObject();
			// Nothing in this stub reads LookAndFeel. The library's editors paint by their look
			// and feel (skins).
			LookAndFeel = new UserLookAndFeel(this);
			Selection = new DateTimeCollection();
			Selection.Changed += delegate { FollowSelection(); Invalidate(); };
			MinValue = DateTime.MinValue; MaxValue = DateTime.MaxValue;
			fStartDate = GetFirstDayOfMonth(DateTime.Today);
			Init();
			LayoutChanged();
		}
		/// <summary>Sets the starting state: today is the edit date and the selection.</summary>
		protected virtual void Init() {
			editDate = DateTime.Today;
			SelectionStart = SelectionEnd = editDate;
			Selection.Clear();
			Selection.Add(editDate);
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject AppearanceCalendar { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject AppearanceHeader { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public virtual DayOfWeek FirstDayOfWeek { get { return CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek; } }
		public bool Multiselect { get { return multiselect; } set { multiselect = value; } }
		public bool ShowWeekNumbers { get { return showWeekNumbers; } set { if(showWeekNumbers == value) return; showWeekNumbers = value; LayoutChanged(); } }
		[DefaultValue(true)]
		public bool ShowTodayButton { get { return showTodayButton; } set { if(showTodayButton == value) return; showTodayButton = value; LayoutChanged(); } }
		public WeekNumberRule WeekNumberRule { get; set; }
		public DateTime MinValue { get; set; }
		public DateTime MaxValue { get; set; }
		protected internal CalendarCollection Calendars { get { return calendars; } }
		[Browsable(false)]
		public DateTimeCollection Selection { get; private set; }
		[Browsable(false)]
		public DateTime SelectionStart { get; set; }
		[Browsable(false)]
		public DateTime SelectionEnd { get; set; }
		/// <summary>The first and last days of the months shown from the start month on (not the neighbouring months' grey days), also before a new start month is laid out.</summary>
		[Browsable(false)]
		public DateTime StartDate { get { return fStartDate; } }
		[Browsable(false)]
		public DateTime EndDate { get { return fStartDate.AddMonths(Math.Max(1, calendars.Count)).AddDays(-1); } }
		/// <summary>The edit date; setting it makes it the selected day (unless it already is) and shows its month.</summary>
		public DateTime DateTime {
			get { return editDate; }
			set {
				if(editDate == value && IsDateSelected(value)) return;
				editDate = value;
				if(!IsDateSelected(value)) { SelectionStart = SelectionEnd = value; Selection.Clear(); Selection.Add(value); }
				bool moved = false;
				if(GetFirstDayOfMonth(value) < fStartDate || GetFirstDayOfMonth(value) >= fStartDate.AddMonths(Math.Max(1, calendars.Count))) { fStartDate = GetFirstDayOfMonth(value); moved = true; }
				OnEditDateChanged();
				if(moved) RaiseEditDateModified(true); else Invalidate();
			}
		}
		protected virtual bool RecalcStartDate { get { return true; } }
		protected virtual bool ShouldSerializeDateTime() { return true; }
		protected DateTime GetFirstDayOfMonth(DateTime date) { return new DateTime(date.Year, date.Month, 1); }
		protected virtual DateEditPainter CreatePainter() { return new DateEditPainter(this); }
		protected virtual DateEditInfoArgs CreateInfoArgs() { return new DateEditInfoArgs(this); }
		protected internal bool IsDateSelected(DateTime date) { return Selection.Contains(date); }
		internal Size CellSize(Graphics g) {
			Font f = AppearanceCalendar.Options.UseFont ? AppearanceCalendar.Font : Font;
			Size text = TextRenderer.MeasureText(g, "00", f);
			return new Size(text.Width + 6, text.Height + 3);
		}
		/// <summary>The size of one month with its header (and the Today button when shown).</summary>
		public Size CalcBestSize(Graphics g) {
			Size cell = CellSize(g);
			int w = cell.Width * (7 + (ShowWeekNumbers ? 1 : 0)) + 4, h = cell.Height + 6 + cell.Height * 7 + 4;
			if(ShowTodayButton) h += cell.Height + 8;
			return new Size(w, h);
		}
		/// <summary>Lays out as many months as fit, from the start date on.</summary>
		protected virtual void LayoutChanged() {
			if(IsDisposed) return;
			Graphics g = GraphicsInfo.Default.AddGraphics(null);
			try {
				Size best = CalcBestSize(g), cell = CellSize(g);
				int todayH = ShowTodayButton ? cell.Height + 8 : 0;
				Size month = new Size(best.Width, best.Height - todayH);
				int cols = Math.Max(1, ClientSize.Width / month.Width), rows = Math.Max(1, (ClientSize.Height - todayH) / month.Height);
				int x0 = (ClientSize.Width - cols * month.Width) / 2, y0 = Math.Max(0, (ClientSize.Height - todayH - rows * month.Height) / 2);
				calendars.Clear();
				painter = null;
				for(int i = 0; i < cols * rows; i++) {
					DateEditInfoArgs info = CreateInfoArgs();
					info.CurrentMonth = fStartDate.AddMonths(i);
					info.Bounds = new Rectangle(x0 + (i % cols) * month.Width + 2, y0 + (i / cols) * month.Height + 2, month.Width - 4, month.Height - 4);
					info.ShowLeftArrow = i == 0;
					info.ShowRightArrow = i == cols - 1;
					info.Cache = new GraphicsCache(g);
					info.CalcViewInfo(g);
					info.Cache = null;
					calendars.Add(info);
				}
				todayButton = ShowTodayButton ? new Rectangle(ClientSize.Width / 2 - 40, ClientSize.Height - todayH + 2, 80, todayH - 6) : Rectangle.Empty;
			} finally { GraphicsInfo.Default.ReleaseGraphics(); }
			Invalidate();
		}
		protected override void OnResize(EventArgs e) { base.OnResize(e); LayoutChanged(); }
		protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); LayoutChanged(); }
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			if(painter == null) painter = CreatePainter();
			using(GraphicsCache cache = new GraphicsCache(e)) {
				foreach(DateEditInfoArgs info in calendars) {
					foreach(DayNumberCellInfo cell in info.DayCells) cell.Selected = IsDateSelected(cell.Date);
					info.Cache = cache;
					painter.DrawObject(info);
					info.Cache = null;
				}
				// The caption is a fixed English "Today" in this stub, whereas the library takes
				// it from its localizer.
				if(!todayButton.IsEmpty) ButtonRenderer.DrawButton(e.Graphics, todayButton, "Today", Font, Focused, System.Windows.Forms.VisualStyles.PushButtonState.Normal);
			}
		}
		DayNumberCellInfo CellAt(Point p) {
			foreach(DateEditInfoArgs info in calendars) { DayNumberCellInfo c = info.GetCellAt(p); if(c != null) return c; }
			return null;
		}
		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown(e);
			if(e.Button != MouseButtons.Left) return;
			Focus();
			foreach(DateEditInfoArgs info in calendars) {
				if(info.ShowLeftArrow && info.LeftArrow.Contains(e.Location)) { ChangeEditDateCore(0, -1, 0); return; }
				if(info.ShowRightArrow && info.RightArrow.Contains(e.Location)) { ChangeEditDateCore(0, 1, 0); return; }
			}
			if(todayButton.Contains(e.Location)) { OnTodayButtonClick(this, EventArgs.Empty); return; }
			DayNumberCellInfo cell = CellAt(e.Location);
			if(cell == null) return;
			dragging = true;
			Capture = true;
			dragStart = cell.Date;
			SelectRange(dragStart, dragStart);
		}
		protected override void OnMouseMove(MouseEventArgs e) {
			base.OnMouseMove(e);
			if(!dragging || !Multiselect) return;
			DayNumberCellInfo cell = CellAt(e.Location);
			if(cell != null && cell.Date != SelectionEnd) SelectRange(dragStart, cell.Date);
		}
		protected override void OnMouseUp(MouseEventArgs e) {
			base.OnMouseUp(e);
			if(!dragging) return;
			dragging = false;
			Capture = false;
			CommitSelection();
		}
		/// <summary>Selects the days from start to end, as AdjustSelectionStart and AdjustSelectionEnd widen them.</summary>
		void SelectRange(DateTime start, DateTime end) {
			DateTime s = AdjustSelectionStart(start, end), en = AdjustSelectionEnd(start, end);
			SelectionStart = s; SelectionEnd = en;
			DateTime from = s < en ? s : en, to = s < en ? en : s;
			selecting = true;
			Selection.Clear();
			for(DateTime d = from.Date; d <= to.Date; d = d.AddDays(1)) Selection.Add(d);
			selecting = false;
			Invalidate();
		}
		/// <summary>
		/// Days put in Selection from outside (a navigator following its scheduler's days) become the
		/// selected range, and the first of them the edit date unless it is among them.
		/// </summary>
		void FollowSelection() {
			if(selecting || Selection.Count == 0) return;
			DateTime first = DateTime.MaxValue, last = DateTime.MinValue;
			foreach(DateTime d in Selection) { if(d < first) first = d; if(d > last) last = d; }
			SelectionStart = first; SelectionEnd = last;
			if(!Selection.Contains(editDate)) editDate = first;
		}
		void CommitSelection() {
			OnDateTimeCommit(SelectionEnd, false);
		}
		protected virtual DateTime AdjustSelectionStart(DateTime start, DateTime end) { return start; }
		protected virtual DateTime AdjustSelectionEnd(DateTime start, DateTime end) { return end; }
		/// <summary>The user chose a date: it becomes the edit date.</summary>
		protected virtual void OnDateTimeCommit(object value, bool cleared) {
			if(!cleared && value is DateTime) DateTime = (DateTime)value;
		}
		protected virtual void RaiseEditDateModified(bool recalcLayout) {
			if(recalcLayout) LayoutChanged();
		}
		protected virtual void OnEditDateChanged() { }
		/// <summary>Moves the edit date (and with months, the months shown) by the given amounts.</summary>
		protected virtual void ChangeEditDateCore(int yearOffset, int monthOffset, int daysOffset) {
			DateTime d = editDate.AddYears(yearOffset).AddMonths(monthOffset).AddDays(daysOffset);
			if(d < MinValue || d > MaxValue) return;
			if(monthOffset != 0 || yearOffset != 0) fStartDate = fStartDate.AddYears(yearOffset).AddMonths(monthOffset);
			else if(d.Date < StartDate || d.Date > EndDate) fStartDate = GetFirstDayOfMonth(d);
			editDate = d;
			SelectionStart = SelectionEnd = d;
			Selection.Clear();
			Selection.Add(d);
			OnEditDateChanged();
			RaiseEditDateModified(true);
		}
		protected override bool IsInputKey(Keys keyData) {
			switch(keyData & Keys.KeyCode) { case Keys.Left: case Keys.Right: case Keys.Up: case Keys.Down: case Keys.Enter: return true; }
			return base.IsInputKey(keyData);
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			base.OnKeyDown(e);
			switch(e.KeyCode) {
				case Keys.Left: ChangeEditDateCore(0, 0, -1); break;
				case Keys.Right: ChangeEditDateCore(0, 0, 1); break;
				case Keys.Up: ChangeEditDateCore(0, 0, -7); break;
				case Keys.Down: ChangeEditDateCore(0, 0, 7); break;
				case Keys.PageUp: ChangeEditDateCore(0, -1, 0); break;
				case Keys.PageDown: ChangeEditDateCore(0, 1, 0); break;
				case Keys.Enter: OnDateTimeCommit(editDate, false); break;
				default: return;
			}
			e.Handled = true;
		}
		protected virtual void OnTodayButtonClick(object sender, EventArgs e) {
			SelectRange(DateTime.Today, DateTime.Today);
			if(DateTime.Today < StartDate || DateTime.Today > EndDate) { fStartDate = GetFirstDayOfMonth(DateTime.Today); RaiseEditDateModified(true); }
			OnDateTimeCommit(DateTime.Today, false);
		}
	}
}
