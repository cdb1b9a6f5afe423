/*
 * Lays out and paints the grid's filter panel. It draws a border or skin background, then from
 * left to right an optional close button, an optional check box bound to FilterActive, the filter
 * text and an optional drop-down button right after the text. CalcObjectBounds must run before
 * DrawForeground, because drawing only paints parts whose bounds are non-empty. The skin variant
 * swaps in skin painters, and UpdateInfo turns the panel's args into what the background painter
 * expects.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Skins;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Drawing;
using DevExpress.XtraGrid.Views.Grid.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public class GridFilterPanelPainter : StyleObjectPainter {
		/// <summary>
		/// Indent is the pixel gap at the left edge and between parts; MinButtonHeight is the
		/// lowest button height used.
		/// </summary>
		private const int Indent = 3, MinButtonHeight = 12;
		
		ObjectPainter panelPainter;
		EditorButtonPainter closeButton, mruButton;
		CheckObjectPainter activeButton;
		public GridFilterPanelPainter(EditorButtonPainter buttonPainter, CheckObjectPainter activeButtonPainter) {
			closeButton = buttonPainter;
			// The close and MRU buttons share one painter and differ only by their info objects.
			mruButton = buttonPainter;
			activeButton = activeButtonPainter;
			panelPainter = CreatePanelPainter();
		}
		protected virtual ObjectPainter CreatePanelPainter() {
			return new SimpleBorderPainter();
		}
		public ObjectPainter PanelPainter { get { return panelPainter; } }
		public EditorButtonPainter CloseButton { get { return closeButton; } }
		public EditorButtonPainter MRUButton { get { return mruButton; } }
		public CheckObjectPainter ActiveButton { get { return activeButton; } }
		public override Rectangle GetObjectClientRectangle(ObjectInfoArgs e) {
			return PanelPainter.GetObjectClientRectangle(UpdateInfo(e));
		}
		public override Rectangle CalcObjectBounds(ObjectInfoArgs e) {
			GridFilterPanelInfoArgs ex = e as GridFilterPanelInfoArgs;
			EditorButtonObjectInfoArgs mruButtonInfo = ex.MRUButtonInfo;
			GridFilterPanelInfoArgs info = ex;
			CheckObjectInfoArgs activeButtonInfo = ex.ActiveButtonInfo;
			Rectangle	clientBounds, btnBounds;
			int x, btnHeight;
			// All part bounds are reset first, so a hidden part or one that does not fit keeps
			// empty bounds and is skipped when drawing.
			mruButtonInfo.Bounds = info.TextBounds = activeButtonInfo.Bounds = info.CloseButtonInfo.Bounds = Rectangle.Empty;
			if(e.Bounds.IsEmpty) return e.Bounds;
			clientBounds = GetObjectClientRectangle(e);
			x = clientBounds.X + Indent; btnHeight = MinButtonHeight;
			if(ex.ShowCloseButton) {
				btnBounds = ObjectPainter.CalcObjectMinBounds(e.Graphics, CloseButton, ex.CloseButtonInfo);
				btnHeight = Math.Max(btnHeight, btnBounds.Height);
				btnBounds.X = x;
				// Centers the button vertically; for example, client Y 0, height 21 and a button
				// 15 high give Y 3.
				btnBounds.Y = clientBounds.Y + (clientBounds.Height - btnBounds.Height) / 2;
				info.CloseButtonInfo.Bounds = btnBounds;
				x = btnBounds.Right + Indent;
			}
			if(ex.ShowActiveButton) {
				btnBounds = ObjectPainter.CalcObjectMinBounds(e.Graphics, ActiveButton, ex.ActiveButtonInfo);
				btnHeight = Math.Max(btnHeight, btnBounds.Height);
				btnBounds.X = x;
				btnBounds.Y = clientBounds.Y + (clientBounds.Height - btnBounds.Height) / 2;
				info.ActiveButtonInfo.Bounds = btnBounds;
				x = btnBounds.Right + Indent;
				
				ObjectPainter.CalcObjectBounds(e.Graphics, ActiveButton, ex.ActiveButtonInfo);
			}
			// The text and the MRU button are laid out only if the buttons left room before the
			// right edge.
			if(x < clientBounds.Right) {
				AppearanceObject appearance = GetStyle(e);
				int textWidth = (int)appearance.CalcTextSize(e.Graphics, appearance.GetStringFormat(DevExpress.Utils.TextOptions.DefaultOptionsNoWrapEx), ex.DisplayText, 0).Width + Indent;
				btnBounds = new Rectangle(x, clientBounds.Y, clientBounds.Right - x - Indent, clientBounds.Height);
				// Caps the text area at the measured width plus Indent, so the MRU button sits
				// right after the text. For example, x 40, client right 300 and text 80 wide give
				// min(257, 83) = 83.
				if(btnBounds.Width > textWidth) btnBounds.Width = textWidth;
				btnBounds.Inflate(0, -1);
				ex.TextBounds = btnBounds;
				if(ex.AllowMRU) {
					btnBounds = ObjectPainter.CalcObjectMinBounds(e.Graphics, MRUButton, ex.MRUButtonInfo);
					btnBounds.Height = btnHeight = Math.Max(btnHeight, btnBounds.Height);
					btnBounds.Y = clientBounds.Y + (clientBounds.Height - btnBounds.Height) / 2;
					btnBounds.X = ex.TextBounds.Right;
					// The MRU button is dropped when its right edge would reach or pass the
					// client's right edge.
					if(btnBounds.Right < clientBounds.Right) ex.MRUButtonInfo.Bounds = btnBounds;
				}
			}
			return PanelPainter.CalcObjectBounds(UpdateInfo(e));
		}
		public override Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e, Rectangle client) {
			return PanelPainter.CalcBoundsByClientRectangle(UpdateInfo(e), client);
		}
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			GridFilterPanelInfoArgs ex = e as GridFilterPanelInfoArgs;
			int btnHeight = MinButtonHeight;
			if(ex.ShowCloseButton) {
				btnHeight = ObjectPainter.CalcObjectMinBounds(ex.Graphics, CloseButton, ex.CloseButtonInfo).Height;
			}
			if(ex.AllowMRU) {
				btnHeight = Math.Max(btnHeight, ObjectPainter.CalcObjectMinBounds(ex.Graphics, MRUButton, ex.MRUButtonInfo).Height);
			}
			if(ex.ShowActiveButton) {
				btnHeight = Math.Max(btnHeight, ObjectPainter.CalcObjectMinBounds(ex.Graphics, ActiveButton, ex.ActiveButtonInfo).Height);
			}
			// Takes the larger of the tallest enabled button and the text height plus 4, then adds
			// Indent. Blank text is measured as "Wg", so an empty panel still gets a line's
			// height.
			btnHeight = Math.Max( Convert.ToInt32(GetStyle(e).CalcTextSize(e.Graphics, ex.DisplayText.Trim() == "" ? "Wg" : ex.DisplayText, 0).Height + 4), btnHeight) + Indent;
			// Forces an odd height; for example, 20 becomes 21.
			if(btnHeight % 2 == 0) btnHeight ++;
			// The width of 100 is arbitrary because only the height is used; the panel painter
			// converts this client rectangle to outer bounds.
			return CalcBoundsByClientRectangle(e, new Rectangle(0, 0, 100, btnHeight));
		}
		
		protected virtual ObjectInfoArgs UpdateInfo(ObjectInfoArgs e) {
			return e;
		}
		public virtual void DrawBackground( ObjectInfoArgs e ) {
			PanelPainter.DrawObject(UpdateInfo(e));
			GetStyle(e).FillRectangle(e.Cache, GetObjectClientRectangle(e));
		}
		public override void DrawObject(ObjectInfoArgs e) {
			DrawBackground(e);
			DrawForeground(e);
		}
		
		public virtual void DrawForeground( ObjectInfoArgs e ) {
			Rectangle bounds = GetObjectClientRectangle(e);
			AppearanceObject appearance = GetStyle(e);
			GridFilterPanelInfoArgs ex = e as GridFilterPanelInfoArgs;
			if(!ex.CloseButtonInfo.Bounds.IsEmpty)
				ObjectPainter.DrawObject(e.Cache, CloseButton, ex.CloseButtonInfo);
			if(!ex.ActiveButtonInfo.Bounds.IsEmpty) {
				// The check state is copied from FilterActive on every draw, so callers only need
				// to set FilterActive.
				ex.ActiveButtonInfo.CheckState = ex.FilterActive ? CheckState.Checked : CheckState.Unchecked;
				ObjectPainter.DrawObject(e.Cache, ActiveButton, ex.ActiveButtonInfo);
			}
			if(!ex.TextBounds.IsEmpty) {
				Font f = ex.Appearance.Font;
				// Underlines the text when MRU is allowed and the text state is anything other
				// than Normal. The temporary font is disposed after drawing, while the
				// appearance's own font is left alone.
				if(ex.AllowMRU && ex.TextState != ObjectState.Normal) f = new Font(f, FontStyle.Underline);
				ex.Appearance.DrawString(ex.Cache, ex.DisplayText, ex.TextBounds , f, ex.Appearance.GetStringFormat(DevExpress.Utils.TextOptions.DefaultOptionsNoWrapEx));
				if(ex.AllowMRU && ex.TextState != ObjectState.Normal) f.Dispose();
			}
			if(!ex.MRUButtonInfo.Bounds.IsEmpty)
				ObjectPainter.DrawObject(e.Cache, MRUButton, ex.MRUButtonInfo);
		}
	}
	public class SkinGridFilterPanelPainter : GridFilterPanelPainter {
		ISkinProvider provider;
		
		public SkinGridFilterPanelPainter(ISkinProvider provider) : base(new SkinEditorButtonPainter(provider), new SkinCheckObjectPainter(provider)) {
			this.provider = provider;
		}
		protected override ObjectPainter CreatePanelPainter() {
			return SkinElementPainter.Default;
		}
		protected override ObjectInfoArgs UpdateInfo(ObjectInfoArgs e) {
			// Each call builds a new skin info over the same bounds from the skin's filter panel
			// element.
			SkinElementInfo info = new SkinElementInfo(GridSkins.GetSkin(provider)[GridSkins.SkinGridFilterPanel], e.Bounds);
			info.Cache = e.Cache;
			return info;
		}
		public override void DrawBackground(ObjectInfoArgs e) {
			// Draws only the skin element and skips the base class's appearance fill of the client
			// area.
			ObjectPainter.DrawObject(e.Cache, SkinElementPainter.Default, UpdateInfo(e));
		}
	}
}
