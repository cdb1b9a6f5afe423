using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Drawing.Design;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	///  Represents the Janus TimeLine
	/// </summary>
	public partial class TimeLine : ScrollableBase, JNSAB, JNSAL, JNSAD, JNSAM, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl, IJanusFieldOwner, ITextBoxOwner
	{
		#region Form Methods
		/// <summary>
		/// Called when the user scrolls.
		/// </summary>
		protected override void OnScrollBarScroll(int scrollCode)
		{
			try
			{
				// While aa() is false, only the current scroll positions are recorded and nothing
				// is repainted. Codes 7, 8 and 12 record the horizontal position in thumbPosition; all others
				// record the first visible row.
				if (!aa())
				{
					switch (scrollCode)
					{
						case 7:
						case 8:
						case 12:
							base.m().f(thumbPosition);
							break;
						default:
							int firstRow = 0;
							if (firstVisibleHeader != null) firstRow = firstVisibleHeader.b();
                            
							base.n().f(firstRow);
							break;
					}
					return;
				}

				// Codes above 6 are horizontal notifications. Only 7 acts here; the date itself is
				// moved in OnHorizontalScroll.
				if (scrollCode > 6)
				{
					switch(scrollCode)
					{
						case 8: 
							break; // not used
						case 7:
							
							// When the thumb sits on either end of its range, the range is pushed
							// out by d() past that end, so the user can keep dragging and the
							// timeline has no fixed start or end.
							if (base.m().h() == base.m().e()) 
							{
								
								base.m().xh = base.m().e() + base.m().d();
								base.m().o();
							}
							
							if (base.m().h() == base.m().n()) 
							{ 
								
								base.m().xh = base.m().n() - base.m().d();
								base.m().o();
							}
							// thumbPosition stores the thumb position that OnHorizontalScroll measures the
							// next ThumbTrack delta from.
							thumbPosition = base.m().h(); 
							break; 
					}
					return;
				}

				// The pixel shift must be computed from the previous first row before firstVisibleHeader is
				// replaced below. Moving down from row 4 to row 6 with rowHeight = 21 gives (4 - 6) * 20
				// = -40, so everything drawn moves up 40 pixels.
				int dRow = (firstVisibleHeader.b() - base.n().h()) * (rowHeight - 1);
				firstVisibleHeader = (TimescaleRowHeader)rowHeaders[base.n().h()];

				if (editor != null)
				{ // reposition the current textbox.
					// The editor is hidden, not clipped, once its shifted top leaves the band
					// between the header height and the client bottom. It is still moved, so it
					// reappears in the right place when scrolled back.
					if (editor.Top + dRow > ClientRectangle.Bottom || editor.Top + dRow < base.h()) 
					{
						editor.Visible = false;
						editor.Top += dRow;
					}
					else
					{
						editor.Top += dRow;
						editor.Visible = true;
					}
				}
				if (visibleItems != null)
				{ // reposition the current items.
					// Cached item bounds are shifted in place rather than recomputed, so hit
					// testing stays in step until the next full layout.
					foreach (TimeLineItem item in visibleItems)
						item.bounds.Y += dRow;
										
				}
				Invalidate();
			}
			catch (Exception exc)
			{ MessageBox.Show(exc.ToString()); }
		}

		/// <summary>
		/// Scrolls to the next item that starts at or after the first visible date.
		/// </summary>
		protected internal override void OnScrollFindNext(EventArgs e)
		{
			TimeLineGroupRow row = null;
			// The search runs from the last entry back and keeps the last group row seen. It stops
			// early at one whose group chain ends at the top level.
			for (int i = abi.Count - 1; i >= 0; i--)
				if (abi[i].GroupRow != null)
				{
					row = abi[i].GroupRow;
					if (row.a().a().a().a() == null) break;
				}

			TimeLineRowCollection parentRows = null;
			TimeLineRow parentRow = null;
			TimeLineRow item = null;
			if (row != null)
				if (row.a().a().a().a() == null)
					parentRows = row.a().a().a();
				else
				{
					parentRow = row.a().a();
					parentRows = itemRows;
				}
			else
			{
				parentRow = rootRow;
				parentRows = itemRows;
			}            
			if (parentRows != null)
			{
				// Rows of one parent are contiguous in itemRows. Once a match is found, leaving that
				// parent's block, or any further row when there is no parent filter, ends the
				// search. This depends on that ordering.
				foreach (TimeLineRow tlr in parentRows)
				{
					bool ok = true;
					if (parentRow != null)
					{
						if (tlr.a(parentRow))
							ok = true;
						else
						{
							if (item != null) break;
							ok = false;
						}
					}
					else if (item != null)
						break;
					// The earliest item starting at or after acg wins. Equal start times keep the
					// first one enumerated.
					if (ok && acg <= tlr.a().StartTime)
						if (item == null || item.a().StartTime > tlr.a().StartTime)
							item = tlr;
				}
				if (item != null) EnsureVisible(item.a());
			}
		}
		private void SelectPreviousItemInRow(TimescaleRowHeader tlgr, DateTime date, int hashCode, int rank)
		{
			TimeLineRowCollection parentRows = null;
			TimeLineRow parentRow = null;
			TimeLineRow item = null;
			if (tlgr != null)
				if (tlgr.a().a().a() == null)
					parentRows = tlgr.a().a();
				else
				{
					parentRow = tlgr.a();
					parentRows = itemRows;
				}
			else
			{
				parentRows = itemRows;
			}
            
			if (parentRows != null)
			{
				for (int i = parentRows.Count - 1; i >= 0; i--)
				{
					bool ok = true;
					TimeLineRow tlr = parentRows.c(i);
					if (parentRow != null)
					{
						if (tlr.a(parentRow))
							ok = true;
						else
						{
							if (item != null) break;
							ok = false;
						}
					}
					else if (item != null)
						break;
					if (ok)
					{
						TimeLineItem parent = tlr.a();
						if (date >= parent.StartTime)
							if (!(date == parent.StartTime) || (parent.hashCode != hashCode && parent.d() < rank))
								if (item == null || item.a().StartTime < parent.StartTime)
									item = tlr;
					}
				}
				if (item != null)
				{
					focusedItem = item.a();
					q(focusedItem);
					ScrollRowIntoView(item);
					this.Update();
					focusedColumn = GetColumnAt((int)focusedItem.bounds.Location.X, (int)focusedItem.bounds.Location.Y);
				}
				else
				{
					focusedItem = null;
					focusedColumn = g();
					// With nothing found, focus moves to the row returned by g(), which may be
					// null.
					if (focusedColumn != null)
					{
						this.b(focusedColumn);
						ScrollRowIntoView(focusedColumn.a());
					}
				}
			}
		}
		private void SelectNextItemInRow(TimescaleRowHeader tlgr, DateTime date, int hashCode, int rank)
		{
			TimeLineRowCollection parentRows = null;
			TimeLineRow parentRow = null;
			TimeLineRow item = null;
			if (tlgr != null)
				if (tlgr.a().a().a() == null)
					parentRows = tlgr.a().a();
				else
				{
					parentRow = tlgr.a();
					parentRows = itemRows;
				}
			else
			{
				parentRow = rootRow;
				parentRows = itemRows;
			}

			if (parentRows != null)
			{
				foreach (TimeLineRow tlr in parentRows)
				{
					bool ok = true;
					if (parentRow != null)
					{
						if (tlr.a(parentRow))
							ok = true;
						else
						{
							if (item != null) break;
							ok = false;
						}
					}
					else if (item != null)
						break;
					if (ok)
					{
						TimeLineItem parent = tlr.a();
						if (date <= parent.StartTime)
							if (!(date == parent.StartTime) || (parent.hashCode != hashCode && parent.d() > rank))
								if (item == null || item.a().StartTime > parent.StartTime)
									item = tlr;
					}
				}
				if (item != null)
				{
					focusedItem = item.a();
					q(focusedItem);
					EnsureVisible(focusedItem);
					this.Update();
					focusedColumn = GetColumnAt((int)focusedItem.bounds.Location.X, (int)focusedItem.bounds.Location.Y);
				}
				else
				{
					// A hashCode of -1 means there is no real current item, so failing forward
					// falls back to the nearest item before the date.
					if (hashCode == -1)
					{
						SelectPreviousItemInRow(tlgr, date, hashCode, rank);
						return;
					}
					focusedItem = null;
					focusedColumn = g();
					if (focusedColumn != null) 
					{
						this.b(focusedColumn);
						ScrollRowIntoView(focusedColumn.a());
					}
				}
			}
		}
		/// <summary>
		/// Scrolls the specified item into view. 
		/// </summary>
		public void EnsureVisible(TimeLineItem item)
		{
			aa();
			if (item == null) return;

			// The row tree is built on demand, as in OnPaint, so EnsureVisible works before the
			// first paint.
			if (rootRow == null)
			{ BuildRows(); rowsInvalid = false; }
			TimeLineRow tlr = FindItemRow(rootRow.a(), item);
			if (tlr != null) ScrollRowIntoView(tlr);
		}

		/// <summary>
		/// Recursively locates a TimeLineRow by its corresponding TimeLineItem.
		/// </summary>
		private TimeLineRow FindItemRow(TimeLineRowCollection rows, TimeLineItem item)
		{
			foreach (TimeLineRow tlr in rows)
			{
				// Group rows are searched depth first. The first matching leaf found is returned.
				if (tlr.a() != null)
				{ // row is a group
					TimeLineRow found = FindItemRow(tlr.a(), item);
					if (found == null) continue;
					return found;
				}
				else if ((object)tlr.a() == (object)item) 
					return tlr;
			}
			return null;
		}
		private void ScrollRowIntoView(TimeLineRow row)
		{
			if (row.a() == null) return; // no need going any further, the row has no group

			bool flag = false;
			// Every collapsed ancestor group is expanded so the row can be shown. Layout is
			// rebuilt and repainted only if something actually changed.
			for (TimeLineRow x = row.a(); x != null; x = x.a())
				if (!x.a()) { x.a(true); flag = true; }

			if (flag) { r(); F(); this.Invalidate(); }

			// This scrolls vertically as little as possible. With first row 5, d() = 10 and target
			// row 20, 15 < 21, so the first row becomes 11. A target above the view becomes the
			// first row.
			int rowIndex = row.a().b() + row.a().d();
			if (base.n().h() + base.n().d() < rowIndex + 1) base.n().e(rowIndex + 1 - base.n().d());
			else if (base.n().h() > rowIndex) base.n().e(rowIndex);

			int sec = 0;
			if (row.a().a() > 0)
				sec = (int)((float)(groupIndent * row.a().a()) / (float)cellWidth * secondsPerCell) + 1;
			
			DateTime startTime = row.a().StartTime;
			GetScrollableRectangle(ClientRectangle.Left);
			// An item with no start time scrolls to abv instead of to DateTime.MinValue.
			if (startTime > DateTime.MinValue) this.FirstDate = startTime.AddSeconds(-sec);
			else this.FirstDate = abv;

            
			o(row.a());
		}

		/// <summary>
		/// Scrolls to the previous item that starts before the first visible date.
		/// </summary>
		protected internal override void OnScrollFindPrevious(EventArgs e)
		{
			TimeLineGroupRow row = null;
			for (int i = abi.Count - 1; i >= 0; i--)
				if (abi[i].GroupRow != null)
				{
					row = abi[i].GroupRow;
					if (row.a().a().a().a() == null) break;
				}

			TimeLineRowCollection parentRows = null;
			TimeLineRow parentRow = null;
			TimeLineRow item = null;
			if (row != null)
				if (row.a().a().a().a() == null)
					parentRows = row.a().a().a();
				else
				{
					parentRow = row.a().a();
					parentRows = itemRows;
				}
			else 
			{
				parentRows = itemRows;
			}
            
			if (parentRows != null)
			{
				for (int i = parentRows.Count - 1; i >= 0; i--)
				{
                    
					bool ok = true;
					TimeLineRow tlr = parentRows.c(i);
					if (parentRow != null)
					{
						if (tlr.a(parentRow))
							ok = true;
						else
						{
							if (item != null) break;
							ok = false;
						}
					}
					else if (item != null)
						break;
					if (ok)
					{
                        
						// Only items starting strictly before the first visible date qualify. The
						// latest of them wins.
						if (firstDate > tlr.a().StartTime)
							if (item == null || item.a().StartTime < tlr.a().StartTime)
								item = tlr;
					}
				}
				if (item != null) ScrollRowIntoView(item);
			}
		}
		#endregion

		#region UI
		/// <summary>
		/// Determine what to do when the user clicks the left or right buttons on the horizontal ScrollBar.
		/// </summary>
		protected internal override void OnHorizontalScroll(ScrollEventType eventType)
		{
			int cells = 0;
			int units = 0;
			switch (eventType)
			{
				case ScrollEventType.SmallDecrement:
					cells = -1;
					units = cellWidth;
					break;
				case ScrollEventType.SmallIncrement:
					cells = 1;
					units = cellWidth;
					break;
				case ScrollEventType.LargeDecrement:
					// A page is as many cells as fit in d(). For example, d() = 100 and f() = 20
					// page by 5 cells.
					cells = -base.m().d() / base.m().f(); 
					units = cellWidth;
					break;
				case ScrollEventType.LargeIncrement:
					cells = base.m().d() / base.m().f();
					units = cellWidth;
					break;
				// ThumbPosition and EndScroll leave cells at 0, so FirstDate is set to its current
				// value.
				case ScrollEventType.ThumbPosition:
					units = cellWidth;
					break;
				case ScrollEventType.EndScroll:
					units = cellWidth;
					break;
				case ScrollEventType.ThumbTrack:
					// While dragging, the move is the thumb distance since the last stored
					// position. units = 8 instead of cellWidth usually sends the step down the fractional
					// paths below. With cellWidth = 10 and 3 cells of drag on a month scale, that is 3 *
					// 0.8 = 2.4 months, times 31 days in a 31-day month, about 74 days per
					// BottomTier.Count.
					cells = base.m().h() - thumbPosition;
					units = 8;
					break;
			}
			if (BottomTier.Interval == TimeLineInterval.Year)
			{ // intervals are years
				// Whole cells move by calendar years, so leap years and month lengths are
				// honoured. Only fractional drags are turned into days.
				if (units % cellWidth == 0)
				{ this.FirstDate = firstDate.AddYears(cells * units / cellWidth * BottomTier.Count);}
				else
				{
					float interval = cells * ((float)units / (float)cellWidth);
					interval *= DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInYear(firstDate.Year);
					// thumbPosition is updated only on the fractional paths, so the next ThumbTrack delta
					// counts from here.
					thumbPosition = base.m().h();
					this.FirstDate = firstDate.AddDays(interval * BottomTier.Count);
				}
			}
            
			else if (BottomTier.Interval == TimeLineInterval.Month)
			{ // intervals are months
				if (units % cellWidth == 0)
				{ this.FirstDate = firstDate.AddMonths(cells * units / cellWidth * BottomTier.Count);}
				else
				{ // scroll into approximate month
					float interval = cells * ((float)units / (float)cellWidth);
					interval *= DateTime.DaysInMonth(firstDate.Year, firstDate.Month);
					thumbPosition = base.m().h();
					this.FirstDate = firstDate.AddDays(interval * BottomTier.Count);
				}					
			}
			else
			{ // date interval is calculated as actual hours/minutes/seconds
				// Finer intervals use fixed seconds per cell. With cells = 2, units = cellWidth and secondsPerCell =
				// 3600, the date moves 7200 seconds.
				float ElapsedSeconds = cells * ((float)units / (float)cellWidth * secondsPerCell);
				thumbPosition = base.m().h();
				this.FirstDate = firstDate.AddSeconds(ElapsedSeconds);
			}
		}
        
		internal bool IsThemed
		{
			get { return themed; }
			set
			{ 
				if (themed != value)
				{ 
					themed = value;
					this.Invalidate();
					base.i();
				}
			}
		}

		/// <summary>
		/// Suppresses background painting; the whole client area is painted in OnPaint.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs e)
		{ }

		/// <summary>
		/// Returns the Pen object to use painting the border.
		/// </summary>
		internal Pen GetBorderPen()
		{
			if (this.IsVisualStyle(ThemedArea.Border))
			{
				if (themePainter == null)
					themePainter = new ThemePainter(ys.Images[0], ys.Images[1], SystemColors.ControlText);
				return themePainter.GetPen(this.GetVisualStyle(ThemedArea.Border));
			}
			return new Pen(SystemColors.ControlDarkDark);
		}
        
		/// <summary>
		/// Paints the control client area .
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			try {
            
				// Theming is decided on every paint, so a change of visual style takes effect on
				// the next repaint.
				if (ThemedAreas != ThemedAreas.None && JNSV.a(VisualStyle == VisualStyle.Office2003))
				{
					IsThemed = true;
				
				if (themePainter == null)
					themePainter = new ThemePainter(ys.Images[0], ys.Images[1], SystemColors.ControlText);

				}
				else
					IsThemed = false;

				// Deferred work runs in a fixed order before drawing: timescale validation, row
				// building (BuildRows), then the later rebuild steps. Each flag is cleared by its own step
				// so it runs once.
				if (timescaleInvalid)
				{
				
					if (!ack)
						ResumeTimescaleValidation();
					this.b(e.Graphics);
				}
				if (rowsInvalid)
				{
					BuildRows();
					rowsInvalid = false;
				}
				if (aci)
					J();
				if (aan)
				{
					q();
					aan = false;
				}
				if (ach)
				{
					c(e.Graphics);
				}

				Graphics go = e.Graphics;

				this.a(go, ClientRectangle, BackgroundImage, e.ClipRectangle, firstDate, cellWidth, (int)timeAreaLeft);

				StringFormat builder = new StringFormat();
				builder.FormatFlags |= StringFormatFlags.NoWrap;
				builder.FormatFlags |= StringFormatFlags.FitBlackBox;
				builder.LineAlignment = StringAlignment.Center;
                builder.Trimming = StringTrimming.EllipsisCharacter;

				Rectangle rect = ClientRectangle;
				rect.Height = base.h() + 1;

                if (GridLines != GridLines.None)
                {
                    this.DrawGridLines(go, ClientRectangle);
                }

				this.DrawRowsItems(go, e.ClipRectangle, builder);

                
				// The original clip is kept so tiers and the area past the group columns can each
				// be clipped, then restored before the border is drawn.
				Region nowClip = go.Clip;
				Region clip = new Region(new Rectangle(rect.Left, rect.Top, rect.Width, rect.Height + 1));
				go.Clip = clip;

				// draw the TimescaleTiers
				if (TimescaleTiers == TimescaleTiers.ThreeTiers)
					this.a(go, TopTier, firstDate, TopTier.a(), e.ClipRectangle, ThemedArea.UpperTierScale, true);

				if (TimescaleTiers != TimescaleTiers.OneTiers)
				{
					this.a(go, MiddleTier, firstDate, MiddleTier.a(), e.ClipRectangle, ThemedArea.UpperTierScale, timescaleTiers == TimescaleTiers.TwoTiers);
					if (TimescaleTiers == TimescaleTiers.ThreeTiers)
						go.DrawLine(SystemPens.ControlLightLight, MiddleTier.a().Left, MiddleTier.a().Top, MiddleTier.a().Right, MiddleTier.a().Top);
				}
				this.a(go, firstDate, BottomTier.a(), timeAreaLeft, cellWidth, e.ClipRectangle, BottomTier.b());

				clip.Dispose();
				clip = null;

				// Drawing starts past the group indent columns. With 3 groups, groupIndent = 20 and Left =
				// 0, dx = 2 * 20 + 1 = 41, plus RowHeaderWidth when the last group is shown as a
				// row header.
				int dx = (groups.Count - 1) * groupIndent + rect.Left + 1;
				if (ShowLastGroupAsRowHeader && groups.Count > 0 )
					dx += RowHeaderWidth;
				clip = new Region(new Rectangle( dx , base.h() + rect.Top + 1, ClientRectangle.Width - dx, ClientRectangle.Height - base.h()));
				go.Clip = clip;

				// draw things that are outside the column boundaries
                
				this.DrawScaleLines(go, builder, e.ClipRectangle);

				clip.Dispose();
				clip = null;
				go.Clip = nowClip;

				builder.Dispose();
				builder = null;

				base.a(go, base.a(), themePainter, base.j());
				// Pens and brushes are rebuilt on each paint and freed here, so nothing cached
				// survives between paints.
				ReleaseGraphicsResources(); // free GDI+ objects
				base.OnPaint(e);
			}
			catch (Exception exc)
			{
				MessageBox.Show(exc.ToString());
			}
		}

		private void ReleaseGraphicsResources()
		{ 
			if (themePainter != null) { themePainter.apr(); themePainter = null; }
			if (expandedArrow != null) { expandedArrow.Dispose(); expandedArrow = null; }
			if (aeu != null) { aeu.Dispose(); aeu = null; }
			if (collapsedArrow != null) { collapsedArrow.Dispose(); collapsedArrow = null; }
			if (aev != null) { aev.Dispose(); aev = null; }
            
			hq.m();
		}
		#endregion
		#region Layout

		protected override void OnClientResize()
		{ O(); }
		#endregion

		#region Grouping


		/// <summary>
		/// Retrieves a TimeLineGroup object from its location on the control.
		/// </summary>
		public TimeLineGroupRow GetGroupRowAt()
		{ // pt is location of the mouse relative to the control.
			Point pt = PointToClient(Cursor.Position);
			return GetGroupRowAt(pt);
		}

		/// <summary>
		/// Retrieves a TimeLineGroup object from its location on the control.
		/// </summary>
		public TimeLineGroupRow GetGroupRowAt(Point pt)
		{ // pt must be Relative to the control
			return GetGroupRowAt(pt.X, pt.Y);
		}

		/// <summary>
		/// Retrieves a TimeLineGroup object from its location on the control.
		/// </summary>
		public TimeLineGroupRow GetGroupRowAt(int x, int y)
		{
			try {
				TimescaleRowHeader c = GetColumnAt(x, y); // retrieve column object at passed location relative to the control
				// For a non-group row, parents are walked upward until a group row is found. Any
				// exception yields null instead of propagating.
				if (c != null && c.a() != RowType.None)
					if (c.a() == RowType.Group)
						return this.a(c.a().b(), c.c(), c.a()); // get group row.
					else
					{ // assume we might have clicked a TimeLineItem in a child column
						c = c.a();
						while (c != null)
						{
							if (c.a() == RowType.Group) 
								return this.a(c.a().b(), c.c(), c.a());
							c = c.a();
						}
					}
				return null;
			}
			catch { return null; }
		}
		#endregion

		#region HitTesting

		// returns the column object which exists at the specified point, otherwise
		// returns null.
		private TimescaleRowHeader GetColumnAt(Point pt)
		{ return GetColumnAt(pt.X, pt.Y); }

		private TimescaleRowHeader GetColumnAt(int x, int y)
		{
			if (rowHeaders != null)
				foreach (TimescaleRowHeader c in rowHeaders)
				{
					if (c.a().Contains(x, y))
						return c;
				}
			return null;
		}

		private TimescaleRowHeader GetColumnByIndex(int index)
		{
			foreach (TimescaleRowHeader c in rowHeaders)
				if (c.b() == index)
					return c;
			return null;
		}

		/// <summary>
		/// Provides information about the object over which the mouse is hovering.
		/// </summary>
		public TimeLineArea HitTest()
		{
			Point pt = Cursor.Position;
			pt = PointToClient(pt);
			return HitTest(pt.X, pt.Y);			
		}

		/// <summary>
		/// Provides information about the object over which the mouse is hovering.
		/// </summary>
		public TimeLineArea HitTest(Point pt)
		{ // x & y are relative to the control
			return HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Provides information about the object over which the mouse is hovering.
		/// </summary>
		public TimeLineArea HitTest(int x, int y)
		{ // x & y are relative to the control
			if (ClientRectangle.Contains(x,y))
			{
				// hit test the tiers
				if (MiddleTier.a().Contains(x, y)) 
					return TimeLineArea.MiddleTier;
				else if (BottomTier.a().Contains(x, y)) 
					return TimeLineArea.BottomTier;
				else if (TopTier.a().Contains(x, y)) 
					return TimeLineArea.TopTier;
				
				// hit test an item
				else if (GetItemAt(x, y) != null) 
					return TimeLineArea.TimeLineItem;

				
				// hit test rows
				if (rowHeaders != null)
				{
					foreach (TimescaleRowHeader c in rowHeaders)
					{
						if (c.a().Contains(x, y))
						{
							if (c.a() == RowType.Group)
							{
								if (c.c().Contains(x, y))
									return TimeLineArea.ExpandBox;
								else
									return TimeLineArea.GroupRow;
							}
							else if (c.a() != null)
							{
								if (c.c().Contains(x, y))
									return TimeLineArea.ExpandBox;
							
								// The row header starts after c() indent columns of groupIndent pixels.
								// Both edges are exclusive.
								int j = ClientRectangle.Left + groupIndent * c.c();
								if (x > j && x < j + RowHeaderWidth)
									return TimeLineArea.RowHeader;
							}
							return TimeLineArea.Background;
						}
					}
				}
			
				// otherwise the point is over the group indent
				return TimeLineArea.GroupIndent;
			}
			return TimeLineArea.None;
		}
		#endregion

		#region Control Navigation
		/// <summary>
		/// Sets the CurrentItem to the TimeLineItem with the earliest StartTime.
		/// </summary>
		public void MoveFirst()
		{
			DateTime earliest = DateTime.MaxValue;
			TimeLineItem found = null;
			// Strict < keeps the first item enumerated among equal earliest times. An empty
			// collection leaves CurrentItem unchanged.
			foreach (TimeLineItem item in items)
				if (item.StartTime < earliest) { earliest = item.StartTime; found = item; }
			this.b(FocusZone.Items);
			if (found != null) CurrentItem = found;
		}

		/// <summary>
		/// Sets the CurrentItem to the TimeLineItem with the latest StartTime.
		/// </summary>
		public void MoveLast()
		{
			DateTime latest = DateTime.MinValue;
			TimeLineItem found = null;

			foreach (TimeLineItem item in items)
				if (item.StartTime > latest) { latest = item.StartTime; found = item; }
			this.b(FocusZone.Items);
			if (found != null) CurrentItem = found;
		}

		/// <summary>
		/// Sets the CurrentItem to the previous TimeLineItem.
		/// </summary>
		public void MovePrevious()
		{
			if (CurrentItem != null)
				MovePrevious(CurrentItem);
		}

		/// <summary>
		/// Sets the CurrentItem to the previous TimeLineItem.
		/// </summary>
		public void MovePrevious(TimeLineItem item)
		{
			if (item == null) throw new ArgumentNullException();
            
			DateTime fromDate = item.StartTime;
			DateTime closestDate = DateTime.MinValue;
			int rank = item.d();
			TimeLineItem found = null;
            
			DateTime itemDate;
			foreach (TimeLineItem currItem in items)
			{
				itemDate = currItem.StartTime;
				// >= here lets later items enumerated at the same date replace earlier ones. Ties
				// on fromDate itself need a lower rank.
				if (itemDate <= fromDate && itemDate >= closestDate)
					if (!(itemDate == fromDate) || (!item.Equals(currItem) && currItem.d() < rank))
					{
						closestDate = itemDate;
						found = currItem;
					}
			}
			this.b(FocusZone.Items);
			if (found != null) CurrentItem = found;
		}

		/// <summary>
		/// Sets the CurrentItem to the previous TimeLineItem.
		/// </summary>
		public void MovePrevious(TimeLineItem item, bool sameGroup)
		{ // move to the closest item in the same row and not to just closest by date
			if (item == null) throw new ArgumentNullException();
			// sameGroup = false is honoured only when grouping is active. Without groups, the
			// same-row search is always used.
			if (sameGroup == false && groups.Count > 0) { MovePrevious(item); return; }
			if (groups.Count == 0)
				SelectPreviousItemInRow((TimescaleRowHeader)rowHeaders[item.d()], item.StartTime, item.hashCode, item.d());
			else
				foreach (TimescaleRowHeader c in rowHeaders)
				{
					if (c.a() == RowType.Group && c.c() == item.a() && c.b() == item.b() - 1)
						SelectPreviousItemInRow(c, item.StartTime, item.hashCode, item.d());
				}
			this.b(FocusZone.Items);
			if (focusedItem != null)
			{
				EnsureVisible(focusedItem);
				q(focusedItem);
			}
		}

		/// <summary>
		/// Sets the CurrentItem to the next TimeLineItem.
		/// </summary>
		public void MoveNext()
		{
			if (CurrentItem != null)
				MoveNext(CurrentItem);
		}

		/// <summary>
		/// Sets the CurrentItem to the next TimeLineItem.
		/// </summary>
		public void MoveNext(TimeLineItem item)
		{
			if (item == null) throw new ArgumentNullException();

			DateTime fromDate = item.StartTime;
			DateTime closestDate = DateTime.MaxValue;
			TimeLineItem found = null;

			DateTime itemDate;
			foreach (TimeLineItem currItem in items)
			{
				itemDate = currItem.StartTime;
				// Strict < keeps the first item enumerated at the closest date. Items at
				// DateTime.MaxValue are never chosen.
				if (itemDate >= fromDate && itemDate < closestDate)
					if (!(itemDate == fromDate) || (!item.Equals(currItem) && currItem.d() > item.d()))
					{
						closestDate = itemDate;
						found = currItem;
					}
			}
			this.b(FocusZone.Items);
			if (found != null) CurrentItem = found;
		}

		/// <summary>
		/// Sets the CurrentItem to the next TimeLineItem.
		/// </summary>
		public void MoveNext(TimeLineItem item, bool sameGroup)
		{ // move to the closest item in the same row and not to just closest by date
			if (item == null) throw new ArgumentNullException();
			if (sameGroup == false && groups.Count > 0) { MoveNext(item); return; }
			if (groups.Count == 0)
				SelectNextItemInRow((TimescaleRowHeader)rowHeaders[item.d()], item.StartTime, item.hashCode, item.d());
			else
				foreach (TimescaleRowHeader c in rowHeaders)
				{
					if (c.a() == RowType.Group && c.c() == item.a() && c.b() == item.b() - 1)
						SelectNextItemInRow(c, item.StartTime, item.hashCode, item.d());
				}
			this.b(FocusZone.Items);
			if (focusedItem != null)
			{
				EnsureVisible(focusedItem);
				q(focusedItem);
			}
		}

		/// <summary>
		/// Returns the next item in the same row from the passed item.
		/// </summary>
		public TimeLineItem GetNextItem(TimeLineItem item)
		{
			if (groups.Count == 0)
			{
				SelectNextItemInRow((TimescaleRowHeader)rowHeaders[item.d()], item.StartTime, item.hashCode, item.d());
				return focusedItem;
			}
			foreach (TimescaleRowHeader c in rowHeaders)
			{
				if (c.a() == RowType.Group && c.c() == item.a() && c.b() == item.b() - 1)
				{ SelectNextItemInRow(c, item.StartTime, item.hashCode, item.d()); return focusedItem; }
			}
			return null;
		}

		/// <summary>
		/// Returns the previous item in the same row from the passed item.
		/// </summary>
		public TimeLineItem GetPreviousItem(TimeLineItem item)
		{ 
			if (groups.Count == 0)
			{ 
				SelectPreviousItemInRow((TimescaleRowHeader)rowHeaders[item.d()], item.StartTime, item.hashCode, item.d());
				return focusedItem;
			}
			foreach (TimescaleRowHeader c in rowHeaders)
			{
				if (c.a() == RowType.Group && c.c() == item.a() && c.b() == item.b() - 1)
				{ SelectPreviousItemInRow(c, item.StartTime, item.hashCode, item.d()); return focusedItem;}
			}
			return null;
		}
		#endregion

		#region Item Methods
		/// <summary>
		/// Returns the TimeLineItem object at the specified location. 
		/// </summary>
		public TimeLineItem GetItemAt(int x, int y)
		{
			if (visibleItems == null) return null; // the TimeLine might not contain any items
			// Points left of the bound returned by GetScrollableRectangle() are never items.
			if (x < GetScrollableRectangle(ClientRectangle.Left))
				return null;
			// Later entries are tested first, so where bounds overlap the last one in visibleItems wins.
			for (int i = visibleItems.Count - 1; i >= 0; i--)
			{	// iterate backwards because we are most likely to click on the last added items
				TimeLineItem item = (TimeLineItem)visibleItems[i];
				if (item.bounds.Contains(x, y))
					return item;
			}
			return null;
		}
		
		/// <summary>
		/// Returns the TimeLineItem object at the specified location. 
		/// </summary>
		public TimeLineItem GetItemAt(Point pt)
		{ // pt is a point relative to the control.
			return GetItemAt(pt.X, pt.Y);
		}

		/// <summary>
		/// Returns the TimeLineItem object at the current mouse position. 
		/// </summary>
		public TimeLineItem GetItemAt()
		{
            
			Point pt = PointToClient(Cursor.Position);
			return GetItemAt(pt.X, pt.Y);
		}
		#endregion

		#region Other Methods
		private TimescaleRowHeader HotColumn
		{
			get { return hotColumn; }
			set
			{
				// Only the old and new hot rows are repainted, and only when group rows are
				// themed.
				if (hotColumn != value)
				{
					if (hotColumn != null)
					{
						hotColumn.b(false);
						if (this.IsVisualStyle(ThemedArea.GroupRows))
							Invalidate(hotColumn.c());
					}
					hotColumn = value;

					if (hotColumn != null) 
					{
						hotColumn.b(true);
						if (this.IsVisualStyle(ThemedArea.GroupRows))
							Invalidate(hotColumn.c());
					}
				}
			}
		}
		
		private TimeLineItem ToolTipItem
		{
			get { return toolTipItem; }
			set
			{
				if (toolTipItem != value)
				{
					// The previous tooltip is torn down before the new item is stored, so at most
					// one is shown.
					if (toolTipItem != null)
					{
						if (standardToolTip != null) { standardToolTip.Dispose(); standardToolTip = null; }
						if (customToolTip != null) { customToolTip.q(); customToolTip = null; }
					}
					toolTipItem = value;

					if (toolTipItem != null)
					{
						string toolTip = global::b.a("");
						switch (itemToolTip)
						{
							case ItemToolTip.UseToolTipText:
								toolTip = toolTipItem.ToolTipText;
								break;
							case ItemToolTip.UseItemText:
								toolTip = toolTipItem.Text;
								break;
							case ItemToolTip.UseToolTipMember:
								toolTip = GetToolTipMemberText(toolTipItem);
								break;
						}
						// An empty tooltip text shows nothing, but the item is still remembered,
						// so the same item does not retry.
						if (toolTip.Length > 0)
							ShowItemToolTip(toolTipItem, toolTip);
					}
				}
			}
		}
        
		/// <summary>
		/// Indicates the hour time format for the TimeLine
		/// </summary>
		[
		Description("Indicates the hour time format for the TimeLine"),
		DefaultValue(TimeFormat.TwelveHours),
		Localizable(true),
		Category("Timescale"),
		]
		public TimeFormat TimeFormat
		{
			get { return timeFormat; }
			set
			{
				if (timeFormat != value)
				{
					timeFormat = value;
					
					Invalidate();
				}
			}
		}

		/// <summary>
		/// The WorkingHoursSchema which the current TimeLine instance will use.
		/// </summary>
		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),]
		public WorkingHoursSchema WorkingHourSchema
		{
			get { return workingHoursSchema; }
		}
		#endregion

		#region Private
		private void ShowItemToolTip(TimeLineItem item, string toolTip)
		{
			Form form = base.FindForm();
			if (form != null) 
			{
				// Tooltips appear only while the owning form holds focus. A control not on a form
				// never shows one.
				if (form.ContainsFocus) 
				{
					if (JNSV.b()) 
					{
						if (customToolTip == null)
						{
							if (customToolTip == null)
							{
								customToolTip = new JNSAA();
							}
							Rectangle tr = JNSAH.a(item.bounds);
							tr = Rectangle.Intersect(ClientRectangle, tr);
							customToolTip.a(new Size(0, 0));
							customToolTip.a(toolTip, this);
						}
					}
					else if (standardToolTip == null)
					{
						standardToolTip = new ToolTip();
						standardToolTip.ShowAlways = true;
						standardToolTip.SetToolTip(this, toolTip);
					}
				}
			}
		}

		#endregion
	}
}
