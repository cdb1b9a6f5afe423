// Stand-in for the Janus TimeLine library: the enumerations that the TimeLine fragment and the
// journal plug-in use. Names are taken from their callers; values are plain.
using System;

namespace Janus.Windows.TimeLine
{
	public enum GroupMode { Collapsed, Expanded, Multiple }

	public enum BackgroundImageDrawMode { Empty, Stretch, Tile }

	[Flags]
	public enum DayOfWeek { Empty = 0, Monday = 1, Tuesday = 2, Wednesday = 4, Thursday = 8, Friday = 16 }

	public enum HideSelection { NoHighlight, HighlightInactive }

	public enum TimescaleTiers { OneTiers, TwoTiers, ThreeTiers }

	public enum Appearance { Light3D }

	public enum ItemsLineStyle { None, Solid, SmallDots }

	[Flags]
	public enum ThemedArea { GridLines = 1, GroupRows = 2, RowHeader = 4 }

	public enum VisualStyle { Standard }

	public enum GridLines { None, Vertical, Horizontal, Both }

	public enum GridLineStyle { Dot }

	public enum RowType { Group, Record }

	public enum ItemDragType { None, Move, ResizeStart, ResizeEnd }

	[Flags]
	public enum AllowItemDrag { None = 0, Move = 1, Resize = 2 }

	/// <summary>What the tool tip of an item shows. Always is the program's name for the bound tool tip member.</summary>
	public enum ItemToolTip { None, UseItemText, UseToolTipText, UseToolTipMember, Always = UseToolTipMember }

	/// <summary>Parts of the control under a point.</summary>
	public enum TimeLineArea { None, Background, Item, TopTier, MiddleTier, BottomTier, GroupRow }

	public enum TimeLineInterval { Hours, Days, Weeks, Months }

	public enum FieldCompareTarget { ValueList }

	public enum GroupInterval { Item }
}
