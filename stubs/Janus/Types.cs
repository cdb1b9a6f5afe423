// Stand-in for the Janus TimeLine library: items, fields, groups, rows, timescales and event
// arguments, written from the calls of the TimeLine fragment and the journal plug-in.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;

namespace Janus.Windows.TimeLine
{
	/// <summary>One bound record shown on the TimeLine.</summary>
	public class TimeLineItem
	{
		internal TimeLineItem(object dataRow)
		{
			DataRow = dataRow;
			FormatStyle = new TimeLineFormatStyle();
			ItemBarFomatStyle = new TimeLineFormatStyle();
		}

		/// <summary>The bound object this item shows.</summary>
		public object DataRow { get; private set; }
		public DateTime StartTime { get; internal set; }
		public DateTime EndTime { get; internal set; }
		public string Text { get; internal set; }
		public string ToolTipText { get; internal set; }
		public bool Selected { get; internal set; }
		public bool IsVisible { get; internal set; }
		public TimeLineFormatStyle FormatStyle { get; private set; }
		public TimeLineFormatStyle ItemBarFomatStyle { get; private set; }

		/// <summary>Length of the item in minutes.</summary>
		public double ItemDuration { get { return (EndTime - StartTime).TotalMinutes; } }

		/// <summary>The duration bar, on screen.</summary>
		public Rectangle Bounds { get; internal set; }

		/// <summary>The whole item (bar, image and text), on screen.</summary>
		internal RectangleF bounds;
		/// <summary>Set when layout has made room for the item's text.</summary>
		internal bool IsForced;
		internal int TextWidth;
		internal TimescaleRowHeader Row;
		/// <summary>Keys of the group rows that hold the item, outermost first.</summary>
		internal List<string> GroupKeys = new List<string>();

		internal TimeLineItem CopyAt(RectangleF whole, Rectangle bar)
		{
			TimeLineItem c = new TimeLineItem(DataRow);
			c.StartTime = StartTime; c.EndTime = EndTime; c.Text = Text;
			c.bounds = whole; c.Bounds = bar; c.IsVisible = true; c.IsForced = true;
			return c;
		}
	}

	/// <summary>A property of the bound records.</summary>
	public class TimeLineField
	{
		private readonly PropertyDescriptor descriptor;

		internal TimeLineField(PropertyDescriptor descriptor) { this.descriptor = descriptor; }

		public string DataMember { get { return descriptor.Name; } }
		public bool HasValueList { get; set; }
		public FieldCompareTarget CompareTarget { get; set; }

		internal object GetValue(object row) { return row == null ? null : descriptor.GetValue(row); }
	}

	public class TimeLineFieldCollection : Collection<TimeLineField>
	{
		public TimeLineField this[string dataMember]
		{
			get
			{
				foreach (TimeLineField f in this)
					if (string.Equals(f.DataMember, dataMember, StringComparison.OrdinalIgnoreCase)) return f;
				return null;
			}
		}
	}

	/// <summary>Groups the items by the values of a field.</summary>
	public class TimeLineGroup
	{
		public TimeLineGroup(TimeLineField field)
		{
			Field = field;
			FormatStyle = new TimeLineFormatStyle();
		}

		public TimeLineField Field { get; set; }
		public GroupInterval GroupInterval { get; set; }
		public TimeLineFormatStyle FormatStyle { get; private set; }
	}

	/// <summary>The groups of a TimeLine; a change rebuilds its rows.</summary>
	public class TimeLineGroupCollection : Collection<TimeLineGroup>
	{
		private readonly TimeLine owner;

		internal TimeLineGroupCollection(TimeLine owner) { this.owner = owner; }

		protected override void InsertItem(int index, TimeLineGroup item) { base.InsertItem(index, item); owner.RebuildRows(); }
		protected override void RemoveItem(int index) { base.RemoveItem(index); owner.RebuildRows(); }
		protected override void ClearItems() { base.ClearItems(); owner.RebuildRows(); }
		protected override void SetItem(int index, TimeLineGroup item) { base.SetItem(index, item); owner.RebuildRows(); }
	}

