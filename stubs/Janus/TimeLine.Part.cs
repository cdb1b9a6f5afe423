// Stand-in for the Janus TimeLine library: the part of the partial class TimeLine that the fragment
// (src/TimeLine.PropertiesAndDrawing.cs) lacks. It binds the records, lays them out as items on a
// time scale, grouped, scrolls, paints through the fragment's drawing methods, and reports the item
// under the mouse.
// Written from the calls of the fragment and of the journal plug-in.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
	public partial class TimeLine
	{
		#region Fields the fragment names

		private GroupMode groupMode = GroupMode.Expanded;
		private bool dragging;                                   // an item is being dragged
		private ItemDragType dragType;                           // what the drag does
		private AllowItemDrag allowItemDrag = AllowItemDrag.Move | AllowItemDrag.Resize;
		private BackgroundImageDrawMode backgroundImageDrawMode = BackgroundImageDrawMode.Stretch;
		private TimeSpan workStartTime = new TimeSpan(8, 0, 0), workEndTime = new TimeSpan(17, 0, 0);
		private DayOfWeek workWeek = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday | DayOfWeek.Friday;
		private HideSelection hideSelection = HideSelection.HighlightInactive;
		// selected, selected inactive, items, background, working time, lower tier, upper tiers, item bars, row headers, group rows
		private TimeLineFormatStyle selectedFormatStyle, selectedInactiveFormatStyle, itemsFormatStyle, backgroundFormatStyle, workingTimeFormatStyle, lowerScaleTierFormatStyle, upperScaleTiersFormatStyle, itemsBarFormatStyle, rowHeadersFormatStyle, groupRowsFormatStyle;
		private Timescale topTier, middleTier, bottomTier;                    // top, middle, bottom tier
		private TimescaleTiers timescaleTiers = TimescaleTiers.TwoTiers;
		private int groupIndent = 20;                               // group indent
		private Appearance headerAppearance = Appearance.Light3D;
		private ItemsLineStyle itemsLineStyle = ItemsLineStyle.None;
		private ArrayList draggingItems;                              // the dragged item where it would drop
		private TimeLineFormatConditionCollection formatConditions = new TimeLineFormatConditionCollection();
		private Image expandedArrow, collapsedArrow;                             // expanded and collapsed arrows
		private bool drawDurationBars = true, drawItemTexts = true;                // draw duration bars, draw item texts
		private Color gridLinesColor = SystemColors.ControlLight;      // grid lines
		private float timeAreaLeft;                                  // x where the time area starts
		private int cellWidth = 40;                                // width of a bottom-tier cell
		private int rowHeight = 22;                               // height of a row
		private ArrayList rowHeaders = new ArrayList();            // rows (TimescaleRowHeader), top to bottom
		private TimescaleRowHeader firstVisibleHeader;                     // first visible row
		private TimeLineGroupCollection groups;
		private ThemePainter themePainter = new ThemePainter();
		private bool zi;
		private ArrayList visibleItems = new ArrayList();            // items laid out in view
		private bool themed;                                   // visual styles in use

		#endregion

		private readonly List<TimeLineItem> items = new List<TimeLineItem>();
		private readonly TimeLineFieldCollection fields = new TimeLineFieldCollection();
		private readonly HashSet<string> toggledGroups = new HashSet<string>();
		private readonly MonthCalendar calendar = new MonthCalendar();
		private ToolStripDropDown calendarDropDown;
		private ToolTip toolTip;
		private TimeLineItem toolTipItem, current, dragItem;
		private object dataSource;
		private string dataMember = "", startTimeMember, endTimeMember, textMember, toolTipMember;
		private DateTime firstDate = DateTime.Today;
		private bool initializing;
		private int dragX, hValue;
		private TimeSpan dragDelta;

		public TimeLine()
		{
			base.BackColor = SystemColors.Window;
			groups = new TimeLineGroupCollection(this);
			selectedFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Highlight, ForeColor = SystemColors.HighlightText };
			selectedInactiveFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Control };
			itemsFormatStyle = new TimeLineFormatStyle();
			backgroundFormatStyle = new TimeLineFormatStyle();
			workingTimeFormatStyle = new TimeLineFormatStyle();
			lowerScaleTierFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Control };
			upperScaleTiersFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Control };
			itemsBarFormatStyle = new TimeLineFormatStyle { BackColor = Color.LightSteelBlue };
			rowHeadersFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Control };
			groupRowsFormatStyle = new TimeLineFormatStyle { BackColor = SystemColors.Control };
			topTier = new Timescale(this, TimeLineInterval.Months);
			middleTier = new Timescale(this, TimeLineInterval.Weeks);
			bottomTier = new Timescale(this, TimeLineInterval.Days);
			rowHeight = Math.Max(Font.Height, 16) + 8;
			// A cursor of its own makes the window ask the Cursor property (the fragment's drag and resize cursors).
			Cursor = HScroll.Cursor = VScroll.Cursor = Cursors.Default;
			HScroll.Maximum = 200;
			HScroll.Value = hValue = 100;
			calendar.DateSelected += delegate(object s, DateRangeEventArgs e)
			{
				FirstDate = e.Start;
				calendarDropDown.Close();
			};
			InvalidateTimescale();
		}

		#region Public members

		/// <summary>The date at the left edge of the time area (aligned to a bottom-tier cell).</summary>
		public DateTime FirstDate
		{
			get { return firstDate; }
			set
			{
				firstDate = BottomTier.Start(value);
				Invalidate();
			}
		}

		public object DataSource
		{
			get { return dataSource; }
			set { dataSource = value; Refetch(); }
		}

		public string StartTimeMember { get { return startTimeMember; } set { startTimeMember = value; Refetch(); } }
		public string EndTimeMember { get { return endTimeMember; } set { endTimeMember = value; Refetch(); } }
		public string TextMember { get { return textMember; } set { textMember = value; Refetch(); } }
		public string ToolTipMember { get { return toolTipMember; } set { toolTipMember = value; Refetch(); } }

		public TimeLineFieldCollection Fields { get { return fields; } }
		public TimeLineGroupCollection Groups { get { return groups; } }
		public ReadOnlyCollection<TimeLineItem> Items { get { return items.AsReadOnly(); } }
		public TimeLineItem[] SelectedItems { get { return items.Where(i => i.Selected).ToArray(); } }

		/// <summary>The focused item; setting it selects it alone and scrolls it into view.</summary>
		public TimeLineItem CurrentItem
		{
			get { return current; }
			set
			{
				SelectItem(value, false);
				EnsureVisible(value);
			}
		}

		public int DefaultItemsImageIndex { get; set; }
		public ImageList ExternalImageList { get; set; }
		/// <summary>Dragged items drop on whole bottom-tier cells.</summary>
		public bool ForceDropOnIntervals { get; set; }
		public ItemToolTip ItemToolTip { get; set; }
		/// <summary>The calendar that drops down from the upper tiers to pick the first date.</summary>
		public MonthCalendar DropDownCalendar { get { return calendar; } }
		public GridLines GridLines { get; set; } = GridLines.Vertical;
		public GridLineStyle GridLineStyle { get; set; } = GridLineStyle.Dot;
		/// <summary>Stored; themes are not drawn.</summary>
		public ThemedArea ThemedAreas { get; set; }

		public event EventHandler<ItemEventArgs> ItemDropped;
		public event EventHandler<ItemChangeEventArgs> ItemChanged;
		public event EventHandler<ItemEventArgs> ItemRemoved;

		public void SetDataBinding(object dataSource, string dataMember)
		{
			this.dataSource = dataSource;
			this.dataMember = dataMember ?? "";
			Refetch();
		}

		/// <summary>Makes a field of every property of the bound records.</summary>
		public void RetrieveFields()
		{
			fields.Clear();
			if (dataSource == null) return;
			foreach (PropertyDescriptor pd in ItemProperties())
				fields.Add(new TimeLineField(pd));
		}

		/// <summary>Reads the bound records again; selection and current item follow their records.</summary>
		public void Refetch()
		{
			if (initializing) return;
			HashSet<object> selected = new HashSet<object>(items.Where(i => i.Selected).Select(i => i.DataRow));
			object currentRow = current == null ? null : current.DataRow;
			items.Clear();
			current = null;
			IList list = BoundList();
			if (list != null)
			{
				PropertyDescriptorCollection props = ItemProperties();
				PropertyDescriptor start = Find(props, startTimeMember), end = Find(props, endTimeMember);
				PropertyDescriptor text = Find(props, textMember), tip = Find(props, toolTipMember);
				foreach (object row in list)
				{
					TimeLineItem item = new TimeLineItem(row);
					item.StartTime = start == null ? DateTime.MinValue : Convert.ToDateTime(start.GetValue(row));
					item.EndTime = end == null ? item.StartTime : Convert.ToDateTime(end.GetValue(row));
					if (item.EndTime < item.StartTime) item.EndTime = item.StartTime;
					item.Text = text == null ? "" : Convert.ToString(text.GetValue(row));
					item.ToolTipText = tip == null ? "" : Convert.ToString(tip.GetValue(row));
					item.Selected = selected.Contains(row);
					if (row != null && row == currentRow) current = item;
					items.Add(item);
				}
			}
			RebuildRows();
		}

		public TimeLineArea HitTest()
		{
			Point p = PointToClient(Cursor.Position);
			return HitTest(p.X, p.Y);
		}

		public TimeLineArea HitTest(int x, int y)
		{
			if (!ViewRectangle.Contains(x, y)) return TimeLineArea.None;
			LayoutItems();
			if (topTier.bounds.Contains(x, y)) return TimeLineArea.TopTier;
			if (middleTier.bounds.Contains(x, y)) return TimeLineArea.MiddleTier;
			if (bottomTier.bounds.Contains(x, y)) return TimeLineArea.BottomTier;
			if (GetItemAt(x, y) != null) return TimeLineArea.Item;
			foreach (TimescaleRowHeader row in rowHeaders)
				if (row.Type == RowType.Group && row.bounds.Contains(x, y)) return TimeLineArea.GroupRow;
			return TimeLineArea.Background;
		}

		/// <summary>The item under the mouse, or null.</summary>
		public TimeLineItem GetItemAt()
		{
			Point p = PointToClient(Cursor.Position);
			return GetItemAt(p.X, p.Y);
		}

		public TimeLineItem GetItemAt(int x, int y)
		{
			LayoutItems();
			if (x < timeAreaLeft) return null;
			for (int i = visibleItems.Count - 1; i >= 0; i--)
			{
				TimeLineItem item = (TimeLineItem)visibleItems[i];
				if (item.bounds.Contains(x, y)) return item;
			}
			return null;
		}

		/// <summary>The item that starts first becomes the current item.</summary>
		public void MoveFirst()
		{
			if (items.Count > 0) CurrentItem = items.OrderBy(i => i.StartTime).First();
		}

		/// <summary>The item that starts last becomes the current item.</summary>
		public void MoveLast()
		{
			if (items.Count > 0) CurrentItem = items.OrderBy(i => i.StartTime).Last();
		}

		/// <summary>Expands the item's groups and scrolls so that it shows.</summary>
		public void EnsureVisible(TimeLineItem item)
		{
			if (item == null) return;
			bool rebuild = false;
			foreach (string key in item.GroupKeys)
				if (!IsExpanded(key)) { ToggleGroup(key); rebuild = true; }
			if (rebuild) RebuildRows();
			LayoutItems();
			if (item.bounds.Left < timeAreaLeft || item.bounds.Left >= ViewRectangle.Right || item.Row == null)
				firstDate = item.StartTime > DateTime.MinValue.AddYears(1) ? bottomTier.Add(bottomTier.Start(item.StartTime), -1) : bottomTier.Start(item.StartTime);
			if (item.Row != null)
			{
				int first = VScroll.Value, visible = VScroll.LargeChange;
				if (item.Row.Index < first) SetFirstRow(item.Row.Index);
				else if (item.Row.Index >= first + visible) SetFirstRow(item.Row.Index - visible + 1);
			}
			Invalidate();
		}

		public void BeginInit() { initializing = true; }

		public void EndInit()
		{
			initializing = false;
			InvalidateTimescale();
			Refetch();
		}

		#endregion

		#region Members the fragment calls

		private void OnGroupModeChanged()
		{
			toggledGroups.Clear();
			RebuildRows();
		}

		internal bool ValidatingTimeScaleTiers(TimescaleTiers value) { return Enum.IsDefined(typeof(TimescaleTiers), value); }

		/// <summary>Measures the cells again after a change of the tiers, aligns the first date and lays out again.</summary>
		internal void InvalidateTimescale()
		{
			if (bottomTier == null || initializing) return;
			string widest = bottomTier.Label(new DateTime(2000, 12, 27, 22, 0, 0));
			cellWidth = Math.Max(16, TextRenderer.MeasureText(widest, bottomTier.Font).Width + 6);
			firstDate = bottomTier.Start(firstDate);
			RebuildRows();
		}

		/// <summary>The x where the time area starts: past the indent of the group levels.</summary>
		internal int GetScrollableRectangle(int left) { return left + groupIndent * groups.Count; }

		internal int GetHeaderHeight() { return topTier.bounds.Height + middleTier.bounds.Height + bottomTier.bounds.Height; }

		internal Image GetItemImage(TimeLineItem item)
		{
			ImageList list = ExternalImageList;
			if (list == null || DefaultItemsImageIndex < 0 || DefaultItemsImageIndex >= list.Images.Count) return null;
			return list.Images[DefaultItemsImageIndex];
		}

		/// <summary>The text drawn on an item: its text, and its duration when it has one.</summary>
		internal string GetDuration(TimeLineItem item)
		{
			TimeSpan d = item.EndTime - item.StartTime;
			if (d <= TimeSpan.Zero) return item.Text;
			return string.Format("{0} ({1}:{2:00})", item.Text, (int)d.TotalHours, d.Minutes);
		}

		internal VisualStyle GetVisualStyle(ThemedArea area) { return VisualStyle.Standard; }

		internal TimeLineFormatStyle DefaultGetRowHeaderFormatStyle() { return new TimeLineFormatStyle { ForeColor = SystemColors.ControlText }; }
		internal TimeLineFormatStyle DefaultGetRowTimescaleFormatStyle() { return new TimeLineFormatStyle { ForeColor = SystemColors.ControlText }; }
		internal TimeLineFormatStyle DefaultGetMasterTimescaleFormatStyle() { return new TimeLineFormatStyle { ForeColor = SystemColors.ControlText }; }

		internal void DrawBackgroundImage(Graphics g, Rectangle r, Image image, BackgroundImageDrawMode mode, Rectangle clip)
		{
			if (mode == BackgroundImageDrawMode.Stretch)
				g.DrawImage(image, r);
			else if (mode == BackgroundImageDrawMode.Tile)
				using (TextureBrush b = new TextureBrush(image)) g.FillRectangle(b, Rectangle.Intersect(r, clip));
		}

		/// <summary>Draws a group header row: its parents' indent, background, arrow and caption.</summary>
		private void DrawRowsItemsGroups(Graphics g, Rectangle client, int top, TimescaleRowHeader header, StringFormat format,
			TimescaleRowHeader previous, bool visualStyles, VisualStyle vs, TimeLineGroup group, TimeLineFormatStyle fs, Rectangle clip)
		{
			Rectangle r = new Rectangle(client.Left + groupIndent * header.Level, top, client.Width - groupIndent * header.Level, rowHeight);
			header.bounds = r;
			DrawRowsItemsGridLines(g, client, header, top, header.Level, visualStyles, fs, false);
			TimeLineFormatStyle style = group.FormatStyle.IsEmpty ? fs : fs.Merge(group.FormatStyle);
			Brush back = style.GetBackgroundBrush(r);
			if (back != null) g.FillRectangle(back, r);
			Image arrow = GetArrow(SystemColors.Window, SystemColors.ControlText, SystemColors.ControlDark, header.group.Expanded);
			g.DrawImage(arrow, r.Left + 5, r.Top + (rowHeight - arrow.Height) / 2);
			g.DrawString(header.group.Caption, style.MergeFont(Font), style.GetForeBrush(ForeColor), new Rectangle(r.Left + 20, r.Top, r.Width - 20, rowHeight), format);
			g.DrawLine(SystemPens.ControlDark, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1);
			if (style != fs) style.DisposeResources();
		}

		/// <summary>Draws a row header that shows an item's text, left of the time area.</summary>
		private void DrawRowsItemRecord(Graphics g, int top, int firstTop, TimescaleRowHeader header, TimeLineItem item, TimescaleRowHeader previous,
			StringFormat format, bool visualStyles, VisualStyle vs, TimeLineFormatStyle fs, Rectangle clip)
		{
			int left = ClientRectangle.Left + groupIndent * header.Level;
			Rectangle r = new Rectangle(left, top, (int)timeAreaLeft - left, rowHeight);
			if (r.Width <= 0) return;
			Brush back = fs.GetBackgroundBrush(r);
			if (back != null) g.FillRectangle(back, r);
			g.DrawString(item.Text, fs.MergeFont(Font), fs.GetForeBrush(ForeColor), r, format);
		}

		#endregion

		#region Rows and layout

		/// <summary>The bound list: the source itself, its list, or its member named by the data member.</summary>
		private IList BoundList()
		{
			object source = dataSource;
			if (source != null && dataMember.Length > 0)
			{
				PropertyDescriptor member = TypeDescriptor.GetProperties(source).Find(dataMember, true);
				source = member == null ? null : member.GetValue(source);
			}
			IListSource listSource = source as IListSource;
			return listSource != null ? listSource.GetList() : source as IList;
		}

		/// <summary>The properties of the bound records, from a typed list, a typed indexer or the first record.</summary>
		private PropertyDescriptorCollection ItemProperties()
		{
			IList list = BoundList();
			if (list == null) return PropertyDescriptorCollection.Empty;
			ITypedList typed = list as ITypedList;
			if (typed != null) return typed.GetItemProperties(null);
			System.Reflection.PropertyInfo indexer = list.GetType().GetProperty("Item", new[] { typeof(int) });
			if (indexer != null && indexer.PropertyType != typeof(object)) return TypeDescriptor.GetProperties(indexer.PropertyType);
			return list.Count > 0 ? TypeDescriptor.GetProperties(list[0]) : PropertyDescriptorCollection.Empty;
		}

		private static PropertyDescriptor Find(PropertyDescriptorCollection props, string name)
		{
			return string.IsNullOrEmpty(name) ? null : props.Find(name, true);
		}

		private bool IsExpanded(string key) { return (groupMode != GroupMode.Collapsed) != toggledGroups.Contains(key); }

		private void ToggleGroup(string key)
		{
			if (!toggledGroups.Remove(key)) toggledGroups.Add(key);
		}

		/// <summary>Builds the rows: a header row per group value, then the items packed into rows where they don't overlap.</summary>
		internal void RebuildRows()
		{
			if (groups == null || initializing) return;
			rowHeaders.Clear();
			foreach (TimeLineItem item in items)
			{
				item.Row = null;
				item.GroupKeys.Clear();
				item.TextWidth = TextRenderer.MeasureText(GetDuration(item), Font).Width + (GetItemImage(item) != null ? 20 : 4);
			}
			BuildRows(items.OrderBy(i => i.StartTime).ToList(), 0, "", null);
			for (int i = 0; i < rowHeaders.Count; i++) ((TimescaleRowHeader)rowHeaders[i]).Index = i;
			UpdateScrollBars();
			Invalidate();
		}

		private void BuildRows(List<TimeLineItem> list, int level, string path, TimeLineGroupRow parent)
		{
			if (level < groups.Count)
			{
				TimeLineGroup group = groups[level];
				SortedDictionary<string, List<TimeLineItem>> byValue = new SortedDictionary<string, List<TimeLineItem>>(StringComparer.CurrentCulture);
				foreach (TimeLineItem item in list)
				{
					string value = group.Field == null ? "" : Convert.ToString(group.Field.GetValue(item.DataRow));
					List<TimeLineItem> members;
					if (!byValue.TryGetValue(value, out members)) byValue.Add(value, members = new List<TimeLineItem>());
					members.Add(item);
				}
				foreach (KeyValuePair<string, List<TimeLineItem>> pair in byValue)
				{
					string key = path + "/" + pair.Key;
					TimeLineGroupRow row = new TimeLineGroupRow(group, level, key, pair.Key, pair.Value.Count);
					row.Expanded = IsExpanded(key);
					rowHeaders.Add(new TimescaleRowHeader { Type = RowType.Group, Level = level, group = row });
					foreach (TimeLineItem item in pair.Value) item.GroupKeys.Add(key);
					if (row.Expanded) BuildRows(pair.Value, level + 1, key, row);
				}
				return;
			}
			// Each row keeps the time its last item (bar or text) ends; an item goes to the first row free at its start.
			List<DateTime> ends = new List<DateTime>();
			List<TimescaleRowHeader> rows = new List<TimescaleRowHeader>();
			foreach (TimeLineItem item in list)
			{
				DateTime end = item.StartTime.AddSeconds(Math.Min(item.TextWidth / (double)cellWidth * bottomTier.Seconds, (DateTime.MaxValue - item.StartTime).TotalSeconds));
				if (item.EndTime > end) end = item.EndTime;
				int r = ends.FindIndex(e => e <= item.StartTime);
				if (r < 0)
				{
					r = ends.Count;
					ends.Add(end);
					rows.Add(new TimescaleRowHeader { Type = RowType.Record, Level = level, group = parent });
					rowHeaders.Add(rows[r]);
				}
				else ends[r] = end;
				item.Row = rows[r];
			}
		}

		private int VisibleRows
		{
			get { return Math.Max(1, (ViewRectangle.Height - GetHeaderHeight()) / (rowHeight - 1)); }
		}

		private void UpdateScrollBars()
		{
			int visible = VisibleRows;
			VScroll.Maximum = Math.Max(0, rowHeaders.Count - 1);
			VScroll.LargeChange = visible;
			VScroll.Enabled = rowHeaders.Count > visible;
			SetFirstRow(VScroll.Value);
			HScroll.LargeChange = Math.Max(1, Math.Min(50, ViewRectangle.Width / cellWidth));
		}

		private void SetFirstRow(int index)
		{
			index = Math.Max(0, Math.Min(index, rowHeaders.Count - VScroll.LargeChange));
			if (VScroll.Value != index) VScroll.Value = index;
			firstVisibleHeader = rowHeaders.Count == 0 ? null : (TimescaleRowHeader)rowHeaders[index];
			Invalidate();
		}

		private float X(DateTime t) { return timeAreaLeft + (float)((t - firstDate).TotalSeconds / bottomTier.Seconds * cellWidth); }

		/// <summary>Places the tiers, the rows and the items on screen for the current first date and first row.</summary>
		private void LayoutItems()
		{
			if (bottomTier == null) return; // asked (by the Cursor property) before construction ends
			Rectangle cr = ViewRectangle;
			int y = cr.Top;
			foreach (Timescale tier in new[] { topTier, middleTier, bottomTier })
			{
				bool shown = tier == bottomTier || (tier == middleTier && timescaleTiers != TimescaleTiers.OneTiers) || timescaleTiers == TimescaleTiers.ThreeTiers;
				int height = shown ? tier.Font.Height + 6 : 0;
				tier.bounds = shown ? new Rectangle(cr.Left, y, cr.Width, height) : Rectangle.Empty;
				y += height;
			}
			timeAreaLeft = GetScrollableRectangle(cr.Left);
			int first = firstVisibleHeader == null ? 0 : firstVisibleHeader.Index;
			foreach (TimescaleRowHeader row in rowHeaders)
			{
				int top = y + 1 + (row.Index - first) * (rowHeight - 1);
				row.bounds = row.Index < first || top > cr.Bottom ? Rectangle.Empty
					: new Rectangle(cr.Left + groupIndent * row.Level, top, cr.Width - groupIndent * row.Level, rowHeight);
			}
			visibleItems.Clear();
			foreach (TimeLineItem item in items)
			{
				item.IsVisible = false;
				item.bounds = RectangleF.Empty;
				item.Bounds = Rectangle.Empty;
				if (item.Row == null || item.Row.bounds.IsEmpty) continue;
				float xs = X(item.StartTime), xe = X(item.EndTime);
				if (xs < -1e6f || xs > 1e6f) continue;
				int top = item.Row.bounds.Top + 2;
				item.bounds = new RectangleF(xs, top, Math.Max(xe - xs, item.TextWidth), rowHeight - 5);
				item.Bounds = new Rectangle((int)xs, top, Math.Max((int)(xe - xs), 2), 5);
				item.IsForced = true;
				item.IsVisible = item.bounds.Right > timeAreaLeft && xs < cr.Right;
				if (item.IsVisible) visibleItems.Add(item);
			}
		}

		#endregion

		#region Painting

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			LayoutItems();
			Rectangle cr = ClientRectangle;
			using (Brush back = new SolidBrush(BackColor)) g.FillRectangle(back, cr);
			Brush styled = backgroundFormatStyle.GetBackgroundBrush(cr);
			if (styled != null) g.FillRectangle(styled, cr);
			backgroundFormatStyle.DisposeResources();
			if (BackgroundImage != null) DrawBackgroundImage(g, cr, BackgroundImage, backgroundImageDrawMode, e.ClipRectangle);

			using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
			{
				format.LineAlignment = StringAlignment.Center;
				format.Trimming = StringTrimming.EllipsisCharacter;
				DrawGridLines(g, cr);
				DrawRowsItems(g, e.ClipRectangle, format);
				int header = GetHeaderHeight();
				Region saved = g.Clip;
				g.SetClip(new Rectangle((int)timeAreaLeft, header + 1, cr.Width - (int)timeAreaLeft, cr.Height - header - 1), CombineMode.Intersect);
				DrawScaleLines(g, format, e.ClipRectangle);
				g.Clip = saved;
				DrawTier(topTier, g, upperScaleTiersFormatStyle, false);
				DrawTier(middleTier, g, upperScaleTiersFormatStyle, false);
				DrawTier(bottomTier, g, lowerScaleTierFormatStyle, true);
			}
			ControlPaint.DrawBorder(g, cr, SystemColors.ControlDark, ButtonBorderStyle.Solid);
			base.OnPaint(e);
		}

		/// <summary>Draws one tier: a cell per interval with its label; upper tiers label from the left.</summary>
		private void DrawTier(Timescale tier, Graphics g, TimeLineFormatStyle style, bool lower)
		{
			Rectangle r = tier.bounds;
			if (r.IsEmpty) return;
			Brush back = style.GetBackgroundBrush(r);
			if (back != null) g.FillRectangle(back, r);
			Brush fore = style.GetForeBrush(ForeColor);
			Font font = style.MergeFont(tier.Font);
			Region saved = g.Clip;
			g.SetClip(new Rectangle((int)timeAreaLeft, r.Top, Math.Max(0, r.Right - (int)timeAreaLeft), r.Height), CombineMode.Intersect);
			using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
			{
				format.LineAlignment = StringAlignment.Center;
				format.Alignment = lower ? StringAlignment.Center : StringAlignment.Near;
				for (DateTime t = tier.Start(firstDate); X(t) < r.Right; t = tier.Add(t, 1))
				{
					float x = X(t), next = X(tier.Add(t, 1));
					if (headerAppearance == Appearance.Light3D) g.DrawLine(SystemPens.ControlLightLight, x + 1, r.Top, x + 1, r.Bottom);
					g.DrawLine(SystemPens.ControlDark, next, r.Top, next, r.Bottom);
					float left = lower ? x : Math.Max(x, timeAreaLeft);
					g.DrawString(tier.Label(t), font, fore, new RectangleF(left + 2, r.Top, next - left - 4, r.Height), format);
				}
			}
			g.Clip = saved;
			g.DrawLine(SystemPens.ControlDark, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1);
			style.DisposeResources();
		}

		#endregion

		#region Input

		protected internal override void OnHorizontalScroll(ScrollEventArgs e)
		{
			int cells = e.NewValue - hValue;
			hValue = e.NewValue;
			if (cells != 0) FirstDate = bottomTier.Add(firstDate, cells);
			// The bar has no ends: after each scroll its thumb goes back to the middle.
			if (e.Type == ScrollEventType.EndScroll || e.NewValue <= HScroll.Minimum || e.NewValue >= HScroll.Maximum - HScroll.LargeChange)
				BeginInvoke((MethodInvoker)delegate { hValue = 100; HScroll.Value = 100; });
		}

		protected internal override void OnVerticalScroll(ScrollEventArgs e) { SetFirstRow(e.NewValue); }

		protected override void OnClientResize() { UpdateScrollBars(); }

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			rowHeight = Math.Max(Font.Height, 16) + 8;
			InvalidateTimescale();
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
			SetFirstRow(VScroll.Value - Math.Sign(e.Delta) * 3);
		}

		private void SelectItem(TimeLineItem item, bool toggle)
		{
			if (!toggle) foreach (TimeLineItem i in items) i.Selected = false;
			if (item != null) item.Selected = !toggle || !item.Selected;
			current = item;
			Invalidate();
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			Focus();
			if (e.Button != MouseButtons.Left) return;
			switch (HitTest(e.X, e.Y))
			{
				case TimeLineArea.Item:
					TimeLineItem item = GetItemAt(e.X, e.Y);
					bool toggle = (ModifierKeys & Keys.Control) != 0;
					if (toggle || !item.Selected) SelectItem(item, toggle);
					else current = item;
					dragItem = item;
					dragX = e.X;
					Rectangle bar = item.Bounds;
					if (bar.Width < 10) bar.Width = 10;
					dragType = ItemDragType.None;
					if ((allowItemDrag & AllowItemDrag.Resize) != 0 && bar.Contains(e.X, e.Y) && e.X >= bar.Right - 5) dragType = ItemDragType.ResizeEnd;
					else if ((allowItemDrag & AllowItemDrag.Resize) != 0 && bar.Contains(e.X, e.Y) && e.X <= bar.X + 5) dragType = ItemDragType.ResizeStart;
					else if ((allowItemDrag & AllowItemDrag.Move) != 0) dragType = ItemDragType.Move;
					break;
				case TimeLineArea.GroupRow:
					foreach (TimescaleRowHeader row in rowHeaders)
						if (row.Type == RowType.Group && row.bounds.Contains(e.X, e.Y)) { ToggleGroup(row.group.Key); RebuildRows(); break; }
					break;
				case TimeLineArea.TopTier:
				case TimeLineArea.MiddleTier:
					if (calendarDropDown == null)
					{
						calendarDropDown = new ToolStripDropDown();
						calendarDropDown.Items.Add(new ToolStripControlHost(calendar));
					}
					calendar.SetDate(firstDate);
					calendarDropDown.Show(this, e.Location);
					break;
				case TimeLineArea.Background:
					SelectItem(null, false);
					break;
			}
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (dragItem != null && e.Button == MouseButtons.Left && dragType != ItemDragType.None)
			{
				if (!dragging && Math.Abs(e.X - dragX) < 4) return;
				dragging = true;
				double seconds = (e.X - dragX) / (double)cellWidth * bottomTier.Seconds;
				if (ForceDropOnIntervals) seconds = Math.Round(seconds / bottomTier.Seconds) * bottomTier.Seconds;
				dragDelta = TimeSpan.FromSeconds(seconds);
				float dx = (float)(seconds / bottomTier.Seconds * cellWidth);
				RectangleF whole = dragItem.bounds;
				Rectangle bar = dragItem.Bounds;
				if (dragType == ItemDragType.Move) { whole.X += dx; bar.X += (int)dx; }
				else if (dragType == ItemDragType.ResizeEnd) { whole.Width = Math.Max(2, whole.Width + dx); bar.Width = Math.Max(2, bar.Width + (int)dx); }
				else { whole.X += dx; whole.Width = Math.Max(2, whole.Width - dx); bar.X += (int)dx; bar.Width = Math.Max(2, bar.Width - (int)dx); }
				draggingItems = new ArrayList { dragItem.CopyAt(whole, bar) };
				Invalidate();
				return;
			}
			ShowToolTip(GetItemAt(e.X, e.Y));
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (dragging && dragItem != null)
			{
				DateTime start = dragItem.StartTime, end = dragItem.EndTime;
				if (dragType == ItemDragType.Move) { start += dragDelta; end += dragDelta; }
				else if (dragType == ItemDragType.ResizeEnd) end = end + dragDelta < start ? start : end + dragDelta;
				else start = start + dragDelta > end ? end : start + dragDelta;
				object row = dragItem.DataRow;
				PropertyDescriptorCollection props = ItemProperties();
				PropertyDescriptor ps = Find(props, startTimeMember), pe = Find(props, endTimeMember);
				if (ps != null && !ps.IsReadOnly) ps.SetValue(row, start);
				if (pe != null && !pe.IsReadOnly) pe.SetValue(row, end);
				ItemDragType type = dragType;
				EndDrag();
				Refetch();
				TimeLineItem moved = items.FirstOrDefault(i => i.DataRow == row);
				if (moved != null)
				{
					if (type == ItemDragType.Move) { if (ItemDropped != null) ItemDropped(this, new ItemEventArgs(moved)); }
					else if (ItemChanged != null) ItemChanged(this, new ItemChangeEventArgs(moved));
				}
			}
			EndDrag();
		}

		private void EndDrag()
		{
			dragging = false;
			dragType = ItemDragType.None;
			draggingItems = null;
			dragItem = null;
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			ShowToolTip(null);
		}

		/// <summary>Delete removes the selected items from the bound list.</summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			IList list = BoundList();
			if (e.KeyCode != Keys.Delete || list == null || list.IsReadOnly || list.IsFixedSize) return;
			TimeLineItem[] removed = SelectedItems;
			foreach (TimeLineItem item in removed) list.Remove(item.DataRow);
			Refetch();
			foreach (TimeLineItem item in removed)
				if (ItemRemoved != null) ItemRemoved(this, new ItemEventArgs(item));
		}

		private void ShowToolTip(TimeLineItem item)
		{
			if (item == toolTipItem) return;
			toolTipItem = item;
			string text = null;
			if (item != null)
				switch (ItemToolTip)
				{
					case ItemToolTip.UseItemText: text = item.Text; break;
					case ItemToolTip.UseToolTipText:
					case ItemToolTip.UseToolTipMember: text = item.ToolTipText; break;
				}
			if (toolTip == null) toolTip = new ToolTip();
			toolTip.SetToolTip(this, string.IsNullOrEmpty(text) ? null : text);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (toolTip != null) toolTip.Dispose();
				if (calendarDropDown != null) calendarDropDown.Dispose();
				else calendar.Dispose();
			}
			base.Dispose(disposing);
		}

		#endregion
	}
}
