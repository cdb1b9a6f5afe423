// Stand-in for the Janus TimeLine library: format styles, format conditions and the theme painter
// that the TimeLine fragment draws with. Written from the fragment's calls.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Janus.Windows.TimeLine
{
	/// <summary>Colours, font and background image of one part of the TimeLine; unset values are empty.</summary>
	public class TimeLineFormatStyle
	{
		private readonly List<IDisposable> resources = new List<IDisposable>();

		public TimeLineFormatStyle() { BackgroundImageDrawMode = BackgroundImageDrawMode.Stretch; }

		/// <summary>A working copy of style whose unset values come from the defaults, in order.</summary>
		public TimeLineFormatStyle(TimeLineFormatStyle style, params TimeLineFormatStyle[] defaults) : this()
		{
			CopyFrom(style);
			foreach (TimeLineFormatStyle d in defaults)
			{
				if (d == null) continue;
				if (BackColor.IsEmpty) BackColor = d.BackColor;
				if (BackColorGradient.IsEmpty) BackColorGradient = d.BackColorGradient;
				if (ForeColor.IsEmpty) ForeColor = d.ForeColor;
				if (Font == null) Font = d.Font;
				if (BackgroundImage == null) BackgroundImage = d.BackgroundImage;
			}
		}

		public Color BackColor { get; set; }
		public Color BackColorGradient { get; set; }
		public Color ForeColor { get; set; }
		public Font Font { get; set; }
		public Image BackgroundImage { get; set; }
		public BackgroundImageDrawMode BackgroundImageDrawMode { get; set; }

		public bool IsEmpty
		{
			get { return BackColor.IsEmpty && BackColorGradient.IsEmpty && ForeColor.IsEmpty && Font == null && BackgroundImage == null; }
		}

		public bool ShouldSerialize() { return !IsEmpty; }

		public void Reset() { CopyFrom(new TimeLineFormatStyle()); }

		private void CopyFrom(TimeLineFormatStyle s)
		{
			if (s == null) return;
			BackColor = s.BackColor; BackColorGradient = s.BackColorGradient; ForeColor = s.ForeColor;
			Font = s.Font; BackgroundImage = s.BackgroundImage; BackgroundImageDrawMode = s.BackgroundImageDrawMode;
		}

		/// <summary>A new style: this one with the set values of other laid over it.</summary>
		public TimeLineFormatStyle Merge(TimeLineFormatStyle other)
		{
			TimeLineFormatStyle m = new TimeLineFormatStyle();
			m.CopyFrom(this);
			if (other == null) return m;
			if (!other.BackColor.IsEmpty) { m.BackColor = other.BackColor; m.BackColorGradient = other.BackColorGradient; }
			if (!other.ForeColor.IsEmpty) m.ForeColor = other.ForeColor;
			if (other.Font != null) m.Font = other.Font;
			if (other.BackgroundImage != null) { m.BackgroundImage = other.BackgroundImage; m.BackgroundImageDrawMode = other.BackgroundImageDrawMode; }
			return m;
		}

		public Font MergeFont(Font font) { return Font ?? font; }

		/// <summary>The brush for the background of r, or null when no back colour is set.</summary>
		public Brush GetBackgroundBrush(Rectangle r)
		{
			if (BackColor.IsEmpty) return null;
			Brush b;
			if (!BackColorGradient.IsEmpty && r.Width > 0 && r.Height > 0)
				b = new LinearGradientBrush(r, BackColor, BackColorGradient, LinearGradientMode.Vertical);
			else
				b = new SolidBrush(BackColor);
			resources.Add(b);
			return b;
		}

		public Brush GetForeBrush(Color defaultColor)
		{
			Brush b = new SolidBrush(ForeColor.IsEmpty ? defaultColor : ForeColor);
			resources.Add(b);
			return b;
		}

		/// <summary>Frees the brushes handed out since the last call.</summary>
		public void DisposeResources()
		{
			foreach (IDisposable d in resources) d.Dispose();
			resources.Clear();
		}
	}

	/// <summary>Styles applied to the items whose field holds a given value.</summary>
	public class TimeLineFormatCondition
	{
		public TimeLineFormatCondition(TimeLineField field, object value)
		{
			Field = field; Value = value; Enabled = true; AllowMerge = true;
			FormatStyle = new TimeLineFormatStyle(); ItemsBarFormatStyle = new TimeLineFormatStyle();
		}

		public TimeLineField Field { get; set; }
		public object Value { get; set; }
		public bool Enabled { get; set; }
		public bool AllowMerge { get; set; }
		public TimeLineFormatStyle FormatStyle { get; private set; }
		public TimeLineFormatStyle ItemsBarFormatStyle { get; private set; }

		public bool IsMatch(TimeLineItem item)
		{
			return Field != null && Equals(Field.GetValue(item.DataRow), Value);
		}
	}

	public class TimeLineFormatConditionCollection : Collection<TimeLineFormatCondition> { }

	/// <summary>Pens and brushes for themed areas. Visual styles are stored and otherwise ignored: plain system colours.</summary>
	internal class ThemePainter
	{
		public Pen GetPen(VisualStyle style) { return new Pen(SystemColors.ControlDark); }
		public Brush GetBackBrush(Rectangle r, VisualStyle style) { return SystemBrushes.Control; }
	}

	/// <summary>Messages of the exceptions the TimeLine throws.</summary>
	internal static class TimeLineStringsResources
	{
		public const string EmptyValueNotSupported = "Empty is not a valid value.";
		public const string ArgumentIsInvalidTimescaleTiers = "The tiers cannot show this many timescales.";
		public const string TheValueIsTooSmall = "The value is too small.";
	}
}