	/// <summary>One value of a group: the header row above the items that hold it.</summary>
	public class TimeLineGroupRow
	{
		internal TimeLineGroupRow(TimeLineGroup group, int groupIndex, string key, string value, int count)
		{
			Group = group; GroupIndex = groupIndex; Key = key; Value = value; ItemCount = count;
		}

		public TimeLineGroup Group { get; private set; }
		public int GroupIndex { get; private set; }
		public string Value { get; private set; }
		public int ItemCount { get; private set; }
		public bool Expanded { get; internal set; }
		internal string Key;

		public string Caption
		{
			get { return (Group.Field == null ? "" : Group.Field.DataMember + ": ") + Value + " (" + ItemCount + (ItemCount == 1 ? " item)" : " items)"); }
		}
	}

	/// <summary>A row of the TimeLine: a group header or a row of items.</summary>
	internal class TimescaleRowHeader
	{
		internal Rectangle bounds;
		internal TimeLineGroupRow group;

		public Rectangle Bounds { get { return bounds; } }
		public int Index { get; set; }
		public RowType Type { get; set; }
		public int Level { get; set; }
		/// <summary>The item whose text is drawn as this row's header; none in this layout.</summary>
		public TimeLineItem TimelineItem { get; set; }
	}

	/// <summary>One tier of the time scale: its interval, how many intervals a cell spans, its format and font.</summary>
	public class Timescale
	{
		private readonly TimeLine owner;
		private TimeLineInterval interval;
		private int count = 1;
		private string customFormat = "";
		private Font font;

		internal Timescale(TimeLine owner, TimeLineInterval interval)
		{
			this.owner = owner;
			this.interval = interval;
		}

		internal Rectangle bounds;

		public TimeLineInterval Interval
		{
			get { return interval; }
			set { interval = value; owner.InvalidateTimescale(); }
		}

		public int Count
		{
			get { return count; }
			set { count = Math.Max(1, value); owner.InvalidateTimescale(); }
		}

		public string CustomFormat
		{
			get { return customFormat; }
			set { customFormat = value ?? ""; owner.InvalidateTimescale(); }
		}

		public Font Font
		{
			get { return font ?? owner.Font; }
			set { font = value; owner.InvalidateTimescale(); }
		}

		/// <summary>Seconds in one cell (months count as their mean length).</summary>
		internal double Seconds
		{
			get
			{
				switch (interval)
				{
					case TimeLineInterval.Hours: return 3600.0 * count;
					case TimeLineInterval.Days: return 86400.0 * count;
					case TimeLineInterval.Weeks: return 7 * 86400.0 * count;
					default: return 30.44 * 86400.0 * count;
				}
			}
		}

		/// <summary>The start of the interval that holds t.</summary>
		internal DateTime Start(DateTime t)
		{
			switch (interval)
			{
				case TimeLineInterval.Hours: return new DateTime(t.Year, t.Month, t.Day, t.Hour, 0, 0);
				case TimeLineInterval.Days: return t.Date;
				case TimeLineInterval.Weeks:
					int back = ((int)t.DayOfWeek - (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7;
					return t.Date.AddDays(-back);
				default: return new DateTime(t.Year, t.Month, 1);
			}
		}

		/// <summary>t moved by cells cells of this tier.</summary>
		internal DateTime Add(DateTime t, int cells)
		{
			switch (interval)
			{
				case TimeLineInterval.Hours: return t.AddHours(cells * count);
				case TimeLineInterval.Days: return t.AddDays(cells * count);
				case TimeLineInterval.Weeks: return t.AddDays(7 * cells * count);
				default: return t.AddMonths(cells * count);
			}
		}

		internal string Label(DateTime t)
		{
			if (customFormat.Length > 0) return t.ToString(customFormat);
			switch (interval)
			{
				case TimeLineInterval.Hours: return t.ToString("t");
				case TimeLineInterval.Months: return t.ToString("Y");
				default: return t.ToString("D");
			}
		}
	}

	public class ItemEventArgs : EventArgs
	{
		public ItemEventArgs(TimeLineItem item) { Item = item; }
		public TimeLineItem Item { get; private set; }
	}

	public class ItemChangeEventArgs : EventArgs
	{
		public ItemChangeEventArgs(TimeLineItem item) { Item = item; }
		public TimeLineItem Item { get; private set; }
	}
}
