#region Using Directives

using DevExpress.XtraScheduler.Localization;
using DevExpress.Utils;
using System.ComponentModel;

#endregion

namespace DevExpress.XtraScheduler.Printing {
	#region MonthlyPrintStyle
	/// <summary>
	/// Represents a print style that allows to configure the Calendar for printing monthly schedules.
	/// </summary>
	public class MonthlyPrintStyle : LayoutPrintStyle {
		#region Static Members
		/// <summary>
		/// Reference instance built as a base style. ShouldSerializeDisplayName compares against
		/// its localized caption.
		/// </summary>
		static readonly MonthlyPrintStyle defaultPrintStyle;
		static MonthlyPrintStyle() {
			defaultPrintStyle = new MonthlyPrintStyle(true);
		}
		#endregion

		/// <summary>
		/// These initial values match the DefaultValue attributes and SetDefaultValue. Change all
		/// three together.
		/// </summary>
		bool oneMonthPerPage = true;
		bool printWeekends = true;
		bool compressWeekend = true;


		/// <summary>
		/// Initializes a new instance of the <see cref="MonthlyPrintStyle"/> class.
		/// </summary>
		/// <param name="baseStyle">
		/// Use <b>true</b> to create the base print style; otherwise, use <b>false</b> to create a custom style.
		/// </param>
		public MonthlyPrintStyle(bool baseStyle)
			: base(baseStyle) {
			// The caption comes from the localizer. A name still equal to it counts as the default
			// and is not serialized.
			DisplayName = SchedulerLocalizer.GetString(SchedulerStringId.Caption_MonthlyPrintStyle);
		}
		/// <summary>
		/// Initializes a new instance of the <see cref="MonthlyPrintStyle"/> class.
		/// </summary>
		public MonthlyPrintStyle()
			: this(true) {
		}

		/// <summary>
		/// Gets or sets whether each month will be displayed on a separate page.
		/// </summary>
		/// <remarks>
		/// If you need to show more than one month per page, you can use this property to configure printing in a 
		/// multiple-month calendar mode.
		/// </remarks>
		[DefaultValue(true)]
		public bool OneMonthPerPage {
			get { return oneMonthPerPage; }
			set { oneMonthPerPage = value; }
		}

		/// <summary>
		/// Gets or sets whether weekend days are included in the print document.
		/// </summary>
		/// <remarks>
		/// Set this property to <b>false</b> to disable printing of the weekends. 
		/// </remarks>
		[DefaultValue(true)]
		public bool PrintWeekends {
			get { return printWeekends; }
			set { printWeekends = value; }
		}

		/// <summary>
		/// Gets or sets whether weekend days are printed in a compressed form.
		/// </summary>
		/// <remarks>
		/// Set this property to <b>false</b> to print weekend days in the same size as other days.
		/// </remarks>
		[DefaultValue(true)]
		public bool CompressWeekend {
			get { return compressWeekend; }
			set { compressWeekend = value; }
		}

