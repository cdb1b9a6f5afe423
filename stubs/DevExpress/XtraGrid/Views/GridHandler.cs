// Stand-in for the rest of DevExpress.XtraGrid: what a grid view does with the user's mouse and keys
// (DevExpress.XtraGrid.Views.Grid.Handler, DevExpress.XtraGrid.Dragging): focus and select rows, open
// and close groups, sort by a header, group by dragging a header to the group panel, type in the filter row.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Dragging;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid.Handler {
	public class GridHandler {
		readonly GridView view;
		GridRowNavigator rowNavigator;
		GridDragManager dragManager;
		TextBox filterEditor;
		public GridHandler(GridView gridView) { view = gridView; DownPointHitInfo = new GridHitInfo(); }
		public GridView View { get { return view; } }
		public GridViewInfo ViewInfo { get { return view.ViewInfo; } }
		public GridHitInfo DownPointHitInfo { get; private set; }
		public GridRowNavigator RowNavigator { get { return rowNavigator ?? (rowNavigator = CreateRowNavigator()); } }
		public GridDragManager DragManager { get { return dragManager ?? (dragManager = CreateDragManager()); } }
		protected virtual GridRowNavigator CreateRowNavigator() { return new GridRowNavigator(this); }
		protected virtual GridDragManager CreateDragManager() { return new GridDragManager(view); }

		public virtual void OnMouseDown(MouseEventArgs e) {
			HideFilterEditor(false);
			GridHitInfo hit = view.CalcHitInfo(e.Location);
			DownPointHitInfo = hit;
			if(e.Button == MouseButtons.Left) {
				switch(hit.HitTest) {
					case GridHitTest.ColumnEdge:
						if(!view.OptionsCustomization.AllowColumnResizing || !hit.Column.OptionsColumn.AllowSize) goto case GridHitTest.Column;
						foreach(GridColumnInfoArgs ci in ViewInfo.ColumnsInfo.ToArray()) ci.Column.Width = ci.Bounds.Width;
						view.State = GridState.ColumnSizing;
						return;
					case GridHitTest.Column: case GridHitTest.GroupPanelColumn:
						view.State = GridState.ColumnDown;
						DragManager.Start(hit.Column, hit.InGroupColumn, e.Location);
						return;
					case GridHitTest.FilterRow: ShowFilterEditor(hit.Column); return;
					case GridHitTest.FilterPanelCloseButton: view.ClearColumnsFilter(); return;
					case GridHitTest.RowGroupButton: view.SetRowExpanded(hit.RowHandle, !view.GetRowExpanded(hit.RowHandle)); break;
				}
			}
			if(hit.InRow) RowNavigator.OnMouseDown(hit, e);
		}
		/// <summary>Drags a header, sizes a column, or shows the sizing cursor over a header's right edge.</summary>
		public virtual void OnMouseMove(MouseEventArgs e) {
			if(view.State == GridState.ColumnSizing) {
				GridColumn c = DownPointHitInfo.Column;
				c.Width = Math.Max(10, e.X - ViewInfo.ColumnsInfo[c].Bounds.X);
			} else if(view.State == GridState.ColumnDown && DragManager.OnMove(e.Location)) view.State = GridState.ColumnDragging;
			else if(view.State == GridState.Normal) view.GridControl.Cursor = view.CalcHitInfo(e.Location).HitTest == GridHitTest.ColumnEdge ? Cursors.VSplit : Cursors.Default;
		}
		public virtual void OnMouseUp(MouseEventArgs e) {
			if(view.State == GridState.ColumnDown || view.State == GridState.ColumnDragging) DragManager.End(e.Location, view.State == GridState.ColumnDragging);
			if(view.State == GridState.ColumnSizing) view.RaiseColumnWidthChanged(DownPointHitInfo.Column);
			view.State = GridState.Normal;
		}
		/// <summary>A double click on a group row opens or closes it.</summary>
		public virtual void OnDoubleClick() {
			if(DownPointHitInfo.HitTest == GridHitTest.Row && view.IsGroupRow(DownPointHitInfo.RowHandle))
				view.SetRowExpanded(DownPointHitInfo.RowHandle, !view.GetRowExpanded(DownPointHitInfo.RowHandle));
		}
		public virtual void OnKeyDown(KeyEventArgs e) { if(RowNavigator.OnKeyDown(e)) e.Handled = true; }

		/// <summary>A text box over a filter row cell; what is typed filters the column at once.</summary>
		void ShowFilterEditor(GridColumn column) {
			if(column == null || !column.OptionsFilter.AllowAutoFilter || !view.OptionsCustomization.AllowFilter) return;
			GridColumnInfoArgs ci = ViewInfo.ColumnsInfo[column];
			Rectangle r = ViewInfo.ViewRects.FilterRow;
			// In this stub the filter row cell gets a plain TextBox, while the DevExpress grid
			// opens the column's own in-place editor there.
			filterEditor = new TextBox { BorderStyle = BorderStyle.None, Text = Convert.ToString(column.FilterInfo.Value), Font = view.Appearance.Row.Font };
			filterEditor.Bounds = new Rectangle(ci.Bounds.X + 2, r.Y + 2, Math.Max(10, ci.Bounds.Width - 4), r.Height - 4);
			filterEditor.TextChanged += delegate { if(column.OptionsFilter.ImmediateUpdateAutoFilter) view.SetAutoFilterValue(column, filterEditor.Text); };
			filterEditor.KeyDown += (s, e) => { if(e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) { view.SetAutoFilterValue(column, filterEditor.Text); HideFilterEditor(true); } };
			filterEditor.Leave += delegate { if(filterEditor != null) { view.SetAutoFilterValue(column, filterEditor.Text); view.GridControl.BeginInvoke((MethodInvoker)delegate { HideFilterEditor(false); }); } };
			view.GridControl.Controls.Add(filterEditor);
			filterEditor.Focus();
			filterEditor.SelectAll();
		}
		void HideFilterEditor(bool focusGrid) {
			TextBox editor = filterEditor;
			if(editor == null) return;
			filterEditor = null;
			editor.Parent.Controls.Remove(editor);
			if(focusGrid) view.GridControl.Focus();
			editor.Dispose();
		}
	}

	/// <summary>Moves the focus and the selection among rows by mouse and keys.</summary>
	public class GridRowNavigator {
		int anchor = BaseView.InvalidRowHandle;
		public GridRowNavigator(GridHandler handler) { Handler = handler; }
		public GridHandler Handler { get; private set; }
		public GridView View { get { return Handler.View; } }
		public virtual void OnMouseDown(GridHitInfo hit, MouseEventArgs e) {
			int h = hit.RowHandle;
			bool multi = View.OptionsSelection.MultiSelect;
			Keys mod = Control.ModifierKeys;
			if(multi && e.Button == MouseButtons.Left && (mod & Keys.Control) != 0) { View.SetFocusedRowHandle(h, false); View.InvertRowSelection(h); anchor = h; }
			else if(multi && e.Button == MouseButtons.Left && (mod & Keys.Shift) != 0 && View.IsValidRowHandle(anchor)) SelectTo(h);
			else if(multi && e.Button == MouseButtons.Right && View.IsRowSelected(h)) View.SetFocusedRowHandle(h, false);
			else {
				if(multi && h == View.FocusedRowHandle) { View.ClearSelection(); View.SelectRow(h); }
				View.FocusedRowHandle = h;
				anchor = h;
			}
			if(hit.Column != null && hit.Column.OptionsColumn.AllowFocus) View.FocusedColumn = hit.Column;
		}
		void SelectTo(int h) { View.SetFocusedRowHandle(h, false); View.ClearSelection(); View.SelectRange(anchor, h); }
		void MoveTo(int visibleIndex) {
			if(View.RowCount == 0) return;
			int h = View.GetVisibleRowHandle(Math.Max(0, Math.Min(View.RowCount - 1, visibleIndex)));
			if(View.OptionsSelection.MultiSelect && (Control.ModifierKeys & Keys.Shift) != 0 && View.IsValidRowHandle(anchor)) { SelectTo(h); return; }
			View.FocusedRowHandle = h;
			anchor = h;
		}
		public virtual bool OnKeyDown(KeyEventArgs e) {
			int vi = View.GetVisibleIndex(View.FocusedRowHandle), page = Math.Max(1, View.ViewInfo.FullRowCount - 1), h = View.FocusedRowHandle;
			switch(e.KeyCode) {
				case Keys.Up: MoveTo(vi - 1); return true;
				case Keys.Down: MoveTo(vi + 1); return true;
				case Keys.PageUp: MoveTo(vi - page); return true;
				case Keys.PageDown: MoveTo(vi + page); return true;
				case Keys.Home: MoveTo(0); return true;
				case Keys.End: MoveTo(View.RowCount - 1); return true;
				case Keys.Left: case Keys.Subtract: if(!View.IsGroupRow(h)) return false; View.SetRowExpanded(h, false); return true;
				case Keys.Right: case Keys.Add: if(!View.IsGroupRow(h)) return false; View.SetRowExpanded(h, true); return true;
				case Keys.A: if(!e.Control || !View.OptionsSelection.MultiSelect) return false; View.SelectAll(); return true;
			}
			return false;
		}
	}
}

