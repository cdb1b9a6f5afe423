#region Using Directives

using System;
using System.Globalization;
using System.ComponentModel;

using DevExpress.XtraScheduler.Localization;
using DevExpress.Utils;

#endregion

namespace DevExpress.XtraScheduler.Printing
{
	#region WeeklyPrintStyle

	/// <summary>
	/// Represents a print style that allows to configure the Calendar for printing weekly schedules.
	/// </summary>
	public class WeeklyPrintStyle : LayoutPrintStyle
	{
		#region Static Members
		/// <summary>
		/// Reference instance built as a base style. The ShouldSerialize methods compare against
		/// it, so only values that differ from a fresh style are written out.
		/// </summary>
		static readonly WeeklyPrintStyle defaultPrintStyle;
		static WeeklyPrintStyle()
		{
			defaultPrintStyle = new WeeklyPrintStyle(true);
		}
		#endregion

		ArrangeDaysKind arrangeDays;
		bool printWeekends = true;
		TimeOfDayInterval printTime;


		/// <summary>
		/// Initializes a new instance of the <see cref="WeeklyPrintStyle"/> class.
		/// </summary>
		/// <param name="baseStyle">
		/// Use <b>true</b> to create the base print style; otherwise, use <b>false</b> to create a custom style.
		/// </param>
		public WeeklyPrintStyle(bool baseStyle)
			: base(baseStyle)
		{
			DisplayName = SchedulerLocalizer.GetString(SchedulerStringId.Caption_WeeklyPrintStyle);
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="WeeklyPrintStyle"/> class.
		/// </summary>
		public WeeklyPrintStyle()
			: this(true)
		{
		}

		/// <summary>
		/// Sets print style default values.
		/// </summary>
		protected override void SetDefaultValue()
		{
			base.SetDefaultValue();
			// Assigns a clone rather than TimeOfDayInterval.Day itself, so the shared interval
			// object is not handed to this style.
			this.PrintTime = (TimeOfDayInterval.Day.Clone()) as TimeOfDayInterval;
			this.PrintWeekends = true;
			this.ArrangeDays = ArrangeDaysKind.TopToBottom;
		}

		/// <summary>
		/// Gets a print style kind.
		/// </summary>
		/// <remarks>
		/// Returns <see cref="SchedulerPrintStyleKind.Weekly"/>.
		/// </remarks>
		public override SchedulerPrintStyleKind Kind { get { return SchedulerPrintStyleKind.Weekly; } }

		/// <summary>
		/// Ges or sets whether days are arranged vertically or horizontally.
		/// </summary>
		/// <remarks>
		/// Use this property to specify whether days of a weekly calendar are arranged horizontally or vertically (in columns). 
		/// </remarks>
		[DefaultValue(ArrangeDaysKind.TopToBottom)]
		public ArrangeDaysKind ArrangeDays
		{
			get { return arrangeDays; }
			set { arrangeDays = value; }
		}

		/// <summary>
		/// Gets or sets whether weekend days are included in the print document.
		/// </summary>
		/// <remarks>
		/// Use this property to specify whether the calendar should include weekend days into the print document.
		/// </remarks>
		[DefaultValue(true)]
		public bool PrintWeekends
		{
			get { return printWeekends; }
			set { printWeekends = value; }
		}

		/// <summary>
		/// Gets or sets a time interval used to print a weekly schedule.
		/// </summary>
		/// <remarks>
		/// Use this property to specify what time interval will be displayed in the print document.
		/// </remarks>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeOfDayInterval PrintTime
		{
			get { return printTime; }
			set { printTime = value; }
		}

		bool ShouldSerializePrintTime()
		{
			// PrintTime is serialized as content. It is compared by value with the default style's
			// interval, not by reference.
			return !this.PrintTime.IsEqual(defaultPrintStyle.PrintTime);
		}

		#region implementaton of default & base props

		protected override bool ShouldSerializeDisplayName()
		{
			return DisplayName != defaultPrintStyle.DisplayName;
		}

		#endregion

		/// <summary>
		/// Determines whether the print style specified by the <b>style</b> parameter is equal to the current style.
		/// </summary>
		/// <param name="style">A <b>SchedulerPrintStyle</b> object.</param>
		/// <returns><b>true</b>, if the print styles are equal; otherwise, <b>false</b>.</returns>
		protected internal override bool IsEqual(SchedulerPrintStyle style)
		{
			// Shared settings are compared first. The weekly fields decide the result only once
			// those match.
			if (!base.IsEqual(style))
				return false;
			WeeklyPrintStyle ps = style as WeeklyPrintStyle;
			return (ArrangeDays == ps.ArrangeDays)
					&& (PrintWeekends == ps.PrintWeekends)
					&& (PrintTime.IsEqual(ps.PrintTime));
		}

		/// <summary>
		/// Creates a copy of the current print style.
		/// </summary>
		/// <returns>The copied print style.</returns>
		public override object Clone()
		{
			return Clone(true);
		}
		/// <summary>
		/// Creates a copy of the current print style using the specified argument to indicate whether the copied object should be the base style.
		/// </summary>
		/// <param name="keepBase">A <b>Boolean</b> value indicating whether the copied print style should be the base style.</param>
		/// <returns>The copied print style.</returns>
		public override SchedulerPrintStyle Clone(bool keepBase)
		{
			// A base style's copy stays a base style only when keepBase is true. A custom style
			// always copies as custom. For example, Clone() on a base style gives a base copy, and
			// Clone(false) gives a custom one.
			return Clone(new WeeklyPrintStyle(this.BaseStyle ? keepBase : this.BaseStyle));
		}
		/// <summary>
		/// Clones the specified print style.
		/// </summary>
		/// <param name="newStyle">The <b>WeeklyPrintStyle</b> object to be cloned.</param>
		/// <returns>The newly created clone of the specified print style.</returns>
		protected override SchedulerPrintStyle Clone(SchedulerPrintStyle newStyle)
		{
			WeeklyPrintStyle ps = newStyle as WeeklyPrintStyle;
			// Shared settings are copied onto the new object before the weekly fields are set.
			base.Clone(newStyle);
			ps.ArrangeDays = this.ArrangeDays;
			// The copy gets its interval from Clone, so the two styles do not hold the same
			// PrintTime reference.
			ps.PrintTime = (TimeOfDayInterval)this.PrintTime.Clone();
			ps.PrintWeekends = this.PrintWeekends;
			return newStyle;
		}

		protected override string GetBitmapName()
		{
			// The preview picture depends on both Layout and ArrangeDays. Any other pairing falls
			// through to null.
			if (this.Layout == PageLayout.OnePage && this.ArrangeDays == ArrangeDaysKind.TopToBottom)
				return "weekonepage"; //one page, Top to Bottom
			else if (this.Layout == PageLayout.TwoPage && this.ArrangeDays == ArrangeDaysKind.TopToBottom)
				return "weektwopage";//two pages, Top to Bottom
			else if (this.Layout == PageLayout.OnePage && this.ArrangeDays == ArrangeDaysKind.LeftToRight)
				return "weeklefttorightonepage";//one page, Left to Right
			else if (this.Layout == PageLayout.TwoPage && this.ArrangeDays == ArrangeDaysKind.LeftToRight)
				return "weeklefttorighttwopage";//two pages, Left to Right
			return null;
		}
	}
	#endregion
}
