/*
 * Describes how an appointment is laid out on screen. SelectableIntervalViewInfo is the base for a
 * selectable element tied to a time interval, and calls hook methods when its interval or bounds
 * change. AppointmentViewInfo clamps its interval to the appointment and marks which true ends are
 * visible. From its bounds it derives side strips, resize edges, time and text rectangles, and
 * tooltip need. CreateInstance suspends that layout while it sets the inputs, then runs it once on
 * Resume. Week and month variants change where the time rectangles go, or turn off the bell and
 * recurrence icons.
 */
using System;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Drawing.Helpers;
namespace DevExpress.XtraScheduler.Drawing {
	#region SelectableIntervalViewInfo
	public abstract class SelectableIntervalViewInfo : StyleObjectInfoArgs {
		#region Fields
		TimeInterval interval;
		bool selected;
		bool canShowToolTip = false;
		SchedulerViewBase view;
		#endregion
		/// <summary>
		/// The view is kept for subclasses and for event routing.
		/// </summary>
		public SelectableIntervalViewInfo(SchedulerViewBase view) {
			this.view = view;
		}
		#region Properties
		public SchedulerViewBase View { get { return view; } }
		public virtual TimeInterval Interval {
			get { return interval; }
			set {
				// Compares references, so OnIntervalChanged runs only when a different object is
				// assigned, even if it holds equal dates.
				if ((object)interval == (object)value)
					return;
				interval = value;
				OnIntervalChanged();
			}
		}
		public abstract Resource Resource { get; set; }
		public virtual bool Selected { get { return selected; } set { selected = value; } }
		public virtual bool CanShowToolTip { get { return canShowToolTip; } set { canShowToolTip = value; } }
		public virtual string GetToolTipText() { return string.Empty; }
		public virtual Rectangle Bounds {
			get { return base.Bounds; }
			set {
				// Compares values, so reassigning the same rectangle does not rerun layout.
				if (base.Bounds == value)
					return;
				base.Bounds = value;
				OnBoundsChanged();
			}
		}
		#endregion
		public virtual void UpdateCursor(SchedulerHitInfo info, SchedulerControl control) {
		}
		public virtual void OnIntervalChanged() {
		}
		protected virtual void OnBoundsChanged() {
		}
		public abstract void CalcHitInfo(SchedulerHitInfo info, Point pt);
		protected internal virtual bool RaiseCustomDrawEvent() {
			return false;
		}
	}
	#endregion
	#region AppointmentViewInfo
	public partial class AppointmentViewInfo : SelectableIntervalViewInfo {
		#region Constants
		/// <summary>
		/// Width of the hit strip on each resizable edge.
		/// </summary>
		protected internal const int SelectedBorderWidth = 6;
		#endregion
		#region Fields
		SchedulerViewBase view;
		Appointment appointment;
		Resource resource;
		AppointmentImageInfoCollection imageInfoList;
		AppointmentViewInfoBorders borders = AppointmentViewInfoBorders.None;
		int index = -1;
		int maxIndex = -1;
		Color backColor = Native.AppointmentLabelColor.None;
		AppointmentStatus status = null;
		protected string fDisplayText;
		protected Rectangle fTextRect;
		protected Rectangle fStartTimeRect;
		protected Rectangle fEndTimeRect;
		protected Rectangle fInplaceEditorRect;
		Rectangle leftRect; 
		Rectangle rightRect; 
		Rectangle topRect; 
		Rectangle bottomRect; 
		protected Rectangle fStartEdgeRect; 
		protected Rectangle fEndEdgeRect; 
		protected TimeShowing fTimeShowing = TimeShowing.None;
		string startTimeString = string.Empty;
		string endTimeString = string.Empty;
		int suspendCount = 0;
		#endregion
		/// <summary>
		/// The display text starts as the bare subject. UpdateDisplayText replaces it with the full
		/// text, including the location, during layout.
		/// </summary>
		public AppointmentViewInfo(SchedulerViewBase view, Appointment apt, Resource resource)
			: base(view) {
			this.view = view;
			this.appointment = apt;
			this.resource = resource;
			fDisplayText = apt.Subject;
			imageInfoList = new AppointmentImageInfoCollection();
		}
		#region Properties
		public Appointment Appointment { get { return appointment; } }
		internal AppointmentViewInfoBorders Borders { get { return borders; } }
		public Rectangle TextRect { get { return fTextRect; } }
		public Rectangle LeftRect { get { return leftRect; } }
		public Rectangle RightRect { get { return rightRect; } }
		public Rectangle TopRect { get { return topRect; } }
		public Rectangle BottomRect { get { return bottomRect; } }
		/// <summary>
		/// Setting Index also resets MaxIndex to the same value, so MaxIndex has to be set
		/// afterwards.
		/// </summary>
		public int Index { get { return index; } set { index = value; maxIndex = value; } }
		public int MaxIndex { get { return maxIndex; } set { maxIndex = value; } }
		public Color BackColor { get { return backColor; } set { backColor = value; } }
		public AppointmentStatus Status { get { return status; } set { status = value; } }
		/// <summary>
		/// The resource is fixed at construction, and assignments are ignored.
		/// </summary>
		public override Resource Resource { get { return resource; } set { } }
		public bool Hidden { get { return appointment.Hidden; } }
		public bool TopMost { get { return appointment.TopMost; } }
		public string DisplayText { get { return fDisplayText; } }
		public virtual Rectangle FullBounds { get { return Bounds; } }
		public Rectangle StartTimeRect { get { return fStartTimeRect; } }
		public Rectangle EndTimeRect { get { return fEndTimeRect; } }
		public Rectangle InplaceEditorRect { get { return fInplaceEditorRect; } }
		public bool CanShowStartTime { get { return (fTimeShowing & TimeShowing.StartTime) != 0; } }
		public bool CanShowEndTime { get { return (fTimeShowing & TimeShowing.EndTime) != 0; } }
		public bool ShowTimeAsClocks { get { return (fTimeShowing & TimeShowing.TimeAsClock) != 0; } }
		public virtual bool CanShowBell { get { return (fTimeShowing & TimeShowing.Bell) != 0; } }
		public virtual bool CanShowRecurrence { get { return this.Appointment.IsOccurrence; } }
		/// <summary>
		/// Sets or clears only the Start bit and leaves the End bit untouched.
		/// </summary>
		public bool StartBorder {
			get { return (borders & AppointmentViewInfoBorders.Start) != 0; }
			set {
				AppointmentViewInfoBorders lBorders = borders;
				if (value)
					lBorders |= AppointmentViewInfoBorders.Start;
				else
					lBorders &= ~AppointmentViewInfoBorders.Start;
				borders = lBorders;
			}
		}
		public bool EndBorder {
			get { return (borders & AppointmentViewInfoBorders.End) != 0; }
			set {
				AppointmentViewInfoBorders lBorders = borders;
				if (value)
					lBorders |= AppointmentViewInfoBorders.End;
				else
					lBorders &= ~AppointmentViewInfoBorders.End;
				borders = lBorders;
			}
		}
		/// <summary>
		/// The resize edge rectangles are rebuilt whenever the selection state actually changes.
		/// </summary>
		public override bool Selected {
			get { return base.Selected; }
			set {
				if (base.Selected == value)
					return;
				base.Selected = value;
				UpdateResizeEdgesRects();
			}
		}
		/// <summary>
		/// Formatted once in the short time pattern of the current culture and then cached. A later
		/// change to the appointment's start is not picked up by this instance.
		/// </summary>
		public string StartTimeString {
			get {
				if (startTimeString == string.Empty)
					startTimeString = appointment.Start.ToShortTimeString();
				return startTimeString;
			}
		}
		public string EndTimeString {
			get {
				if (endTimeString == string.Empty)
					endTimeString = appointment.End.ToShortTimeString();
				return endTimeString;
			}
		}
		/// <summary>
		/// The value is clamped first, so the base setter and OnIntervalChanged only ever see the
		/// clamped interval.
		/// </summary>
		public override TimeInterval Interval {
			get { return base.Interval; }
			set { base.Interval = ValidateInterval(value); }
		}
		protected internal AppointmentImageInfoCollection ImageInfoList { get { return imageInfoList; } }
		/// <summary>
		/// Suspend calls nest: layout resumes only after a matching number of Resume calls.
		/// </summary>
		protected internal bool Suspended { get { return suspendCount > 0; } }
		#endregion
		#region Factory
		/// <summary>
		/// Builds the view info for a concrete view and fills in its inputs while layout is
		/// suspended. This means setting Interval and Bounds does not trigger a layout pass with
		/// partial data.
		/// </summary>
		public static AppointmentViewInfo CreateInstance(SchedulerViewInfoBase viewInfo, Appointment appointment, Resource resource, Rectangle rect, TimeInterval interval) {
			AppointmentViewInfo result = viewInfo.CreateAppointmentViewInfo(appointment, resource);
			result.Suspend();
			try {
				// The cache must be set before Resume, because layout measures text through it.
				result.Cache = viewInfo.GInfo.Cache;
				result.SetAppearance(viewInfo.PaintAppearance.Appointment);
				result.Interval = interval;
				result.Bounds = rect;
				// The time-showing flags are computed before the images, because InitializeImages
				// reads CanShowBell through those flags.
				result.CalcTimeShowing(viewInfo);
				result.InitializeImages(viewInfo.View.GetAppointmentImages());
			} finally {
				// Resume refreshes the display text and, once layout is no longer suspended,
				// computes the rectangles for the current bounds.
				result.Resume();
			}
			return result;
		}
		#endregion
		#region Suspending
		protected internal void Suspend() {
			suspendCount++;
		}
		/// <summary>
		/// The count never drops below zero. The display text is refreshed on every call, but
		/// layout runs only when the last suspension is released.
		/// </summary>
		protected internal void Resume() {
			if(suspendCount > 0)
				suspendCount--;
			UpdateDisplayText();
			if(!Suspended)
				OnBoundsChanged();
		}
		#endregion
		protected virtual void UpdateDisplayText() {
			fDisplayText = GetDisplayTextCore();
		}
		/// <summary>
		/// Trims the interval to the appointment's own span. Example: an appointment from 9:00 to
		/// 11:00 shown over 8:00–10:00 gets 9:00–10:00.
		/// </summary>
		protected virtual TimeInterval ValidateInterval(TimeInterval interval) {
			if (interval.Start < this.Appointment.Start)
				interval = new TimeInterval(this.Appointment.Start, interval.End);
			if (interval.End > this.Appointment.End)
				interval = new TimeInterval(interval.Start, this.Appointment.End);
			return interval;
		}
		/// <summary>
		/// Each border flag tells whether this visible piece holds the appointment's real start or
		/// end. In the 9:00–10:00 example above, StartBorder is set and EndBorder is cleared, so
		/// only the start edge can be resized.
		/// </summary>
		public override void OnIntervalChanged() {
			base.OnIntervalChanged();
			StartBorder = this.Interval.Contains(this.Appointment.Start);
			EndBorder = this.Interval.Contains(this.Appointment.End);
		}
		/// <summary>
		/// An edge counts as a hit only if that border is marked. Pieces that continue into another
		/// cell cannot be resized from their cut sides.
		/// </summary>
		protected bool IsResizeHit(Point pt) {
			return (StartBorder && fStartEdgeRect.Contains(pt)) || (EndBorder && fEndEdgeRect.Contains(pt));
		}
		internal void CalcTimeShowing(SchedulerViewInfoBase viewInfo) {
			this.fTimeShowing = viewInfo.GetTimeShowing(this.Appointment);
		}
		#region GetResizingBorder
		protected virtual TimeShowing GetTimeShowing() {
			if(!Appointment.HasReminder)
				return TimeShowing.None;
			return TimeShowing.Bell;
		}
		/// <summary>
		/// Unlike IsResizeHit, this ignores the border flags, and it checks the start edge first.
		/// </summary>
		protected internal AppointmentViewInfoBorders GetResizingBorder(Point pt) {
			if (fStartEdgeRect.Contains(pt))
				return AppointmentViewInfoBorders.Start;
			if (fEndEdgeRect.Contains(pt))
				return AppointmentViewInfoBorders.End;
			return AppointmentViewInfoBorders.None;
		}
		#endregion
		public override string GetToolTipText() {
			return GetDisplayTextCore();
		}
		/// <summary>
		/// For a positive duration this gives "start-end". A zero-length appointment shows its
		/// start only.
		/// </summary>
		protected string GetDisplayTimeCore() {
			string timeString = StartTimeString;
			if (Appointment.Duration.Ticks > 0)
				timeString += "-" + EndTimeString;
			return timeString;
		}
		protected virtual string GetDisplayTextCore() {
			return GetDisplayTextCore(this.Appointment);
		}
		static string GetDisplayTime(Appointment apt) {
			string timeString = apt.Start.ToShortTimeString();
			if (apt.Duration.Ticks > 0)
				timeString += "-" + apt.End.ToShortTimeString();
			return timeString;
		}
		/// <summary>
		/// Gives the time, a space, then the subject with any location in parentheses. For example,
		/// a 9:00–10:00 meeting in Room 1 reads "9:00 AM-10:00 AM Meeting (Room 1)" under a US
		/// culture.
		/// </summary>
		public static string GetDisplayText(Appointment apt) {
			string result = GetDisplayTime(apt);
			if (result.Length > 0)
				result += " ";
			result += GetDisplayTextCore(apt);
			return result;
		}
		#region GetDisplayPartialText
		/// <summary>
		/// A start earlier than the given day is shown as that day's start.
		/// </summary>
		public static string GetDisplayPartialText(Appointment apt, DateTime date) {
			DateTime start = apt.Start < date ? date : apt.Start;
			DateTime end = apt.End > date.AddDays(1d) ? date : apt.End;
			string result = start.ToShortTimeString();
			if (apt.Duration.Ticks > 0)
				result += "-" + end.ToShortTimeString();
			if (result.Length > 0)
				result += " ";
			result += GetDisplayTextCore(apt);
			return result;
		}
		#endregion
		/// <summary>
		/// The location is appended only when SchedulerUtils reports it as assigned.
		/// </summary>
		static string GetDisplayTextCore(Appointment apt) {
			string result = apt.Subject;
			if (Native.SchedulerUtils.StringAssigned(apt.Location))
				result += " (" + apt.Location + ")";
			return result;
		}
		#region CalcHitInfo
		/// <summary>
		/// Edge hits are tested before content, so they take precedence. On a miss, info is left
		/// unchanged.
		/// </summary>
		public override void CalcHitInfo(SchedulerHitInfo info, Point pt) {
			if(IsResizeHit(pt)) {
				info.ViewInfo = this;
				info.HitTest = SchedulerHitTest.AppointmentResizingEdge;
			}
			else if(Bounds.Contains(pt)) {
				info.ViewInfo = this;
				info.HitTest = SchedulerHitTest.AppointmentContent;
			}
		}
		#endregion
		#region OnBoundsChanged
		/// <summary>
		/// Does nothing while suspended. Otherwise it rebuilds the side strips and resize edges,
		/// the inner content rectangle, and the time and text rectangles, then decides whether the
		/// text needs a tooltip.
		/// </summary>
		protected override void OnBoundsChanged() {
			if (Suspended)
				return;
			base.OnBoundsChanged();
			Rectangle r = Bounds;
			leftRect = Native.RectUtils.GetLeftSideRect(r);
			rightRect = Native.RectUtils.GetRightSideRect(r);
			topRect = Native.RectUtils.GetTopSideRect(r);
			bottomRect = Native.RectUtils.GetBottomSideRect(r);
			UpdateResizeEdgesRects();
			// The inner area lies between the four side strips, shrunk by one more pixel on each
			// side.
			r = new Rectangle(leftRect.Right, topRect.Bottom, rightRect.Left - leftRect.Right, bottomRect.Top - topRect.Bottom);
			r.Inflate(-1, -1);
			CalcInformationRects(r);
			// A clone is disposed here, so the appearance's own string format is left intact. The
			// tooltip is enabled when the measured text is wider than TextRect.
			using (StringFormat sf = (StringFormat)Appearance.TextOptions.GetStringFormat().Clone()) {
				SizeF sz = Appearance.CalcTextSize(this.Graphics, sf, fDisplayText, Bounds.Width);
				CanShowToolTip = sz.Width > TextRect.Width;
			}
		}
		#endregion
		/// <summary>
		/// Places the start time image at the left and the end time image at the right, then
		/// centres the text in the space left between them. The text area is widened for the bell
		/// and recurrence icons but never exceeds that space. Example with 16-pixel images and r
		/// running from 10 to 110: the images take 10–26 and 94–110, leaving 27 to 93 (66 wide).
		/// Text 40 wide plus a bell at 17 gives 57, which starts at 31.
		/// </summary>
		protected virtual void CalcInformationRects(Rectangle r) {
			UpdateDisplayText();
			int x = r.X;
			int left = r.Left;
			int right = r.Right;
			fInplaceEditorRect = r;
			#region Layout images
			// Each image leaves a one-pixel gap before the space that remains.
			if (CanShowStartTime) {
				fStartTimeRect = r;
				fStartTimeRect.X = x;
				fStartTimeRect.Size = AppointmentPaintHelper.ImageSize;
				x = fStartTimeRect.Right + 1;
				left = x;
			}
			if (CanShowEndTime) {
				fEndTimeRect = r;
				fEndTimeRect.X = right - AppointmentPaintHelper.ImageSize.Width;
				fEndTimeRect.Size = AppointmentPaintHelper.ImageSize;
				right = fEndTimeRect.Left - 1;
			}
			#endregion
			// newWidth can be zero or negative when the images take up all of r.
			int newWidth = right - left;
			int w;
			w = (int)Appearance.CalcTextSize(this.Cache, DisplayText, newWidth).Width;
			if (CanShowBell)
				w += AppointmentPaintHelper.ImageSize.Width + 1;
			if (CanShowRecurrence)
				w += AppointmentPaintHelper.ImageSize.Width + 1;
			if (w > newWidth)
				w = newWidth;
			// Splits the leftover space evenly, with integer division rounding the left margin
			// down.
			left = left + (newWidth - w) / 2;
			r = new Rectangle(left, r.Y, w, r.Height);
			CalcTextRect(r);
		}
		/// <summary>
		/// Images must be assigned before the standard entries are added, because those entries
		/// store indexes that are resolved against this list.
		/// </summary>
		protected internal void InitializeImages(object images) {
			this.ImageInfoList.Images = images;
			if (CanShowBell)
				this.ImageInfoList.AddStandardInternal(AppointmentImageType.Reminder);
			if (CanShowRecurrence) {
				// An exception gets the exception icon. Other occurrences get the recurrence icon
				// only if the appointment reports itself as recurring.
				if (this.Appointment.IsException)
					this.ImageInfoList.AddStandardInternal(AppointmentImageType.RecurrenceException);
				else if (this.Appointment.IsRecurring)
					this.ImageInfoList.AddStandardInternal(AppointmentImageType.Recurrence);
			}
			// Raised after the standard entries are added, so handlers see them and can change or
			// remove them.
			AppointmentImagesEventArgs args = new AppointmentImagesEventArgs(this.Appointment, ImageInfoList);
			View.Control.OnInitAppointmentImages(args);
		}
		/// <summary>
		/// Each edge strip is six pixels wide and moved three pixels left of where its side strip
		/// begins. Both strips are rebuilt from Bounds alone.
		/// </summary>
		protected virtual void UpdateResizeEdgesRects() {
			fStartEdgeRect = Native.RectUtils.GetLeftSideRect(Bounds);
			fStartEdgeRect.Width = SelectedBorderWidth;
			fStartEdgeRect.X -= 3;
			fEndEdgeRect = Native.RectUtils.GetRightSideRect(Bounds);
			fEndEdgeRect.Width = SelectedBorderWidth;
			fEndEdgeRect.X -= 3;
		}
		#region UpdateCursor
		/// <summary>
		/// The horizontal resize cursor appears only on a resize edge of an appointment longer than
		/// a day, and only when the control allows resizing it. All other cases get the default
		/// cursor.
		/// </summary>
		public override void UpdateCursor(SchedulerHitInfo info, SchedulerControl control) {
			if (info.HitTest == SchedulerHitTest.AppointmentResizingEdge && this.Appointment.LongerThanADay) {
				if (control.CanResizeAppointment(this.Appointment))
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeWE;
				else
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
			}
			else
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
		}
		#endregion
	}
	#endregion
	#region WeeksShortAppointmentViewInfo
	/// <summary>
	/// Lays out the time first and then the text, in a single left-to-right row, for the short week
	/// cells.
	/// </summary>
	public class WeeksShortAppointmentViewInfo : AppointmentViewInfo {
		public WeeksShortAppointmentViewInfo(SchedulerViewBase view, Appointment apt, Resource resource) : base(view, apt, resource) {
		}
		/// <summary>
		/// Time parts are placed from the left, either as clock images with one-pixel gaps or as
		/// measured text with five-pixel gaps. The text and the in-place editor then fill the rest
		/// of the row up to r.Right.
		/// </summary>
		protected override void CalcInformationRects(Rectangle r) {
			UpdateDisplayText();
			int x = r.X;
			if (this.ShowTimeAsClocks) {
				fStartTimeRect = r;
				fStartTimeRect.X = x;
				fStartTimeRect.Size = AppointmentPaintHelper.ImageSize;
				x = fStartTimeRect.Right + 1;
				if (this.CanShowEndTime) {
					fEndTimeRect = r;
					fEndTimeRect.X = x;
					fEndTimeRect.Size = AppointmentPaintHelper.ImageSize;
					x = fEndTimeRect.Right + 1;
				}
			}
			else {
				// Every time slot is measured on the short time text of noon, so each block
				// reserves the same width whatever its actual times are.
				DateTime dt = new DateTime(1, 1, 1, 12, 0, 0);
				string str = dt.ToShortTimeString();
				fStartTimeRect = r;
				fStartTimeRect.X = x;
				fStartTimeRect.Width = (int)Appearance.CalcTextSize(this.Cache, str, r.Width).Width;
				x = fStartTimeRect.Right + 5;
				if (this.CanShowEndTime) {
					str = dt.ToShortTimeString();
					fEndTimeRect = r;
					fEndTimeRect.X = x;
					fEndTimeRect.Width = (int)Appearance.CalcTextSize(this.Cache, str, r.Width).Width;
					x = fEndTimeRect.Right + 5;
				}
			}
			// The width becomes negative if the time parts run past r.Right.
			r = new Rectangle(x, r.Y, r.Right - x, r.Height);
			fInplaceEditorRect = r;
			CalcTextRect(r);
		}
	}
	#endregion
	#region Month views
	#region MonthAppointmentViewInfo
	/// <summary>
	/// With both flags off, no bell or recurrence icons are added by InitializeImages and no width
	/// is reserved for them in CalcInformationRects.
	/// </summary>
	public class MonthAppointmentViewInfo : AppointmentViewInfo {
		public MonthAppointmentViewInfo(SchedulerViewBase view, Appointment apt, Resource resource) : base(view, apt, resource) {
		}
		public override bool CanShowBell { get { return false; } }
		public override bool CanShowRecurrence { get { return false; } }
	}
	#endregion
	#region MonthShortAppointmentViewInfo
	public class MonthShortAppointmentViewInfo : WeeksShortAppointmentViewInfo {
		public MonthShortAppointmentViewInfo(SchedulerViewBase view, Appointment apt, Resource resource) : base(view, apt, resource) {
		}
		public override bool CanShowBell { get { return false; } }
		public override bool CanShowRecurrence { get { return false; } }
	}
	#endregion
	#endregion
}
