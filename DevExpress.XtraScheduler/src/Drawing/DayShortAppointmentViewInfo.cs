/*
 * Layout and hit-testing data for a short appointment inside a day view column. Setting Bounds
 * derives a time-line strip of the view's TimeLineWidth at the left edge, and setting Interval
 * recomputes the part of that strip the appointment covers. CalcInformationRects places the editor
 * and text to the right of the strip and, when a description exists and the text leaves room,
 * splits a separator and description area below the text. Hit testing limits hits to the data rows
 * and treats the strip as a move handle.
 */
#region Using Directives

using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Native;
#endregion
namespace DevExpress.XtraScheduler.Drawing {
	#region DayShortAppointmentViewInfo
	public class DayShortAppointmentViewInfo: AppointmentViewInfo {
		#region Fields
		/// <summary>
		/// The separator is 1 pixel high with a 2 pixel gap above and below it.
		/// </summary>
		const int descriptionSeparatorHeight = 1;
		const int descriptionSeparatorSpan = 2;
		Rectangle timeLineRect;
		Rectangle aptTimeLineRect;
		Rectangle topSelectionRect;
		Rectangle bottomSelectionRect;
		Rectangle descriptionRect;
		Rectangle descriptionSeparatorRect;
		DayViewColumn column;
		/// <summary>
		/// Read once from the appointment in the constructor and not refreshed afterwards.
		/// </summary>
		string description = string.Empty;
		readonly Shadow shadow = new Shadow();
		#endregion
		public DayShortAppointmentViewInfo(SchedulerViewBase view, Appointment apt, Resource resource) : base(view, apt, resource) {
			this.description = apt.Description;
		}
		#region Properties
		public DayView View { get { return (DayView)base.View; } }
		/// <summary>
		/// A selected appointment's full bounds include the selection strips instead of the shadow.
		/// </summary>
		public override Rectangle FullBounds {
			get {
				if (Selected)
					return Rectangle.Union(Rectangle.Union(Bounds, TopSelectionRect), BottomSelectionRect);
				return Rectangle.Union(Bounds, Shadow.Bounds);
			}
		}
		/// <summary>
		/// The strip keeps the new X, Y and height with the width narrowed to TimeLineWidth;
		/// aptTimeLineRect is only recomputed when Interval is set, so Bounds should be set first.
		/// </summary>
		public override Rectangle Bounds { 
			get { return base.Bounds; } 
			set {
				if (base.Bounds == value)
					return;
				timeLineRect = value;
				timeLineRect.Width = View.TimeLineWidth;
				base.Bounds = value;
			}
		}
		public string Description { get { return description; } }
		public Rectangle TopSelectionRect { get { return topSelectionRect; } }
		public Rectangle BottomSelectionRect { get { return bottomSelectionRect; } }
		public Rectangle DescriptionRect { get { return descriptionRect; } }
		public Rectangle DescriptionSeparatorRect { get { return descriptionSeparatorRect; } }
		public override TimeInterval Interval {
			get { return base.Interval; }
			set {
				base.Interval = value;
				UpdateAptTimeLineRect();
			}
		}
		public Rectangle TimeLineRect { get { return timeLineRect; } }
		public Rectangle AptTimeLineRect { get { return aptTimeLineRect; } }
		public Shadow Shadow { get { return shadow; } }
		public DayViewColumn Column {
			get { return column; }
			set {
				if (column == value)
					return;
				this.column = value;
			}
		}
		#endregion
		public override void OnIntervalChanged() {
			base.OnIntervalChanged();
		}
		/// <summary>
		/// When the start time is shown and not empty, it is prefixed with a trailing space;
		/// otherwise the base text is returned unchanged.
		/// </summary>
		protected override string GetDisplayTextCore() {
			string startTime = CanShowStartTime ? GetDisplayTimeCore(): string.Empty;
			if (startTime.Length > 0)
				startTime += " ";
			return startTime + base.GetDisplayTextCore(); 
		}
		/// <summary>
		/// Works on a clone so the shared appearance format is untouched; clearing NoClip and
		/// NoWrap lets the text wrap and be clipped. The caller owns the clone and must dispose it.
		/// </summary>
		public StringFormat GetStringFormat() {
			StringFormat sf = (StringFormat)Appearance.TextOptions.GetStringFormat().Clone();
			sf.LineAlignment = StringAlignment.Near;
			sf.FormatFlags &= ~StringFormatFlags.NoClip;
			sf.FormatFlags &= ~StringFormatFlags.NoWrap;
			return sf;
		}
		/// <summary>
		/// Column must be set before this runs, since the editor rectangle is clipped to its cells.
		/// Example: text 15 pixels high in a 60 pixel TextRect gives 15 + 1 + 2*2 = 20 passed to
		/// CutFromTop for the description; the text rectangle shrinks to 15 pixels and the
		/// separator sits 2 pixels below it, 1 pixel high. If the text is as tall as TextRect, no
		/// description area is made.
		/// </summary>
		protected override void CalcInformationRects(Rectangle r) {
			UpdateDisplayText();
			this.fInplaceEditorRect = r;
			fInplaceEditorRect.X = timeLineRect.Right;
			fInplaceEditorRect.Width -= timeLineRect.Width;
			this.fInplaceEditorRect = Rectangle.Intersect(fInplaceEditorRect, this.column.CellsBounds);
			r.X = timeLineRect.Right;
			r.Width -= timeLineRect.Width;
			CalcTextRect(r);
			this.descriptionRect = Rectangle.Empty;
			this.descriptionSeparatorRect = Rectangle.Empty;
			if (SchedulerUtils.StringAssigned(Description)) {
				StringFormat sf = GetStringFormat();
				Size appSize;
				using (sf)
					appSize = Size.Round(Appearance.CalcTextSize(Cache.Graphics, sf, DisplayText, TextRect.Width));
				   
				if (appSize.Height < TextRect.Height) {
					descriptionRect = RectUtils.CutFromTop(TextRect, appSize.Height + descriptionSeparatorHeight + descriptionSeparatorSpan * 2);
					this.fTextRect = RectUtils.GetTopSideRect(TextRect, appSize.Height);
					descriptionSeparatorRect = this.fTextRect; 
					descriptionSeparatorRect.Y = this.fTextRect.Bottom + descriptionSeparatorSpan;
					descriptionSeparatorRect.Height = descriptionSeparatorHeight;
				}
			}
		}
		/// <summary>
		/// Returns the interval unchanged, so this view info does no clamping.
		/// </summary>
		protected override TimeInterval ValidateInterval(TimeInterval interval) {
			return interval;
		}
		private void UpdateAptTimeLineRect() {
			aptTimeLineRect = RectUtils.CalcIntersectionRect(Interval, timeLineRect, Appointment.Interval);
		}
		/// <summary>
		/// Each edge band starts 3 pixels above its side's rectangle and is 6 pixels high, or 9
		/// when selected, giving a larger grab area.
		/// </summary>
		protected override void UpdateResizeEdgesRects() {
			fStartEdgeRect = RectUtils.GetTopSideRect(this.Bounds);
			fEndEdgeRect = RectUtils.GetBottomSideRect(this.Bounds);
			if (Selected) {
				fStartEdgeRect.Height = 9;
				fEndEdgeRect.Height = 9;
			}
			else {
				fStartEdgeRect.Height = 6;
				fEndEdgeRect.Height = 6;
			}
			fStartEdgeRect.Y -= 3;
			fEndEdgeRect.Y -= 3;
		}
		/// <summary>
		/// A resize or move cursor is shown only when the control allows that operation for the
		/// appointment; every other case falls back to the default cursor.
		/// </summary>
		public override void UpdateCursor(SchedulerHitInfo info, SchedulerControl control) {
			if (info.HitTest == SchedulerHitTest.AppointmentResizingEdge) {
				if (control.CanResizeAppointment(this.Appointment))
					Cursor.Current = Cursors.SizeNS;
				else
					Cursor.Current = Cursors.Default;
				return;
			}
			else if (info.HitTest == SchedulerHitTest.AppointmentMoveEdge) {
				if (control.CanDragAppointment(this.Appointment))
					Cursor.Current = Cursors.SizeAll;
				else
					Cursor.Current = Cursors.Default;
				return;
			}
			Cursor.Current = Cursors.Default;
		}
		/// <summary>
		/// Hits outside the band spanning the data bounds' width and the first column's cell height
		/// are cleared and the method returns early. Otherwise a point on the time-line strip
		/// becomes a move-edge hit, even if the base found nothing.
		/// </summary>
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) {
			base.CalcHitInfo(info, pt);
			if (info.HitTest != SchedulerHitTest.None && View.ViewInfo.Columns.Count > 0) {
				DayViewColumn col = View.ViewInfo.Columns[0];
				Rectangle dataBounds = View.ViewInfo.DataBounds;
				Rectangle columnBounds = new Rectangle(dataBounds.X, col.CellsBounds.Y, dataBounds.Width, col.CellsBounds.Height);
				if (!columnBounds.Contains(pt)) {
					info.HitTest = SchedulerHitTest.None;
					info.ViewInfo = null;
					return;
				}
			}
			if (TimeLineRect.Contains(pt)) {
				info.ViewInfo = this;
				info.HitTest = SchedulerHitTest.AppointmentMoveEdge;
			}
		}
	}
	#endregion
}