		/// <summary>
		/// Gets a print style kind.
		/// </summary>
		/// <remarks>
		/// Returns <see cref="SchedulerPrintStyleKind.Monthly"/>.
		/// </remarks>
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.Monthly; } }

		#region implementaton of default & base props

		protected override bool ShouldSerializeDisplayName() {
			// Ordinal string comparison: a renamed style is serialized, while one still showing
			// the localized caption is not.
			return DisplayName != defaultPrintStyle.DisplayName;
		}

		#endregion

		/// <summary>
		/// Determines whether the print style specified by the <b>style</b> parameter is equal to the current style.
		/// </summary>
		/// <param name="style">A <b>SchedulerPrintStyle</b> object.</param>
		/// <returns><b>true</b>, if the print styles are equal; otherwise, <b>false</b>.</returns>
		protected internal override bool IsEqual(SchedulerPrintStyle style) {
			// Shared settings are compared first. The three monthly flags decide the result only
			// when those match.
			if (!base.IsEqual(style))
				return false;
			MonthlyPrintStyle ps = style as MonthlyPrintStyle;
			return (OneMonthPerPage == ps.OneMonthPerPage)
					&& (PrintWeekends == ps.PrintWeekends)
					&& (CompressWeekend == ps.CompressWeekend);
		}

		/// <summary>
		/// Creates a copy of the current print style.
		/// </summary>
		/// <returns>The copied print style.</returns>
		public override object Clone() {
			return Clone(true);
		}
		/// <summary>
		/// Creates a copy of the current print style using the specified argument to indicate whether the copied object should be the base style.
		/// </summary>
		/// <param name="keepBase">A <b>Boolean</b> value indicating whether the copied print style should be the base style.</param>
		/// <returns>The copied print style.</returns>
		public override SchedulerPrintStyle Clone(bool keepBase) {
			// A base style's copy is a base style only when keepBase is true. A custom style
			// always copies as custom.
			return Clone(new MonthlyPrintStyle(this.BaseStyle ? keepBase : this.BaseStyle));
		}
		/// <summary>
		/// Clones the specified print style.
		/// </summary>
		/// <param name="newStyle">The <b>MonthlyPrintStyle</b> object to be cloned.</param>
		/// <returns>The newly created clone of the specified print style.</returns>
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) {
			MonthlyPrintStyle ps = newStyle as MonthlyPrintStyle;
			// Shared settings are copied first, then the monthly flags.
			base.Clone(newStyle);
			ps.OneMonthPerPage = this.OneMonthPerPage;
			ps.PrintWeekends = this.PrintWeekends;
			ps.CompressWeekend = this.CompressWeekend;
			return newStyle;
		}
		protected override string GetBitmapName() {

			// Any layout other than OnePage gets the two-page picture.
			if (this.Layout == PageLayout.OnePage)
				return "monthonepage"; //one page
			else
				return "monthtwopage"; //two pages
		}
		protected override void SetDefaultValue() {
			base.SetDefaultValue();
			// Layout is reset to OnePage after the base defaults. The weekly style leaves Layout
			// as the base sets it.
			this.Layout = PageLayout.OnePage;
			this.OneMonthPerPage = true;
			this.PrintWeekends = true;
			this.CompressWeekend = true;
		}
	}
	#endregion

	#region CalendarDetailsPrintStyle
	/// <summary>
	/// Represents a print style that allows to configure the Calendar for printing the complete schedule.
	/// </summary>
	public class CalendarDetailsPrintStyle : PrintStyleWithDateRange {
		#region Static Members
		/// <summary>
		/// Reference instance used to decide whether DisplayName needs serializing.
		/// </summary>
		static readonly CalendarDetailsPrintStyle defaultPrintStyle;
		static CalendarDetailsPrintStyle() {
			defaultPrintStyle = new CalendarDetailsPrintStyle(true);
		}
		#endregion

		/// <summary>
		/// These initial values match the DefaultValue attributes and SetDefaultValue. Keep them in
		/// step.
		/// </summary>
		bool useNewPagePeriod = false;
		PeriodKind startNewPagePeriod = PeriodKind.Day;


		/// <summary>
		/// Initializes a new instance of the <see cref="CalendarDetailsPrintStyle"/> class.
		/// </summary>
		/// <param name="baseStyle">
		/// Use <b>true</b> to create the base print style; otherwise, use <b>false</b> to create a custom style.
		/// </param>
		public CalendarDetailsPrintStyle(bool baseStyle)
			: base(baseStyle) {
			DisplayName = SchedulerLocalizer.GetString(SchedulerStringId.Caption_CalendarDetailsPrintStyle);
		}
		/// <summary>
		/// Initializes a new instance of the <see cref="CalendarDetailsPrintStyle"/> class.
		/// </summary>
		public CalendarDetailsPrintStyle()
			: this(true) {
		}

		#region UseNewPagePeriod

		/// <summary>
		/// Gets or sets whether a new page is started for each period.
		/// </summary>
		/// <remarks>
		/// Use this property together with <see cref="StartNewPagePeriod"/> to specify whether the printed schedule is split into pages by a specific period.
		/// </remarks>
		[DefaultValue(false)]
		public bool UseNewPagePeriod {
			get { return useNewPagePeriod; }
			set { useNewPagePeriod = value; }
		}
		#endregion

		#region StartNewPagePeriod

		/// <summary>
		/// Gets or sets the granularity level at which to start a new page.
		/// </summary>
		/// <remarks>
		/// Use this property to specify the granularity level at which to start a new page.
		/// </remarks>
		[DefaultValue(PeriodKind.Day)]
		public PeriodKind StartNewPagePeriod {
			get { return startNewPagePeriod; }
			set { startNewPagePeriod = value; }
		}
		#endregion

		#region ShouldSerializeDisplayName

		protected override bool ShouldSerializeDisplayName() {
			return DisplayName != defaultPrintStyle.DisplayName;
		}

		#endregion

		/// <summary>
		/// Gets a print style kind.
		/// </summary>
		/// <remarks>
		/// Returns <see cref="SchedulerPrintStyleKind.CalendarDetails"/>.
		/// </remarks>
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.CalendarDetails; } }

		/// <summary>
		/// Determines whether the print style specified by the <b>style</b> parameter is equal to the current style.
		/// </summary>
		/// <param name="style">A <b>SchedulerPrintStyle</b> object.</param>
		/// <returns><b>true</b>, if the print styles are equal; otherwise, <b>false</b>.</returns>
		protected internal override bool IsEqual(SchedulerPrintStyle style) {
			if (!base.IsEqual(style))
				return false;

			CalendarDetailsPrintStyle ps = style as CalendarDetailsPrintStyle;
			// Both page-break settings count. Two styles with UseNewPagePeriod false but different
			// StartNewPagePeriod values are not equal.
			return (UseNewPagePeriod == ps.UseNewPagePeriod)
					&& (StartNewPagePeriod == ps.StartNewPagePeriod);
		}

		/// <summary>
		/// Creates a copy of the current print style.
		/// </summary>
		/// <returns>The copied print style.</returns>
		public override object Clone() {
			return Clone(true);
		}
		/// <summary>
		/// Creates a copy of the current print style using the specified argument to indicate whether the copied object should be the base style.
		/// </summary>
		/// <param name="keepBase">A <b>Boolean</b> value indicating whether the copied print style should be the base style.</param>
		/// <returns>The copied print style.</returns>
		public override SchedulerPrintStyle Clone(bool keepBase) {
			// A base style's copy stays base only when keepBase is true. A custom style always
			// copies as custom.
			return Clone(new CalendarDetailsPrintStyle(this.BaseStyle ? keepBase : this.BaseStyle));
		}
		/// <summary>
		/// Clones the specified print style.
		/// </summary>
		/// <param name="newStyle">The <b>CalendarDetailsPrintStyle</b> object to be cloned.</param>
		/// <returns>The newly created clone of the specified print style.</returns>
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) {
			// Shared settings are copied before the page-break fields. The cast that follows only
			// needs newStyle to be a CalendarDetailsPrintStyle.
			base.Clone(newStyle);
			CalendarDetailsPrintStyle ps = newStyle as CalendarDetailsPrintStyle;
			ps.StartNewPagePeriod = this.StartNewPagePeriod;
			ps.UseNewPagePeriod = this.UseNewPagePeriod;
			return newStyle;
		}
		protected override string GetBitmapName() {
			// One preview picture, whatever the page-break settings are.
			return "calendar";
		}
		protected override void SetDefaultValue() {
			base.SetDefaultValue();
			this.UseNewPagePeriod = false;
			this.StartNewPagePeriod = PeriodKind.Day;
		}
	}
	#endregion

	#region MemoPrintStyle
	/// <summary>
	/// Represents a print style that allows to configure the Calendar for printing an agenda (memo) view.
	/// </summary>
	public class MemoPrintStyle : SchedulerPrintStyle {
		#region Static Members
		/// <summary>
		/// Reference instance used to decide whether DisplayName needs serializing.
		/// </summary>
		static readonly MemoPrintStyle defaultPrintStyle;
		static MemoPrintStyle() {
			defaultPrintStyle = new MemoPrintStyle(true);
		}
		#endregion

		/// <summary>
		/// There is no initializer, so the value is false until SetDefaultValue runs, which matches
		/// DefaultValue(false).
		/// </summary>
		bool breakPageAfterEachItem;


		/// <summary>
		/// Initializes a new instance of the <see cref="MemoPrintStyle"/> class.
		/// </summary>
		/// <param name="baseStyle">
		/// Use <b>true</b> to create the base print style; otherwise, use <b>false</b> to create a custom style.
		/// </param>
		public MemoPrintStyle(bool baseStyle)
			: base(baseStyle) {
			DisplayName = SchedulerLocalizer.GetString(SchedulerStringId.Caption_MemoPrintStyle);
		}
		/// <summary>
		/// Initializes a new instance of the <see cref="MemoPrintStyle"/> class.
		/// </summary>
		public MemoPrintStyle()
			: this(true) {
		}

		/// <summary>
		/// Gets a print style kind.
		/// </summary>
		/// <remarks>
		/// Returns <see cref="SchedulerPrintStyleKind.Memo"/>.
		/// </remarks>
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.Memo; } }

		/// <summary>
		/// Gets or sets whether the system will start a new page each time an appointment is printed.
		/// </summary>
		/// <remarks>
		/// Use this property to specify whether the system will start a new page each time an appointment is printed.  
		/// </remarks>
		[DefaultValue(false)]
		public bool BreakPageAfterEachItem {
			get { return breakPageAfterEachItem; }
			set { breakPageAfterEachItem = value; }
		}

		#region implementaton of default & base props

		protected override bool ShouldSerializeDisplayName() {
			return DisplayName != defaultPrintStyle.DisplayName;
		}
		#endregion

		/// <summary>
		/// Determines whether the print style specified by the <b>style</b> parameter is equal to the current style.
		/// </summary>
		/// <param name="style">A <b>SchedulerPrintStyle</b> object.</param>
		/// <returns><b>true</b>, if the print styles are equal; otherwise, <b>false</b>.</returns>
		protected internal override bool IsEqual(SchedulerPrintStyle style) {
			if (!base.IsEqual(style))
				return false;
			MemoPrintStyle ps = style as MemoPrintStyle;
			// Only the page-break flag is added to the shared comparison.
			return ps.BreakPageAfterEachItem == this.BreakPageAfterEachItem;
		}

		/// <summary>
		/// Creates a copy of the current print style.
		/// </summary>
		/// <returns>The copied print style.</returns>
		public override object Clone() {
			return Clone(true);
		}
		/// <summary>
		/// Creates a copy of the current print style using the specified argument to indicate whether the copied object should be the base style.
		/// </summary>
		/// <param name="keepBase">A <b>Boolean</b> value indicating whether the copied print style should be the base style.</param>
		/// <returns>The copied print style.</returns>
		public override SchedulerPrintStyle Clone(bool keepBase) {
			// A base style's copy stays base only when keepBase is true. A custom style always
			// copies as custom.
			return Clone(new MemoPrintStyle(this.BaseStyle ? keepBase : this.BaseStyle));
		}
		/// <summary>
		/// Clones the specified print style.
		/// </summary>
		/// <param name="newStyle">The <b>MemoPrintStyle</b> object to be cloned.</param>
		/// <returns>The newly created clone of the specified print style.</returns>
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle) {
			// Shared settings are copied first, then the one memo flag.
			base.Clone(newStyle);
			((MemoPrintStyle)newStyle).BreakPageAfterEachItem = this.BreakPageAfterEachItem;
			return newStyle;
		}
		/// <summary>
		/// Memo derives from SchedulerPrintStyle, not LayoutPrintStyle, so it has no Layout and its
		/// picture never varies.
		/// </summary>
		protected override string GetBitmapName() {
			return "memo";
		}
		protected override void SetDefaultValue() {
			base.SetDefaultValue();
			// Restores the only memo-specific setting to its DefaultValue.
			this.BreakPageAfterEachItem = false;
		}
	}
	#endregion
}
