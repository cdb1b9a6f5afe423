/*
 * Lays out a printed page header made of a block of date text starting at the left of Bounds and,
 * when it fits, a DateNavigator sized for one or two calendars. CalculateDateNavigator creates the
 * navigator inside Bounds and bisects its font size until its height lies between 10% and 25% of
 * the page height. It drops the navigator by setting it to null if no size fits or if even one
 * calendar is too wide. GetTextBounds gives the text the remaining width. CalculateTextInfo fills
 * FirstText and SecondText by span (day, week, anything else as month) and scales both fonts to
 * that area. Bounds must be set before the navigator is created, and CreatePainter returns a
 * HeaderPrintPainter.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Calendar;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler.Printing {
	public class HeaderPrintInfo : ObjectInfoArgsEx { 
		/// <summary>
		/// Fractions of the page height that bound the navigator's height; at a page height of 1000
		/// the allowed band is 100 to 250.
		/// </summary>
		const float headerMinHeight = 0.1f;
		const float headerMaxHeight = 0.25f;
        const float calendarMaxWidth = 0.6666667f;
        const float headerDefaultHeight = 0.175f;

        /// <summary>
        /// Scale applied to the base size 10 for the weekday line in day headers, giving about
        /// 6.18.
        /// </summary>
        const float dayOfWeekFontSizeMultiplier = 0.61803f;
        /// <summary>
        /// Margin applied on every side of the text area, so the text width and height each lose
        /// twice this value.
        /// </summary>
        const int textIndent = 10;
        const int afterHeaderIndent = 10; 

        Rectangle bounds;
        Rectangle firstPageBounds = Rectangle.Empty;
        Rectangle secondPageBounds = Rectangle.Empty;
		string text;
		AppearanceObject appearance;
		DateNavigator dateNavigator;
		HeaderTextInfo firstText, secondText;
        /// <summary>
        /// Font the navigator had when it was created; every resize builds from it, so family,
        /// style, unit and character set stay the same.
        /// </summary>
        Font dateNavigatorFont;

        public HeaderPrintInfo() {
			bounds = Rectangle.Empty;
			text = String.Empty;
			appearance = new AppearanceObject();
			appearance.BorderColor = Color.Black;
			appearance.BackColor = Color.White;
			firstText  = new HeaderTextInfo();
			secondText = new HeaderTextInfo();
		}

		public string Text {
			get { return text; }
			set { text = value; }
		}

		public override Rectangle Bounds {
			get { return bounds; }
			set { bounds = value; }
		}

        public AppearanceObject Appearance { get { return appearance; } }

        /// <summary>
        /// Each access creates a new Pen, which the caller then holds and should dispose.
        /// </summary>
        public Pen BorderPen { get { return new Pen(Appearance.BorderColor); } }

        /// <summary>
        /// Throws NullReferenceException if the navigator was never created or was dropped for lack
        /// of room.
        /// </summary>
        public CalendarCollection Calendars { get { return dateNavigator.Calendars; } }
        
        public DateNavigator DateNavigatorControl { get { return dateNavigator; } }
        
        public HeaderTextInfo FirstText { 
            get { return firstText; } 
            set { firstText = value; }
        }
        public HeaderTextInfo SecondText {
            get { return secondText; }
            set { secondText = value; }
        }

        public Rectangle FirstPageBounds { 
            get { return firstPageBounds; } 
            set { firstPageBounds = value; }
        }

        public Rectangle SecondPageBounds {
            get { return secondPageBounds; }
            set { secondPageBounds = value; }
        }

		/// <summary>
		/// Sets the same font on the control and on its calendar and header appearances, so
		/// CalcBestSize measures with the size being tried.
		/// </summary>
		void SetDateNavigatorFontSize(float fontSize) {
            Font f = new Font(dateNavigatorFont.FontFamily, fontSize, dateNavigatorFont.Style, dateNavigatorFont.Unit, dateNavigatorFont.GdiCharSet);
            
			dateNavigator.Font = f;
            dateNavigator.AppearanceCalendar.Font = f;
            dateNavigator.AppearanceHeader.Font = f;
        }

		/// <summary>
		/// Leaves the navigator at fontSize as a side effect.
		/// </summary>
		int CalcDateNavigatorHeight(float fontSize, Graphics gr) { 
			SetDateNavigatorFontSize(fontSize);
			return dateNavigator.CalcBestSize(gr).Height;
		}

		/// <summary>
		/// Binary search on font size. Starting from the current size, minFont is halved until the
		/// height is at most 10% of the page, and maxFont is doubled until the height is at least
		/// 25%. The midpoint then replaces whichever bound it breaks, until a height lands in the
		/// band. Example at page height 1000, if height scales roughly with size: size 8 gives 300,
		/// halving reaches 2 (about 75), maxFont stays 8, and the midpoint 5 (about 187) is
		/// accepted.
		/// </summary>
		protected virtual void AdjustDateNavigatorHeight(Graphics gr, int pageHeight) { 	
			float minFont = dateNavigator.Font.Size;
			float maxFont = minFont;
			while(CalcDateNavigatorHeight(minFont, gr) > pageHeight * HeaderPrintInfo.headerMinHeight) { 
				minFont = minFont / 2;
				// Repeated halving of a float eventually underflows to zero; then no size is small
				// enough and the navigator is dropped.
				if(minFont == 0) { 
					dateNavigator = null;
					return;
				}
			}

			while(CalcDateNavigatorHeight(maxFont, gr) < pageHeight * HeaderPrintInfo.headerMaxHeight) 
				maxFont = maxFont * 2;
		
			float fontSize;
			int height;
			do { 
				fontSize = (maxFont + minFont) / 2;
				height = CalcDateNavigatorHeight(fontSize, gr);
				if(height < pageHeight * HeaderPrintInfo.headerMinHeight)
					minFont = fontSize;
				if(height > pageHeight * HeaderPrintInfo.headerMaxHeight) 
					maxFont = fontSize;
			} while(height < pageHeight * HeaderPrintInfo.headerMinHeight || height > pageHeight * HeaderPrintInfo.headerMaxHeight);

			// Re-applies the accepted midpoint, which was also the last size measured.
			SetDateNavigatorFontSize(fontSize);
		}

		/// <summary>
		/// Order matters here: ClientSize comes from Bounds, and the font is captured before any
		/// resize so that later sizes derive from it. The control is set to print mode without week
		/// numbers or the today button, and then its handle is created.
		/// </summary>
		protected virtual void CreateDateNavigator(SchedulerControl control) {
			dateNavigator = new DateNavigator();
			dateNavigator.SchedulerControl = control;
			dateNavigator.ClientSize = Bounds.Size;
			dateNavigator.PrintNavigator = true;
			dateNavigatorFont = dateNavigator.Font;

			dateNavigator.ShowWeekNumbers = false; 
            dateNavigator.ShowTodayButton = false;
       		dateNavigator.CreateControl();
		}

		/// <summary>
		/// Re-applies the current size from the captured font and measures; returns true when the
		/// height is within the 10% to 25% band, both ends included.
		/// </summary>
		protected bool IsCorrectDateNavigatorSize(int pageHeight, Graphics gr) { 
    		int calendarHeight = CalcDateNavigatorHeight(dateNavigator.Font.Size, gr);
			return calendarHeight >= pageHeight * HeaderPrintInfo.headerMinHeight && calendarHeight <= pageHeight * HeaderPrintInfo.headerMaxHeight;
		}

		/// <summary>
		/// Example: if one calendar's best width is 200 and maxWidth is 350, two calendars would
		/// need 400, so a single calendar is kept. With maxWidth 450 the navigator becomes 400
		/// wide, and with maxWidth 150 it is dropped.
		/// </summary>
		protected virtual void CalculateDateNavigator(SchedulerControl control, Graphics gr, DateTime startDate, int maxWidth, int pageHeight) { 
    		CreateDateNavigator(control);

			if(!IsCorrectDateNavigatorSize(pageHeight, gr)) 
				AdjustDateNavigatorHeight(gr, pageHeight);			

			// AdjustDateNavigatorHeight may have set the navigator to null.
			if(dateNavigator == null)
				return;

			Size calendarMinSize = dateNavigator.CalcBestSize(gr);
			
			if(calendarMinSize.Width > maxWidth) { 
				dateNavigator = null;
				return;
			}
			
			if(calendarMinSize.Width * 2 > maxWidth) { 
				dateNavigator.Size = calendarMinSize;
				dateNavigator.DateTime = startDate;
				return;
			}

			dateNavigator.Size = new Size(calendarMinSize.Width * 2, calendarMinSize.Height);
			dateNavigator.DateTime = startDate;
		}

		/// <summary>
		/// If the page is narrower than Bounds, the page width is used as it is; otherwise the
		/// width is Bounds width minus the navigator width when a navigator exists. Example: Bounds
		/// 800 wide, navigator 300, page 1000 gives 500, so the area is 480 wide, starts 10 in from
		/// the corner and is headerHeight minus 20 high.
		/// </summary>
		protected Rectangle GetTextBounds(int pageWidth, int headerHeight) { 
			int textMaxWidth;
			if(dateNavigator == null)
				textMaxWidth = (pageWidth < Bounds.Width) ? pageWidth : Bounds.Width;
			else 
				textMaxWidth = (pageWidth < Bounds.Width) ? pageWidth : Bounds.Width - dateNavigator.Size.Width;
			return new Rectangle(Bounds.Left + HeaderPrintInfo.textIndent, Bounds.Top + HeaderPrintInfo.textIndent, textMaxWidth - 2 * HeaderPrintInfo.textIndent, headerHeight - 2 * HeaderPrintInfo.textIndent);
		}

		/// <summary>
		/// Patterns come from a new DateTimeFormatInfo, which holds invariant-culture patterns
		/// rather than the current culture's. The first line is the long date without the weekday;
		/// the second is the weekday name alone at the smaller size.
		/// </summary>
		protected virtual void BuildDayText(DateTime startDate) { 
			DateTimeFormatInfo format = new DateTimeFormatInfo();
			string dateFormat = DateTimeFormatHelper.StripDayOfWeek(format.LongDatePattern);
			FirstText.Text = SysDate.ToString(dateFormat, startDate);
			SecondText.Text = SysDate.ToString("dddd", startDate);
            SecondText.SetFontSize(10 * HeaderPrintInfo.dayOfWeekFontSizeMultiplier);
		}

		/// <summary>
		/// Shows a seven-day range: the start date followed by " -", then the date six days later,
		/// both without weekday or year.
		/// </summary>
		protected virtual void BuildWeekText(DateTime startDate) { 
			DateTimeFormatInfo format = new DateTimeFormatInfo();
			string dateFormat = DateTimeFormatHelper.StripDayOfWeek(format.LongDatePattern);
            dateFormat = DateTimeFormatHelper.StripYear(dateFormat);

			FirstText.Text = SysDate.ToString(dateFormat, startDate) + " -";
			SecondText.Text = SysDate.ToString(dateFormat, startDate.AddDays(6));
		}

		/// <summary>
		/// The weekday and day are stripped from the long date; the second line is left empty.
		/// </summary>
		protected virtual void BuildMonthText(DateTime startDate) { 
			DateTimeFormatInfo format = new DateTimeFormatInfo();
            string dateFormat = DateTimeFormatHelper.StripDayOfWeek(format.LongDatePattern);
            dateFormat = DateTimeFormatHelper.StripDay(dateFormat);
			FirstText.Text = SysDate.ToString(dateFormat, startDate);
			SecondText.Text = String.Empty;
		}

		/// <summary>
		/// Both fonts are reset to 10 first because CalculateTextInfo multiplies the current size,
		/// and without the reset repeated calls would compound. The span is compared exactly, so
		/// only DaySpan and WeekSpan get their own text.
		/// </summary>
		protected virtual void BuildText(DateTime startDate, TimeSpan timeSpan) {
			FirstText.SetFontSize(10);
			SecondText.SetFontSize(10);
            if (timeSpan == DateTimeHelper.DaySpan) {
                BuildDayText(startDate);
                return;
            }
            if (timeSpan == DateTimeHelper.WeekSpan) { 
                BuildWeekText(startDate);
                return;
            }
            BuildMonthText(startDate);
		}

        /// <summary>
        /// Scales both lines by one factor, so the wider line fits the width and the two lines
        /// together fit the height, then stacks them and shrinks textBounds to the result. Example:
        /// a 480x100 area with lines measuring 200x20 and 150x15 gives factors 2.4 and about 2.86,
        /// so 2.4 is used.
        /// </summary>
        protected virtual void CalculateTextInfo(DateTime startDate, TimeSpan timeSpan, Graphics gr, ref Rectangle textBounds) {
			BuildText(startDate, timeSpan);
			SizeF firstTextSize = firstText.CalcTextSize(gr);
			SizeF secondTextSize = secondText.CalcTextSize(gr);
			// An int divided by a float, so the division is done in floating point.
			float firstCoef = textBounds.Width / Math.Max(firstTextSize.Width, secondTextSize.Width);
			float secondCoef = textBounds.Height / (firstTextSize.Height + secondTextSize.Height);
			float coef = Math.Min(firstCoef, secondCoef);
			
			firstText.MultipleFontSize(coef);
			secondText.MultipleFontSize(coef);

			firstTextSize = firstText.CalcTextSize(gr);
			secondTextSize = secondText.CalcTextSize(gr);
			// The +1 covers the fraction lost when the measured float size is truncated.
			firstText.Bounds  = new Rectangle(textBounds.Left, textBounds.Top, (int)firstTextSize.Width + 1, (int)firstTextSize.Height + 1); 
			secondText.Bounds = new Rectangle(textBounds.Left, firstText.Bounds.Bottom, (int)secondTextSize.Width + 1, (int)secondTextSize.Height + 1);

			// textBounds is passed by ref, so the caller gets back the area the text actually
			// uses.
			textBounds.Width = Math.Max(firstText.Bounds.Width, secondText.Bounds.Width);
			textBounds.Height = firstText.Bounds.Height + secondText.Bounds.Height;
		}

        /// <summary>
        /// A day span returns the date unchanged. A week or month span returns the date part of the
        /// start of the first interval in a week collection (weeks starting Monday) or a month
        /// collection after a zero-length interval at date is added. Duration() lets negative spans
        /// match too.
        /// </summary>
        protected DateTime CorrectDate(DateTime date, TimeSpan timeSpan) {
            if (timeSpan.Duration() == DateTimeHelper.DaySpan)
                return date;

            TimeIntervalCollection intervals;
            if (timeSpan.Duration() == DateTimeHelper.WeekSpan) { 
                intervals = new WeekIntervalCollection();
                ((WeekIntervalCollection)intervals).FirstDayOfWeek = DayOfWeek.Monday;
            } 
			else 
				intervals = new MonthIntervalCollection(); 

            intervals.Add(new TimeInterval(date, date));
            DateTime start = intervals[0].Start.Date;
            intervals.Clear();
            return start;
        }
		
		public override ObjectPainter CreatePainter(SchedulerPrinter printer) {
			return new HeaderPrintPainter();
		}

	}
}