namespace DevExpress.XtraGrid.Dragging {
	/// <summary>
	/// Drags of column headers: a click sorts, a header dropped on the group panel groups, a group
	/// panel box dropped outside it ungroups, a header dropped on another header moves there.
	/// </summary>
	public class GridDragManager {
		GridColumn column;
		bool fromGroupPanel;
		Point start;
		public GridDragManager(DevExpress.XtraGrid.Views.Grid.GridView view) { View = view; }
		public DevExpress.XtraGrid.Views.Grid.GridView View { get; private set; }
		public void Start(GridColumn column, bool fromGroupPanel, Point p) { this.column = column; this.fromGroupPanel = fromGroupPanel; start = p; }
		/// <summary>True once the mouse has moved far enough to drag, when dragging is allowed.</summary>
		public bool OnMove(Point p) {
			if(column == null || Math.Abs(p.X - start.X) + Math.Abs(p.Y - start.Y) < 5) return false;
			if(!View.RaiseDragObjectStart(new DragObjectStartEventArgs())) { column = null; return false; }
			// Only the cursor changes while a header is dragged. This stub shows no drag image or
			// drop arrows, which the DevExpress grid does show.
			if(View.GridControl != null) View.GridControl.Cursor = Cursors.Hand;
			return true;
		}
		public void End(Point p, bool dragged) {
			GridColumn c = column;
			column = null;
			if(View.GridControl != null) View.GridControl.Cursor = Cursors.Default;
			if(c == null) return;
			GridHitInfo hit = View.CalcHitInfo(p);
			if(!dragged) { Sort(c); return; }
			View.RaiseDragObjectDrop(new DragObjectDropEventArgs());
			bool allowGroup = View.OptionsCustomization.AllowGroup && c.OptionsColumn.AllowGroup;
			if(!fromGroupPanel && hit.InGroupPanel && allowGroup) Group(c, hit.InGroupColumn ? hit.Column.GroupIndex : View.GroupCount);
			else if(fromGroupPanel && !hit.InGroupPanel) Group(c, -1);
			else if(fromGroupPanel && hit.InGroupColumn && hit.Column != c) Group(c, hit.Column.GroupIndex);
			else if(!fromGroupPanel && hit.InColumn && hit.Column != c && View.OptionsCustomization.AllowColumnMoving && c.OptionsColumn.AllowMove) Move(c, hit);
		}
		void Group(GridColumn c, int index) { c.GroupIndex = index; View.RaiseEndGrouping(); }
		void Move(GridColumn c, GridHitInfo hit) {
			List<GridColumn> columns = View.ViewInfo.GetDisplayColumns();
			columns.Remove(c);
			int i = columns.IndexOf(hit.Column);
			Rectangle b = View.ViewInfo.ColumnsInfo[hit.Column].Bounds;
			columns.Insert(hit.HitPoint.X > b.X + b.Width / 2 ? i + 1 : i, c);
			for(i = 0; i < columns.Count; i++) columns[i].VisibleIndex = i;
		}
		/// <summary>Sorts by the column alone (with Shift, in addition), turning its order on each click.</summary>
		void Sort(GridColumn c) {
			if(!View.OptionsCustomization.AllowSort || !c.OptionsColumn.AllowSort) return;
			ColumnSortOrder next = c.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
			if(c.GroupIndex >= 0) { c.SortOrder = next; return; }
			View.BeginUpdate();
			try {
				// Only Shift changes the click here. A Ctrl+click sorts like a plain click in this
				// stub, while in the DevExpress grid a Ctrl+click clears the column's sorting.
				if((Control.ModifierKeys & Keys.Shift) == 0) View.SortInfo.ClearSorting();
				View.SortInfo.Add(new GridColumnSortInfo(c, next));
			} finally { View.EndUpdate(); }
		}
	}
}
