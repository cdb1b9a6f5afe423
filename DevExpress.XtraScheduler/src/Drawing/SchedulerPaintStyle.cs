/*
 * Five paint styles for the scheduler control, each subclassing SchedulerPaintStyle as a small
 * factory that returns a style name, builds day, week and month view painters of one visual
 * family, and creates a look-and-feel object. Four styles create a fresh embedded look-and-feel
 * and fix their style on it with a setter call. The skin style instead wraps the scheduler's own
 * look-and-feel as a skin provider. It is also the only one that overrides the border painter.
 * Adding a style means supplying all three painters plus a look-and-feel, so the views and the
 * chrome stay in one family.
 */
using DevExpress.XtraScheduler.Drawing;
using DevExpress.LookAndFeel;

namespace DevExpress.XtraScheduler.Drawing {
	#region SchedulerFlatPaintStyle
	/// <summary>
	/// Each paint style pairs its own day, week and month painters with a matching embedded
	/// look-and-feel.
	/// </summary>
	public class SchedulerFlatPaintStyle : SchedulerPaintStyle {
		public SchedulerFlatPaintStyle(SchedulerControl scheduler)
			: base(scheduler) {
		}
		/// <summary>
		/// Each style class returns its own fixed name; the five names are all different.
		/// </summary>
		public override string Name { get { return "Flat"; } }
		/// <summary>
		/// Every factory call builds a new painter bound to the view passed in, so painters are not
		/// shared between views.
		/// </summary>
		public override ViewPainterBase CreateDaysPainter(DayView view) {
			return new DayViewPainterFlat(view);
		}
		public override ViewPainterBase CreateWeeksPainter(WeekView view) {
			return new WeekViewPainterFlat(view);
		}
		public override ViewPainterBase CreateMonthPainter(MonthView view) {
			return new MonthViewPainterFlat(view);
		}
		/// <summary>
		/// An embedded look-and-feel is used so the style is set on the scheduler alone.
		/// </summary>
		protected override DevExpress.LookAndFeel.UserLookAndFeel CreateLookAndFeel() {
			UserLookAndFeel result = new DevExpress.LookAndFeel.Helpers.EmbeddedLookAndFeel();
			result.SetFlatStyle();
			return result;
		}
	}
	#endregion
	#region SchedulerWindowsXPPaintStyle
	/// <summary>
	/// Same pattern as the flat style; only the painter classes and the style setter differ.
	/// </summary>
	public class SchedulerWindowsXPPaintStyle : SchedulerPaintStyle {
		public SchedulerWindowsXPPaintStyle(SchedulerControl scheduler)
			: base(scheduler) {
		}
		public override string Name { get { return "WindowsXP"; } }
		public override ViewPainterBase CreateDaysPainter(DayView view) {
			return new DayViewPainterWindowsXP(view);
		}
		public override ViewPainterBase CreateWeeksPainter(WeekView view) {
			return new WeekViewPainterWindowsXP(view);
		}
		public override ViewPainterBase CreateMonthPainter(MonthView view) {
			return new MonthViewPainterWindowsXP(view);
		}
		protected override DevExpress.LookAndFeel.UserLookAndFeel CreateLookAndFeel() {
			UserLookAndFeel result = new DevExpress.LookAndFeel.Helpers.EmbeddedLookAndFeel();
			// The style is set on the embedded instance, so no other look-and-feel changes.
			result.SetWindowsXPStyle();
			return result;
		}
	}
	#endregion
	#region SchedulerUltraFlatPaintStyle
	/// <summary>
	/// Same pattern as the flat style, using the UltraFlat painters and setter.
	/// </summary>
	public class SchedulerUltraFlatPaintStyle : SchedulerPaintStyle {
		public SchedulerUltraFlatPaintStyle(SchedulerControl scheduler)
			: base(scheduler) {
		}
		public override string Name { get { return "UltraFlat"; } }
		public override ViewPainterBase CreateDaysPainter(DayView view) {
			return new DayViewPainterUltraFlat(view);
		}
		public override ViewPainterBase CreateWeeksPainter(WeekView view) {
			return new WeekViewPainterUltraFlat(view);
		}
		public override ViewPainterBase CreateMonthPainter(MonthView view) {
			return new MonthViewPainterUltraFlat(view);
		}
		protected override DevExpress.LookAndFeel.UserLookAndFeel CreateLookAndFeel() {
			UserLookAndFeel result = new DevExpress.LookAndFeel.Helpers.EmbeddedLookAndFeel();
			result.SetUltraFlatStyle();
			return result;
		}
	}
	#endregion
	#region SchedulerOffice2003PaintStyle
	/// <summary>
	/// Same pattern as the flat style, using the Office2003 painters and setter.
	/// </summary>
	public class SchedulerOffice2003PaintStyle : SchedulerPaintStyle {
		public SchedulerOffice2003PaintStyle(SchedulerControl scheduler)
			: base(scheduler) {
		}
		public override string Name { get { return "Office2003"; } }
		public override ViewPainterBase CreateDaysPainter(DayView view) {
			return new DayViewPainterOffice2003(view);
		}
		public override ViewPainterBase CreateWeeksPainter(WeekView view) {
			return new WeekViewPainterOffice2003(view);
		}
		public override ViewPainterBase CreateMonthPainter(MonthView view) {
			return new MonthViewPainterOffice2003(view);
		}
		protected override DevExpress.LookAndFeel.UserLookAndFeel CreateLookAndFeel() {
			UserLookAndFeel result = new DevExpress.LookAndFeel.Helpers.EmbeddedLookAndFeel();
			// Changing this setter without changing the painters above would pair Office2003 views
			// with a different border and look-and-feel.
			result.SetOffice2003Style();
			return result;
		}
	}
	#endregion
	#region SchedulerSkinPaintStyle
	/// <summary>
	/// The skin style shares its skin with the scheduler's own look-and-feel, so the control's skin
	/// is followed rather than set here.
	/// </summary>
	public class SchedulerSkinPaintStyle : SchedulerPaintStyle {
		public SchedulerSkinPaintStyle(SchedulerControl scheduler)
			: base(scheduler) {
		}
		/// <summary>
		/// This name is the only style name here whose look comes from the scheduler rather than
		/// from a fixed setter.
		/// </summary>
		public override string Name { get { return "Skin"; } }
		public override ViewPainterBase CreateDaysPainter(DayView view) {
			return new DayViewPainterSkin(view);
		}
		public override ViewPainterBase CreateWeeksPainter(WeekView view) {
			return new WeekViewPainterSkin(view);
		}
		public override ViewPainterBase CreateMonthPainter(MonthView view) {
			return new MonthViewPainterSkin(view);
		}
		/// <summary>
		/// The border style argument is ignored; skin borders always come from the skin painter.
		/// </summary>
		public override DevExpress.Utils.Drawing.BorderPainter CreateBorderPainter(DevExpress.XtraEditors.Controls.BorderStyles borderStyle) {
			// The painter gets this style's LookAndFeel, so borders are drawn from the same skin
			// source as the views.
			return new SchedulerControlBorderSkinPainter(LookAndFeel);
		}
		/// <summary>
		/// Unlike the other four styles, no setter is called; the result wraps the scheduler's
		/// look-and-feel rather than a new plain embedded one.
		/// </summary>
		protected override DevExpress.LookAndFeel.UserLookAndFeel CreateLookAndFeel() {
			// The cast assumes the scheduler's look-and-feel implements ISkinProvider.
			return new DevExpress.LookAndFeel.Helpers.SkinEmbeddedLookAndFeel((DevExpress.Skins.ISkinProvider)Scheduler.LookAndFeel);
		}
	}
	#endregion
}
