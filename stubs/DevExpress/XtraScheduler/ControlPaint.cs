// Stand-in for the drawing of DevExpress.XtraScheduler's SchedulerControl: a plain layout of the
// active view (day columns with a time ruler, or a grid of days for the week and month views)
// with the storage's appointments, kept for hit testing.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler {
	public partial class SchedulerControl {
		const int HeaderHeight = 20, RulerWidth = 48, RowHeight = 18;
		ArrayList cellRects = new ArrayList(), aptRects = new ArrayList();
		int firstRow = -1;
		struct Box { public Rectangle Bounds; public TimeInterval Interval; public Appointment Appointment; }
		Appointment HitAppointment(Point pt) { for (int i = aptRects.Count - 1; i >= 0; i--) { Box b = (Box)aptRects[i]; if (b.Bounds.Contains(pt)) return b.Appointment; } return null; }
		TimeInterval HitCell(Point pt) { foreach (Box b in cellRects) if (b.Bounds.Contains(pt)) return b.Interval; return null; }
		protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); if (ActiveView is DayView) { firstRow = Math.Max(0, firstRow - Math.Sign(e.Delta) * 2); Invalidate(); } }
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			cellRects.Clear(); aptRects.Clear();
			TimeIntervalCollection days = ActiveView.VisibleIntervals;
			if (days.Count == 0) return;
			ActiveView.ViewInfo.VisibleAppointments.Clear();
			AppointmentBaseCollection apts = storage == null ? new AppointmentBaseCollection() : storage.GetAppointments(days.Start, days.End);
			ActiveView.ViewInfo.VisibleAppointments.AddRange(apts);
			// Each view is drawn without resource headers or grouping, unlike the DevExpress
			// SchedulerControl, whose views can group their columns by resource.
			if (ActiveView is DayView) PaintDays(e.Graphics, (DayView)ActiveView, days, apts); else PaintWeeks(e.Graphics, days, apts);
			ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
		}
		Color AptColor(Appointment a) { return storage == null ? Color.White : storage.GetLabelColor(a.LabelId); }
		/// <summary>
		/// An appointment is drawn as a box filled with its label color, with no status strip
		/// beside it, unlike DevExpress, whose appointments show their status color along one edge.
		/// </summary>
		void DrawApt(Graphics g, Appointment a, Rectangle r, string text) {
			using (Brush br = new SolidBrush(AptColor(a))) g.FillRectangle(br, r);
			g.DrawRectangle(SelectedAppointments.Contains(a) ? Pens.Black : Pens.Gray, r.X, r.Y, r.Width - 1, r.Height - 1);
			TextRenderer.DrawText(g, text, Font, r, ForeColor, TextFormatFlags.Left | TextFormatFlags.EndEllipsis | TextFormatFlags.WordBreak);
			aptRects.Add(new Box { Bounds = r, Appointment = a, Interval = a.Interval });
		}
		bool IsSelected(TimeInterval cell) { return SelectedInterval != null && SelectedInterval.IntersectsWithExcludingBounds(cell); }
		/// <summary>Day and work-week views: one column per visible day, rows of TimeScale within VisibleTime.</summary>
		void PaintDays(Graphics g, DayView view, TimeIntervalCollection days, AppointmentBaseCollection apts) {
			TimeOfDayInterval time = view.VisibleTime;
			TimeSpan scale = view.TimeScale;
			int rows = Math.Max(1, (int)Math.Ceiling((time.End - time.Start).Ticks / (double)scale.Ticks));
			// Each all-day appointment has a row of the all-day area, the first not taken on its days.
			Hashtable lanes = new Hashtable();
			int laneCount = 0;
			foreach (Appointment a in apts) {
				if (!a.LongerThanADay) continue;
				int lane = 0;
				while (LaneTaken(lanes, lane, a)) lane++;
				lanes[a] = lane;
				laneCount = Math.Max(laneCount, lane + 1);
			}
			int allDayHeight = view.ShowAllDayArea ? Math.Max(1, laneCount) * RowHeight + 2 : 0;
			int top = HeaderHeight + allDayHeight, visibleRows = Math.Max(1, (Height - top) / RowHeight);
			if (firstRow < 0) firstRow = (int)Math.Max(0, (view.WorkTime.Start - time.Start).Ticks / scale.Ticks);
			firstRow = Math.Max(0, Math.Min(firstRow, rows - visibleRows));
			int colWidth = Math.Max(1, (Width - RulerWidth) / days.Count);
			for (int r = 0; r < visibleRows && firstRow + r < rows; r++) {
				TimeSpan t = time.Start + TimeSpan.FromTicks(scale.Ticks * (firstRow + r));
				int y = top + r * RowHeight;
				if (t.Minutes == 0 || r == 0) TextRenderer.DrawText(g, DateTime.Today.Add(t).ToShortTimeString(), Font, new Rectangle(0, y, RulerWidth - 2, RowHeight), SystemColors.GrayText, TextFormatFlags.Right);
				for (int d = 0; d < days.Count; d++) {
					TimeInterval cell = new TimeInterval(days[d].Start + t, scale);
					Rectangle rc = new Rectangle(RulerWidth + d * colWidth, y, colWidth, RowHeight);
					bool work = WorkDays.IsWorkDay(days[d].Start) && view.WorkTime.IntersectsWithExcludingBounds(new TimeOfDayInterval(t, t + scale));
					g.FillRectangle(IsSelected(cell) ? SystemBrushes.Highlight : work ? Brushes.LightYellow : Brushes.Khaki, rc);
					g.DrawLine(Pens.Goldenrod, rc.Left, rc.Bottom - 1, rc.Right, rc.Bottom - 1);
					cellRects.Add(new Box { Bounds = rc, Interval = cell });
				}
			}
			for (int d = 0; d < days.Count; d++) {
				int x = RulerWidth + d * colWidth;
				Rectangle header = new Rectangle(x, 0, colWidth, HeaderHeight);
				g.FillRectangle(days[d].Start == DateTime.Today && view.MarkTodayHeader ? Brushes.Gold : SystemBrushes.Control, header);
				TextRenderer.DrawText(g, days[d].Start.ToString("ddd d MMM"), Font, header, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis);
				g.DrawLine(SystemPens.ControlDark, x, 0, x, Height);
				int lane = 0;
				foreach (Appointment a in apts) {
					if (!a.Interval.IntersectsWithExcludingBounds(days[d]) && a.Start != days[d].Start) continue;
					if (a.LongerThanADay) {
						if (allDayHeight > 0) DrawApt(g, a, new Rectangle(x + 1, HeaderHeight + 1 + (int)lanes[a] * RowHeight, colWidth - 2, RowHeight), a.Subject);
						continue;
					}
					DateTime dayStart = days[d].Start + time.Start;
					int y1 = top + (int)((a.Start - dayStart).Ticks * RowHeight / scale.Ticks) - firstRow * RowHeight;
					int y2 = top + (int)((a.End - dayStart).Ticks * RowHeight / scale.Ticks) - firstRow * RowHeight;
					Rectangle r = new Rectangle(x + 4 + (lane++ % 3) * 6, Math.Max(top, y1), colWidth - 8 - 12, Math.Max(RowHeight, y2 - Math.Max(top, y1)));
					if (r.Bottom > top) DrawApt(g, a, r, AppointmentViewInfo.GetDisplayText(a));
				}
			}
		}
		static bool LaneTaken(Hashtable lanes, int lane, Appointment a) {
			foreach (DictionaryEntry e in lanes) {
				Appointment b = (Appointment)e.Key;
				if ((int)e.Value == lane && (b.Interval.IntersectsWithExcludingBounds(a.Interval) || b.Start == a.Start)) return true;
			}
			return false;
		}
		/// <summary>Week and month views: one row per week, a column per day; the month view leaves the
		/// weekend out without ShowWeekend, and puts Sunday beneath Saturday with CompressWeekend.</summary>
		void PaintWeeks(Graphics g, TimeIntervalCollection days, AppointmentBaseCollection apts) {
			MonthView month = ActiveView as MonthView;
			bool showWeekend = month == null || month.ShowWeekend, compress = month != null && month.WeekendCompressed;
			int weeks = Math.Max(1, (days.Count + 6) / 7), cols = !showWeekend ? 5 : compress ? 6 : 7;
			int cw = Math.Max(1, Width / cols), rh = Math.Max(1, (Height - HeaderHeight) / weeks);
			for (int i = 0, col = 0; i < days.Count; i++) {
				DayOfWeek dow = days[i].Start.DayOfWeek;
				bool weekend = dow == DayOfWeek.Saturday || dow == DayOfWeek.Sunday;
				if (i % 7 == 0) col = 0;
				if (weekend && !showWeekend) continue;
				if (compress && dow == DayOfWeek.Sunday && col > 0) col--;
				Rectangle rc = new Rectangle(col * cw, HeaderHeight + (i / 7) * rh, cw, rh);
				if (compress && weekend) rc = dow == DayOfWeek.Saturday ? new Rectangle(rc.X, rc.Y, cw, rh / 2) : new Rectangle(rc.X, rc.Y + rh / 2, cw, rh - rh / 2);
				if (i < 7) {
					Rectangle hr = new Rectangle(rc.X, 0, cw, HeaderHeight);
					System.Globalization.DateTimeFormatInfo f = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat;
					g.FillRectangle(SystemBrushes.Control, hr);
					TextRenderer.DrawText(g, compress && weekend ? f.GetAbbreviatedDayName(DayOfWeek.Saturday) + "/" + f.GetAbbreviatedDayName(DayOfWeek.Sunday) : f.GetDayName(dow), Font, hr, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis);
				}
				col++;
				TimeInterval day = days[i];
				g.FillRectangle(IsSelected(day) ? SystemBrushes.Highlight : day.Start.Month % 2 == 0 ? Brushes.White : Brushes.LightYellow, rc);
				g.DrawRectangle(SystemPens.ControlDark, rc);
				Rectangle dr = new Rectangle(rc.X, rc.Y, rc.Width - 2, 16);
				if (day.Start == DateTime.Today) g.FillRectangle(Brushes.Gold, dr);
				TextRenderer.DrawText(g, day.Start.Day == 1 || i == 0 ? day.Start.ToString("d MMM") : day.Start.Day.ToString(), Font, dr, ForeColor, TextFormatFlags.Right);
				cellRects.Add(new Box { Bounds = rc, Interval = day });
				int y = rc.Y + 17;
				foreach (Appointment a in apts) {
					if (!a.Interval.IntersectsWithExcludingBounds(day) && a.Start != day.Start) continue;
					if (y + 16 > rc.Bottom) break;
					DrawApt(g, a, new Rectangle(rc.X + 2, y, rc.Width - 4, 16), a.LongerThanADay ? a.Subject : AppointmentViewInfo.GetDisplayText(a));
					y += 17;
				}
			}
		}
	}
}
