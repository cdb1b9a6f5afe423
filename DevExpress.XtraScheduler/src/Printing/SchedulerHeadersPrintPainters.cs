/*
 * Print-specific header painters that swap look-and-feel header drawing for fixed thin outlines.
 * Borders and separators are filled as one-pixel solid black strips, captions get small fixed
 * offsets, and the bottom border width is reported as zero. The vertical variant inherits all of
 * this and only draws its caption rotated. The group separator variant also inherits it and skips
 * text measurement by reporting a fixed default size.
 */
using System.Drawing;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.LookAndFeel;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.Utils.Paint;
namespace DevExpress.XtraScheduler.Printing {
	public class HorizontalHeaderFlatPrintPainter : HorizontalHeaderFlatPainter {
		public HorizontalHeaderFlatPrintPainter(UserLookAndFeel lookAndFeel)
			: base(lookAndFeel) {
		}
		public override int HeaderSeparatorWidth { get { return 1; } }
		public override int HeaderSeparatorPadding { get { return 0; } }
		public override int LeftBorderWidth { get { return 1; } }
		public override int RightBorderWidth { get { return 1; } }
		public override int TopBorderWidth { get { return 1; } }
		public override int BottomBorderWidth { get { return 0; } }
		public override int CaptionRightOffset { get { return 2; } }
		public override int CaptionLeftOffset { get { return 2; } }
		public override int CaptionTopOffset { get { return 1; } }
		public override int CaptionBottomOffset { get { return 1; } }
		public override int CaptionLineWidth { get { return 1; } }
		/// <summary>
		/// The black brush is fetched from the header's cache rather than created here.
		/// </summary>
		Brush GetBrush() {
			return Header.Cache.GetSolidBrush(Color.Black);
		}
		protected override void DrawSeparator() {
			// The whole separator area is first painted with the caption's background appearance,
			// then a one-pixel-wide black line is drawn at the separator's left edge; reversing
			// these two steps would paint over the line.
			Header.HeaderAppearance.HeaderCaption.FillRectangle(Header.Cache, Header.FullHeaderSeparatorRect);
			Rectangle rect = Header.HeaderSeparatorRect;
			rect.Width = 1;
			Header.Cache.FillRectangle(GetBrush(), rect);
		}
		protected override void DrawTopBorder() {
			// Each border is drawn as a single side strip of its border rectangle, taken from
			// RectUtils, and filled with the black brush.
			Rectangle topSide = DevExpress.XtraScheduler.Native.RectUtils.GetTopSideRect(Header.TopBorderRect);
			Header.Cache.FillRectangle(GetBrush(), topSide);
		}
		protected override void DrawBottomBorder() {
			Rectangle bottomSide = DevExpress.XtraScheduler.Native.RectUtils.GetBottomSideRect(Header.BottomBorderRect);
			Header.Cache.FillRectangle(GetBrush(), bottomSide);
		}
		protected override void DrawLeftBorder() {
			Rectangle leftSide = DevExpress.XtraScheduler.Native.RectUtils.GetLeftSideRect(Header.LeftBorderRect);
			Header.Cache.FillRectangle(GetBrush(), leftSide);
		}
		protected override void DrawRightBorder() {
			Rectangle rightSide = DevExpress.XtraScheduler.Native.RectUtils.GetLeftSideRect(Header.RightBorderRect);
			Header.Cache.FillRectangle(GetBrush(), rightSide);
		}
	}
	public class VerticalHeaderFlatPrintPainter : HorizontalHeaderFlatPrintPainter {
		public VerticalHeaderFlatPrintPainter(UserLookAndFeel lookAndFeel) : base(lookAndFeel) { }
		protected override void DrawCaption() {
			AppearanceObject apperance = Header.HeaderCaptionAppearance;
			// Text is drawn rotated by 270 degrees so it reads bottom to top inside CaptionRect,
			// centered and trimmed with an ellipsis.
			Header.Cache.DrawVString(Header.Caption, apperance.Font, apperance.GetForeBrush(Header.Cache), Header.CaptionRect, apperance.TextOptions.GetStringFormat(DevExpress.Utils.TextOptions.DefaultOptionsCenteredWithEllipsis), 270);
		}
	}
	public class GroupSeparatorFlatPrintPainter : HorizontalHeaderFlatPrintPainter {
		public GroupSeparatorFlatPrintPainter(UserLookAndFeel lookAndFeel)
			: base(lookAndFeel) {
		}
		protected override Size CalcDefaultTextSize(SchedulerHeader header, Graphics gr) {
			// The returned size ignores both the header text and the graphics, so the separator
			// keeps the same dimensions whatever its caption.
			return XtraScheduler.Drawing.GroupSeparator.DefaultSize;
		}
	}
	
}
