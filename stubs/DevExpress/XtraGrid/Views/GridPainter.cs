// Stand-in for the rest of DevExpress.XtraGrid: the painter of a grid view (DevExpress.XtraGrid.Views.Grid.Drawing).
// It draws plainly with GDI+ what the view info laid out and raises the view's custom-draw events;
// look-and-feel and paint styles do not change how it draws.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid.Drawing {
	/// <summary>Painters of the small parts of headers: the sort glyph and the filter button.</summary>
	public class GridElementsPainter {
		public GridElementsPainter() { SortedShape = new SortedShapePainter(); FilterButton = new EditorButtonPainter(); }
		public ObjectPainter SortedShape { get; private set; }
		public ObjectPainter FilterButton { get; private set; }
	}
	/// <summary>A small triangle: up for ascending, down for descending.</summary>
	public class SortedShapePainter : ObjectPainter {
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) { return new Rectangle(0, 0, 9, 5); }
		public override void DrawObject(ObjectInfoArgs e) {
			Rectangle r = e.Bounds;
			bool up = ((SortedShapeObjectInfoArgs)e).Ascending;
			Point[] p = up ? new[] { new Point(r.X, r.Bottom), new Point(r.Right, r.Bottom), new Point(r.X + r.Width / 2, r.Y) }
				: new[] { new Point(r.X, r.Y), new Point(r.Right, r.Y), new Point(r.X + r.Width / 2, r.Bottom) };
			e.Graphics.FillPolygon(SystemBrushes.ControlDark, p);
		}
	}

	public class GridPainter {
		readonly GridView view;
		readonly GridFilterPanelPainter filterPanelPainter = new GridFilterPanelPainter(new EditorButtonPainter(), new CheckObjectPainter());
		readonly GridSpecialTopRowIndentPainter specialRowIndentPainter = new GridSpecialTopRowIndentPainter();
		AppearanceObject[] levelAppearances = new AppearanceObject[0];
		public GridPainter(GridView view) { this.view = view; ElementsPainter = new GridElementsPainter(); }
		public GridElementsPainter ElementsPainter { get; private set; }
		internal AppearanceObject HeaderDefault { get { return Default(SystemColors.Control, SystemColors.ControlText); } }
		static AppearanceObject Default(Color back, Color fore) { AppearanceObject a = new AppearanceObject(); a.BackColor = back; a.ForeColor = fore; return a; }
		/// <summary>One appearance from layers; a later layer wins for each value it uses.</summary>
		internal AppearanceObject Merge(params AppearanceObject[] layers) {
			AppearanceObject a = new AppearanceObject();
			foreach(AppearanceObject l in layers) {
				if(l == null) continue;
				if(l.Options.UseBackColor && !l.BackColor.IsEmpty) { a.BackColor = l.BackColor; a.BackColor2 = l.BackColor2; a.GradientMode = l.GradientMode; }
				if(l.Options.UseForeColor && !l.ForeColor.IsEmpty) a.ForeColor = l.ForeColor;
				if(l.Options.UseFont) a.Font = l.Font;
				if(l.Options.UseTextOptions) a.TextOptions.Assign(l.TextOptions);
			}
			return a;
		}
		static Color Blend(Color a, Color b) { return Color.FromArgb((a.R + b.R) / 2, (a.G + b.G) / 2, (a.B + b.B) / 2); }
		GridViewAppearances Ap { get { return view.Appearance; } }
		GridViewInfo Info { get { return view.ViewInfo; } }
		Pen LinePen(GraphicsCache cache, AppearanceObject line) { return cache.GetPen(line.Options.UseBackColor && !line.BackColor.IsEmpty ? line.BackColor : SystemColors.ControlLight); }

		/// <summary>
		/// Only the group panel, column headers, auto filter row, rows, empty-view event and filter
		/// panel are drawn. Unlike the DevExpress grid painter, this one draws no footer, group
		/// footers, new item row or master-detail expand buttons, whatever the view's options say.
		/// </summary>
		public void Draw(GraphicsCache cache) {
			Graphics g = cache.Graphics;
			AppearanceObject empty = Merge(Default(SystemColors.Window, SystemColors.WindowText), Ap.Row, Ap.Empty);
			g.Clear(empty.BackColor);
			levelAppearances = new AppearanceObject[view.GroupCount];
			for(int i = 0; i < levelAppearances.Length; i++) {
				levelAppearances[i] = Merge(Default(SystemColors.Control, SystemColors.ControlText), Ap.GroupRow);
				view.RaiseGroupLevelStyle(new GroupLevelStyleEventArgs(levelAppearances[i]));
			}
			DrawGroupPanel(cache);
			DrawHeaders(cache);
			DrawFilterRow(cache);
			GraphicsClipState clip = cache.ClipInfo.SaveAndSetClip(Info.ViewRects.Rows);
			try { foreach(GridRowInfo ri in Info.RowsInfo) { if(ri.IsGroupRow) DrawGroupRow(cache, (GridGroupRowInfo)ri); else DrawDataRow(cache, (GridDataRowInfo)ri); } }
			finally { cache.ClipInfo.RestoreClip(clip); }
			if(view.RowCount == 0) view.RaiseCustomDrawEmptyForeground(new CustomDrawEventArgs(cache, Info.ViewRects.Rows, empty));
			DrawFilterPanel(cache);
		}
		void DrawGroupPanel(GraphicsCache cache) {
			Rectangle r = Info.ViewRects.GroupPanel;
			if(r.IsEmpty) return;
			AppearanceObject a = Merge(Default(SystemColors.ControlDark, SystemColors.ControlLightLight), Ap.GroupPanel);
			CustomDrawEventArgs e = new CustomDrawEventArgs(cache, r, a);
			view.RaiseCustomDrawGroupPanel(e);
			if(e.Handled) return;
			a.FillRectangle(cache, r);
			if(Info.GroupPanelColumns.Count == 0) {
				string text = view.GroupPanelText != "" ? view.GroupPanelText : "Drag a column header here to group by that column";
				a.DrawString(cache, text, Rectangle.Inflate(r, -8, 0), a.GetStringFormat(TextOptions.DefaultOptionsNoWrapEx));
			}
			foreach(var p in Info.GroupPanelColumns) DrawHeader(cache, p.Value, p.Key.Caption, Merge(HeaderDefault, Ap.HeaderPanel, p.Key.AppearanceHeader), p.Key.SortOrder);
		}
		void DrawHeader(GraphicsCache cache, Rectangle r, string caption, AppearanceObject a, DevExpress.Data.ColumnSortOrder sort) {
			a.FillRectangle(cache, r);
			ControlPaint.DrawBorder3D(cache.Graphics, r, Border3DStyle.RaisedInner);
			Rectangle text = Rectangle.Inflate(r, -4, 0);
			if(sort != DevExpress.Data.ColumnSortOrder.None && r.Width > 20) {
				Rectangle s = new Rectangle(r.Right - 14, r.Y + (r.Height - 5) / 2, 9, 5);
				ObjectPainter.DrawObject(cache, ElementsPainter.SortedShape, new SortedShapeObjectInfoArgs { Bounds = s, Ascending = sort == DevExpress.Data.ColumnSortOrder.Ascending });
				text.Width -= 14;
			}
			a.DrawString(cache, caption, text, a.GetStringFormat(TextOptions.DefaultOptionsNoWrapEx));
		}
		void DrawHeaders(GraphicsCache cache) {
			Rectangle panel = Info.ViewRects.ColumnPanel;
			if(panel.Height == 0) return;
			AppearanceObject a = Merge(HeaderDefault, Ap.HeaderPanel);
			a.FillRectangle(cache, panel);
			int indent = Info.ViewRects.IndicatorWidth + Info.ViewRects.LevelIndent;
			if(indent > 0) ControlPaint.DrawBorder3D(cache.Graphics, new Rectangle(panel.X, panel.Y, indent, panel.Height), Border3DStyle.RaisedInner);
			foreach(GridColumnInfoArgs ci in Info.ColumnsInfo) {
				ci.Cache = cache;
				ColumnHeaderCustomDrawEventArgs e = new ColumnHeaderCustomDrawEventArgs(cache, ci);
				view.RaiseCustomDrawColumnHeader(e);
				if(e.Handled) continue;
				DrawHeader(cache, ci.Bounds, ci.Caption, ci.Appearance, ci.Column.SortOrder);
				foreach(DrawElementInfo el in ci.InnerElements) {
					if(!(el.ElementPainter is GlyphElementPainter)) continue;
					Rectangle b = el.ElementPainter.CalcObjectMinBounds(el.ElementInfo);
					if(b.IsEmpty) continue;
					el.ElementInfo.Bounds = new Rectangle(ci.Bounds.X + 3, ci.Bounds.Y + (ci.Bounds.Height - b.Height) / 2, b.Width, b.Height);
					ObjectPainter.DrawObject(cache, el.ElementPainter, el.ElementInfo);
				}
			}
		}
		void DrawFilterRow(GraphicsCache cache) {
			Rectangle r = Info.ViewRects.FilterRow;
			if(r.IsEmpty) return;
			AppearanceObject a = Merge(Default(SystemColors.Window, SystemColors.WindowText), Ap.Row);
			a.FillRectangle(cache, r);
			int indent = Info.ViewRects.IndicatorWidth + Info.ViewRects.LevelIndent;
			if(indent > 0) ObjectPainter.DrawObject(cache, specialRowIndentPainter, new StyleObjectInfoArgs(cache, new Rectangle(r.X, r.Y, indent, r.Height), HeaderDefault));
			foreach(GridColumnInfoArgs ci in Info.ColumnsInfo) {
				Rectangle c = new Rectangle(ci.Bounds.X, r.Y, ci.Bounds.Width, r.Height);
				if(!ci.Column.OptionsFilter.AllowAutoFilter) cache.FillRectangle(SystemColors.Control, c);
				a.DrawString(cache, Convert.ToString(ci.Column.FilterInfo.Value), Rectangle.Inflate(c, -2, 0), a.GetStringFormat(TextOptions.DefaultOptionsNoWrapEx));
				cache.Graphics.DrawLine(LinePen(cache, Ap.VertLine), c.Right - 1, c.Y, c.Right - 1, c.Bottom);
			}
			cache.Graphics.DrawLine(SystemPens.ControlDark, r.X, r.Bottom - 1, r.Right, r.Bottom - 1);
		}
		/// <summary>
		/// The panel text here is each filtered column's display text joined with " And ". The
		/// activation check box and the recently used filter list are switched off. In DevExpress
		/// the text comes from the view's whole active filter, and both of those parts can show.
		/// </summary>
		void DrawFilterPanel(GraphicsCache cache) {
			GridFilterPanelInfoArgs fi = Info.FilterPanelInfo;
			Rectangle r = Info.ViewRects.FilterPanel;
			if(r.IsEmpty) { fi.Bounds = Rectangle.Empty; fi.CloseButtonInfo.Bounds = Rectangle.Empty; return; }
			string text = "";
			foreach(GridColumn c in view.Columns) if(!c.FilterInfo.IsEmpty) text += (text == "" ? "" : " And ") + c.FilterInfo.DisplayText;
			fi.DisplayText = text; fi.ShowActiveButton = false; fi.AllowMRU = false;
			fi.Appearance = Merge(Default(SystemColors.ControlDark, SystemColors.ControlLightLight), Ap.FilterPanel);
			fi.Cache = cache; fi.Bounds = r;
			filterPanelPainter.CalcObjectBounds(fi);
			filterPanelPainter.DrawObject(fi);
		}
		/// <summary>
		/// Only the focused-row arrow is drawn in the indicator. DevExpress also shows other glyphs
		/// there, such as the pencil while a row is edited and the star of the new item row.
		/// </summary>
		void DrawIndicator(GraphicsCache cache, GridRowInfo ri) {
			Rectangle r = ri.IndicatorBounds;
			if(r.Width == 0) return;
			RowIndicatorCustomDrawEventArgs e = new RowIndicatorCustomDrawEventArgs(cache, r, HeaderDefault);
			view.RaiseCustomDrawRowIndicator(e);
			if(e.Handled) return;
			cache.FillRectangle(SystemColors.Control, r);
			ControlPaint.DrawBorder3D(cache.Graphics, r, Border3DStyle.RaisedInner);
			if(ri.RowHandle != view.FocusedRowHandle) return;
			int cy = r.Y + r.Height / 2, cx = r.X + r.Width / 2 - 2;
			cache.Graphics.FillPolygon(SystemBrushes.ControlText, new[] { new Point(cx, cy - 4), new Point(cx + 4, cy), new Point(cx, cy + 4) });
		}
		/// <summary>The group-level indents left of a row, each in its level's appearance.</summary>
		void DrawIndents(GraphicsCache cache, GridRowInfo ri, int levels) {
			for(int i = 0; i < levels && i < levelAppearances.Length; i++)
				levelAppearances[i].FillRectangle(cache, new Rectangle(ri.Bounds.X + i * view.LevelIndent, ri.Bounds.Y, view.LevelIndent, ri.Bounds.Height));
		}
		/// <summary>The colors of a row: row, even/odd, RowStyle handlers, then focus or selection.</summary>
		AppearanceObject RowAppearance(int rowHandle, AppearanceObject cell) {
			bool odd = view.GetVisibleIndex(rowHandle) % 2 == 1;
			AppearanceObject a = Merge(Default(SystemColors.Window, SystemColors.WindowText), Ap.Row,
				view.OptionsView.EnableAppearanceEvenRow && !odd ? Ap.EvenRow : null, view.OptionsView.EnableAppearanceOddRow && odd ? Ap.OddRow : null, cell);
			a = view.GetRowStyle(rowHandle, a) ?? a;
			bool focusedGrid = view.GridControl.Focused || view.GridControl.ContainsFocus;
			if(rowHandle == view.FocusedRowHandle)
				a = Merge(a, focusedGrid ? Default(SystemColors.Highlight, SystemColors.HighlightText) : Default(SystemColors.Control, SystemColors.ControlText), focusedGrid ? Ap.FocusedRow : Ap.HideSelectionRow);
			else if(view.OptionsSelection.MultiSelect && view.IsRowSelected(rowHandle))
				a = Merge(a, Default(Blend(SystemColors.Highlight, SystemColors.Window), SystemColors.WindowText), Ap.SelectedRow);
			return a;
		}
		void DrawGroupRow(GraphicsCache cache, GridGroupRowInfo ri) {
			DrawIndicator(cache, ri);
			DrawIndents(cache, ri, ri.Level);
			AppearanceObject a = ri.Level < levelAppearances.Length ? (AppearanceObject)levelAppearances[ri.Level].Clone() : HeaderDefault;
			if(ri.RowHandle == view.FocusedRowHandle) a = Merge(a, RowAppearance(ri.RowHandle, null));
			RowObjectCustomDrawEventArgs e = new RowObjectCustomDrawEventArgs(cache, ri.RowHandle, ri, a);
			view.RaiseCustomDrawGroupRow(e);
			if(!e.Handled) {
				a.FillRectangle(cache, ri.DataBounds);
				Rectangle b = ri.ButtonBounds;
				cache.FillRectangle(SystemColors.Window, b);
				cache.Graphics.DrawRectangle(SystemPens.ControlDark, b.X, b.Y, b.Width - 1, b.Height - 1);
				cache.Graphics.DrawLine(SystemPens.ControlText, b.X + 2, b.Y + b.Height / 2, b.Right - 3, b.Y + b.Height / 2);
				if(!view.GetRowExpanded(ri.RowHandle)) cache.Graphics.DrawLine(SystemPens.ControlText, b.X + b.Width / 2, b.Y + 2, b.X + b.Width / 2, b.Bottom - 3);
				Rectangle t = new Rectangle(b.Right + 6, ri.DataBounds.Y, Math.Max(0, ri.DataBounds.Right - b.Right - 6), ri.DataBounds.Height);
				using(Font f = new Font(a.Font, FontStyle.Bold)) a.DrawString(cache, ri.GroupText, t, f, a.GetStringFormat(TextOptions.DefaultOptionsNoWrapEx));
			}
			cache.Graphics.DrawLine(LinePen(cache, Ap.HorzLine), ri.DataBounds.X, ri.Bounds.Bottom - 1, ri.Bounds.Right, ri.Bounds.Bottom - 1);
			DrawFocus(cache, ri, ri.DataBounds);
		}
		void DrawDataRow(GraphicsCache cache, GridDataRowInfo ri) {
			DrawIndicator(cache, ri);
			DrawIndents(cache, ri, ri.Level);
			AppearanceObject rowApp = RowAppearance(ri.RowHandle, null);
			rowApp.FillRectangle(cache, ri.DataBounds);
			foreach(GridCellInfo cell in ri.Cells) {
				AppearanceObject a = view.GetRowCellStyle(ri.RowHandle, cell.Column, RowAppearance(ri.RowHandle, cell.Column.AppearanceCell));
				a.FillRectangle(cache, cell.Bounds);
				object value = view.GetRowCellValue(ri.RowHandle, cell.Column);
				RowCellCustomDrawEventArgs e = new RowCellCustomDrawEventArgs(cache, cell.Bounds, a, ri.RowHandle, cell.Column, value, view.GetDisplayText(cell.Column, value));
				if(view.CanRaiseCustomDrawCell) {
					GraphicsClipState clip = cache.ClipInfo.SaveAndSetClip(cell.Bounds);
					try { view.RaiseCustomDrawCell(e); } finally { cache.ClipInfo.RestoreClip(clip); }
				}
				if(!e.Handled) DrawCellContent(cache, cell, e);
				if(view.OptionsView.ShowVertLines) cache.Graphics.DrawLine(LinePen(cache, Ap.VertLine), cell.Bounds.Right - 1, cell.Bounds.Y, cell.Bounds.Right - 1, cell.Bounds.Bottom - 1);
			}
			if(!ri.PreviewBounds.IsEmpty) {
				AppearanceObject p = ri.RowHandle == view.FocusedRowHandle ? rowApp : Merge(rowApp, Default(Color.Empty, SystemColors.GrayText), Ap.Preview);
				RowObjectCustomDrawEventArgs e = new RowObjectCustomDrawEventArgs(cache, ri.RowHandle, new ObjectInfoArgs(cache, ri.PreviewBounds, ObjectState.Normal), p);
				view.RaiseCustomDrawRowPreview(e);
				if(!e.Handled) {
					Rectangle t = new Rectangle(ri.PreviewBounds.X + view.PreviewIndent, ri.PreviewBounds.Y + 1, Math.Max(0, ri.PreviewBounds.Width - view.PreviewIndent), ri.PreviewBounds.Height - 2);
					p.DrawString(cache, view.GetRowPreviewDisplayText(ri.RowHandle), t, p.GetStringFormat(TextOptions.DefaultOptionsMultiLine));
				}
			}
			if(view.OptionsView.ShowHorzLines) cache.Graphics.DrawLine(LinePen(cache, Ap.HorzLine), ri.DataBounds.X, ri.Bounds.Bottom - 1, ri.Bounds.Right, ri.Bounds.Bottom - 1);
			DrawFocus(cache, ri, ri.DataBounds);
		}
		/// <summary>
		/// Only check edits and image combo boxes get more than text here: a flat 13-pixel system
		/// check box, or a 16-pixel image before the text. DevExpress paints every cell through the
		/// painter of the column's editor.
		/// </summary>
		void DrawCellContent(GraphicsCache cache, GridCellInfo cell, RowCellCustomDrawEventArgs e) {
			Rectangle r = Rectangle.Inflate(cell.Bounds, -2, 0);
			RepositoryItemCheckEdit check = cell.Column.ColumnEdit as RepositoryItemCheckEdit;
			if(check != null) {
				bool on = Equals(e.CellValue, check.ValueChecked) || e.CellValue is bool && (bool)e.CellValue;
				ControlPaint.DrawCheckBox(cache.Graphics, new Rectangle(r.X + (r.Width - 13) / 2, r.Y + (r.Height - 13) / 2, 13, 13), (on ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
				return;
			}
			RepositoryItemImageComboBox combo = cell.Column.ColumnEdit as RepositoryItemImageComboBox;
			ImageComboBoxItem item = combo == null ? null : combo.Items.GetItem(e.CellValue);
			Image img = item == null ? null : ImageCollection.GetImageListImage(combo.SmallImages, item.ImageIndex);
			if(img != null) { cache.Graphics.DrawImage(img, r.X, r.Y + (r.Height - 16) / 2, 16, 16); r.X += 18; r.Width -= 18; }
			StringFormat sf = e.Appearance.GetStringFormat(TextOptions.DefaultOptionsNoWrapEx);
			e.Appearance.DrawString(cache, e.DisplayText ?? "", r, sf);
		}
		void DrawFocus(GraphicsCache cache, GridRowInfo ri, Rectangle r) {
			if(ri.RowHandle != view.FocusedRowHandle || view.FocusRectStyle == DrawFocusRectStyle.None || !view.GridControl.Focused) return;
			GridCellInfo cell = view.FocusRectStyle == DrawFocusRectStyle.CellFocus && view.FocusedColumn != null ? view.ViewInfo.GetGridCellInfo(ri.RowHandle, view.FocusedColumn.AbsoluteIndex) : null;
			ControlPaint.DrawFocusRectangle(cache.Graphics, cell != null ? cell.Bounds : new Rectangle(r.X, r.Y, r.Width, r.Height - 1));
		}
	}
}
