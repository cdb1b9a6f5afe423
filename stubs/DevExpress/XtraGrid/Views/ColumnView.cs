// Stand-in for the rest of DevExpress.XtraGrid: the base views (BaseView, ColumnView), their events
// and event data (DevExpress.XtraGrid.Views.Base), written from the calls of the fragment and the program.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.Base {
	public enum ShowButtonModeEnum { Default, ShowAlways }
	public enum RowVisibleState { Hidden, Visible, Partially }

	/// <summary>The tab strip of detail views; plain lists show no details, so nothing is on it.</summary>
	public class ViewTabControl {
		public void Populate() { }
	}

	/// <summary>A view of a GridControl: it is told the user's mouse and keys and raises some of them (mouse down, double click, key up) as its own events.</summary>
	[DesignTimeVisible(false), ToolboxItem(false)]
	public class BaseView : Component, ISupportInitialize {
		public const int InvalidRowHandle = GridControl.InvalidRowHandle;
		static readonly object mouseDown = new object(), doubleClick = new object(), keyUp = new object();
		GridControl gridControl;
		int lockUpdate, loading;
		public BaseView() { Name = ""; PaintStyleName = "Default"; ViewCaption = ""; AllowSynchronization = true; }
		public string Name { get; set; }
		public string PaintStyleName { get; set; }
		public string ViewCaption { get; set; }
		[Browsable(false)] public Rectangle ViewRect { get; private set; }
		/// <summary>
		/// Always null in this stub. In DevExpress, a detail view created for a master row returns
		/// the master view that owns it.
		/// </summary>
		[Browsable(false)] public BaseView ParentView { get { return null; } }
		/// <summary>
		/// Always null here. DevExpress returns the tab strip that shows a master row's detail
		/// views.
		/// </summary>
		[Browsable(false)] public ViewTabControl TabControl { get { return null; } }
		[Browsable(false)] public bool AllowSynchronization { get; set; }
		/// <summary>
		/// Always false here, so detail views can never be zoomed in this stub.
		/// </summary>
		[Browsable(false)] public bool IsAllowZoomDetail { get { return false; } }
		[Browsable(false)] public GridDataController DataController { get; internal set; }
		[Browsable(false)] public virtual DevExpress.Utils.ViewStyles ViewStyles { get { return null; } }
		public GridControl GridControl {
			get { return gridControl; }
			set {
				if(gridControl == value) return;
				gridControl = value;
				if(value != null && value.MainView == null) value.MainView = this;
				OnGridControlChanged();
			}
		}
		protected virtual void OnGridControlChanged() { }
		[Browsable(false)] public bool IsVisible { get { return GridControl != null && GridControl.Visible && GridControl.MainView == this; } }
		[Browsable(false)] public bool IsLockUpdate { get { return lockUpdate > 0; } }
		[Browsable(false)] public bool IsLoading { get { return loading > 0; } }
		[Browsable(false)] public bool IsInitialized { get { return loading == 0; } }
		public void BeginInit() { loading++; }
		public void EndInit() { if(--loading == 0) LayoutChanged(); }
		public virtual void BeginUpdate() { lockUpdate++; }
		public virtual void EndUpdate() { EndUpdateCore(false); }
		public virtual void CancelUpdate() { if(lockUpdate > 0) lockUpdate--; }
		protected internal void EndUpdateCore(bool synchronized) { if(lockUpdate > 0 && --lockUpdate == 0) LayoutChanged(); }
		protected void CheckLoaded() { }
		public virtual void LayoutChanged() { if(GridControl != null && !IsLockUpdate) GridControl.Invalidate(); }
		protected void LayoutChangedSynchronized() { LayoutChanged(); }
		protected virtual void SetLayoutDirty() { if(GridControl != null) GridControl.Invalidate(); }
		protected internal virtual void ClearMasterCache() { }
		protected void BeginSynchronization() { }
		protected void EndSynchronization() { }
		/// <summary>
		/// Does nothing in this stub. In DevExpress it copies layout and settings from the source
		/// view to its clones.
		/// </summary>
		public virtual void SynchronizeData(BaseView viewSource) { }
		public virtual BaseView CreateInstance() { return (BaseView)Activator.CreateInstance(GetType()); }
		/// <summary>
		/// Copies only the name, paint style and caption in this stub. DevExpress's Assign also
		/// copies the view's options and columns, and copies its event handlers when copyEvents is
		/// true.
		/// </summary>
		public virtual void Assign(BaseView v, bool copyEvents) { if(v != null) { Name = v.Name; PaintStyleName = v.PaintStyleName; ViewCaption = v.ViewCaption; } }
		protected internal virtual void ApplyLevelDefaults(BaseView newView, BaseView defaultView, DevExpress.Data.Details.DetailInfo di, string levelName) { }
		public void Reload() { LayoutChanged(); }
		protected internal void OnDetailInitialized() { }
		/// <summary>
		/// Both overloads do nothing here. In DevExpress, ZoomView maximizes a detail view so that
		/// it fills the grid control.
		/// </summary>
		public void ZoomView() { }
		public void ZoomView(BaseView view) { }
		protected internal void InternalSetViewRectCore(Rectangle r) { ViewRect = r; }
		public virtual void CloseEditor() { }
		/// <summary>
		/// Always reports success without validating or posting anything. In DevExpress,
		/// UpdateCurrentRow validates the focused row and saves its changes to the data source.
		/// </summary>
		public virtual bool UpdateCurrentRow() { return true; }
		public virtual void RefreshData() { }

		public event MouseEventHandler MouseDown { add { Events.AddHandler(mouseDown, value); } remove { Events.RemoveHandler(mouseDown, value); } }
		public event EventHandler DoubleClick { add { Events.AddHandler(doubleClick, value); } remove { Events.RemoveHandler(doubleClick, value); } }
		public event KeyEventHandler KeyUp { add { Events.AddHandler(keyUp, value); } remove { Events.RemoveHandler(keyUp, value); } }
		/// <summary>Raises the view's event of the given key with the view as sender.</summary>
		protected void Raise(object key, EventArgs e) {
			Delegate d = Events[key];
			if(d == null) return;
			try { d.DynamicInvoke(this, e); } catch(TargetInvocationException ex) { ExceptionDispatchInfo.Capture(ex.InnerException).Throw(); }
		}
		// The grid control passes its mouse and keys on to its main view through these.
		protected internal virtual void OnMouseDown(MouseEventArgs e) { Raise(mouseDown, e); }
		protected internal virtual void OnMouseUp(MouseEventArgs e) { }
		protected internal virtual void OnMouseMove(MouseEventArgs e) { }
		protected internal virtual void OnMouseWheel(MouseEventArgs e) { }
		protected internal virtual void OnDoubleClick(EventArgs e) { Raise(doubleClick, e); }
		protected internal virtual void OnKeyDown(KeyEventArgs e) { }
		protected internal virtual void OnKeyUp(KeyEventArgs e) { Raise(keyUp, e); }
		protected internal virtual void Draw(GraphicsCache cache) { }
		protected internal virtual void OnResize() { LayoutChanged(); }
		protected internal virtual void OnDataSourceChanged() { }
	}

	/// <summary>
	/// A view of rows and columns: it holds the columns, the sort and grouping, the focused and
	/// selected rows, and answers the program's questions about rows through its data controller.
	/// </summary>
	public class ColumnView : BaseView {
		static readonly object focusedRowChanged = new object(), selectionChanged = new object(), columnFilterChanged = new object();
		readonly ColumnViewOptionsBehavior optionsBehavior;
		readonly ColumnViewOptionsSelection optionsSelection;
		readonly ColumnViewOptionsView optionsView;
		readonly HashSet<int> selection = new HashSet<int>();
		int focusedRowHandle = InvalidRowHandle;
		public ColumnView() {
			DataController = new GridDataController(this);
			Columns = new GridColumnCollection(this);
			SortInfo = new GridColumnSortInfoCollection(this);
			optionsBehavior = CreateOptionsBehavior(); optionsSelection = CreateOptionsSelection(); optionsView = CreateOptionsView();
			OptionsFilter = new ColumnViewOptionsFilter();
			foreach(ViewBaseOptions o in new ViewBaseOptions[] { optionsBehavior, optionsSelection, optionsView, OptionsFilter }) o.Changed += delegate { OnOptionsChanged(); };
		}
		protected virtual ColumnViewOptionsBehavior CreateOptionsBehavior() { return new ColumnViewOptionsBehavior(this); }
		protected virtual ColumnViewOptionsSelection CreateOptionsSelection() { return new ColumnViewOptionsSelection(); }
		protected virtual ColumnViewOptionsView CreateOptionsView() { return new ColumnViewOptionsView(); }
		protected virtual void OnOptionsChanged() { LayoutChanged(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ColumnViewOptionsBehavior OptionsBehavior { get { return optionsBehavior; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ColumnViewOptionsSelection OptionsSelection { get { return optionsSelection; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ColumnViewOptionsView OptionsView { get { return optionsView; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ColumnViewOptionsFilter OptionsFilter { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public GridColumnCollection Columns { get; private set; }
		[Browsable(false)] public GridColumnSortInfoCollection SortInfo { get; private set; }
		public int GroupCount { get { return SortInfo.GroupCount; } set { SortInfo.GroupCount = value; } }
		[Browsable(false)] public object DataSource { get { return DataController.DataSource; } }
		[Browsable(false)] public virtual GridColumn FocusedColumn { get { return null; } set { } }
		[Browsable(false)] public virtual bool IsDefaultState { get { return true; } }
		[Browsable(false)] public virtual bool IsDraggingState { get { return false; } }
		[Browsable(false)] public virtual bool IsSizingState { get { return false; } }
		[Browsable(false)] public virtual bool IsEditing { get { return false; } }
		/// <summary>
		/// Always null here, because this stub never opens an in-place editor. In DevExpress it is
		/// the editor control that is currently shown in a cell.
		/// </summary>
		[Browsable(false)] public Control ActiveEditor { get { return null; } }
		[Browsable(false)] public virtual object EditingValue { get; set; }
		[Browsable(false)] public bool EditingValueModified { get { return false; } }

		#region Data
		protected internal override void OnDataSourceChanged() {
			int old = focusedRowHandle;
			selection.Clear();
			DataController.SetDataSource(GridControl == null ? null : GridControl.BindingContext, GridControl == null ? null : GridControl.DataSource, null);
			if(Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns && DataController.List != null) PopulateColumns();
			focusedRowHandle = DataController.GetVisibleRowHandle(0);
			if(OptionsSelection.MultiSelect && IsDataRow(focusedRowHandle)) selection.Add(focusedRowHandle);
			LayoutChanged();
			RaiseFocusedRowChanged(old, focusedRowHandle);
		}
		/// <summary>Reads the data again; the focused row stays on its object where that is still there.</summary>
		public override void RefreshData() {
			object row = GetRow(focusedRowHandle);
			int old = focusedRowHandle, oldIndex = GetVisibleIndex(old);
			DataController.Rebuild();
			int listIndex = row == null || DataController.List == null ? -1 : DataController.List.IndexOf(row), h = old;
			if(listIndex >= 0) h = DataController.GetControllerRow(listIndex);
			if(!IsValidRowHandle(h)) h = RowCount == 0 ? InvalidRowHandle : GetVisibleRowHandle(Math.Max(0, Math.Min(oldIndex, RowCount - 1)));
			selection.RemoveWhere(s => !IsValidRowHandle(s));
			focusedRowHandle = h;
			VisualClientUpdateRows();
			LayoutChanged();
			if(old != h) RaiseFocusedRowChanged(old, h);
		}
		/// <summary>Adds a visible column for each field of the data.</summary>
		public void PopulateColumns() {
			Columns.Clear();
			int i = 0;
			foreach(PropertyDescriptor pd in DataController.GetItemProperties()) {
				if(typeof(IList).IsAssignableFrom(pd.PropertyType) && pd.PropertyType != typeof(string)) continue;
				GridColumn c = Columns.AddField(pd.Name);
				c.Caption = pd.DisplayName;
				c.VisibleIndex = i++;
			}
		}
		internal void OnColumnChanged(GridColumn column, bool data) {
			if(data && DataController != null && DataController.List != null && !IsLoading) { DataController.Rebuild(); if(!IsValidRowHandle(focusedRowHandle)) focusedRowHandle = DataController.GetVisibleRowHandle(0); }
			LayoutChanged();
		}
		internal void OnColumnFilterChanged(GridColumn column) { RefreshData(); RaiseColumnFilterChanged(); }
		[Browsable(false)] public int RowCount { get { return DataController.VisibleCount; } }
		[Browsable(false)] public int DataRowCount { get { return DataController.DataRowCount; } }
		public int FilteredColumnsCount { get { int n = 0; foreach(GridColumn c in Columns) if(!c.FilterInfo.IsEmpty) n++; return n; } }
		public void ClearColumnsFilter() {
			if(FilteredColumnsCount == 0) return;
			foreach(GridColumn c in Columns) c.FilterInfo = ColumnFilterInfo.Empty;
		}
		public bool IsGroupRow(int rowHandle) { return DataController.IsGroupRowHandle(rowHandle); }
		public bool IsDataRow(int rowHandle) { return DataController.IsValidDataRow(rowHandle); }
		public bool IsNewItemRow(int rowHandle) { return rowHandle == -999998; }
		public bool IsValidRowHandle(int rowHandle) { return IsGroupRow(rowHandle) || IsDataRow(rowHandle); }
		public object GetRow(int rowHandle) { return DataController.GetRow(rowHandle); }
		/// <summary>The row handle of a row of the data source, by its index there.</summary>
		public int GetRowHandle(int dataSourceIndex) { int h = DataController.GetControllerRow(dataSourceIndex); return h < 0 ? InvalidRowHandle : h; }
		public int GetDataSourceRowIndex(int rowHandle) { return DataController.GetListSourceRowIndex(rowHandle); }
		public int GetVisibleRowHandle(int visibleIndex) { return DataController.GetVisibleRowHandle(visibleIndex); }
		public int GetVisibleIndex(int rowHandle) { return DataController.GetVisibleIndex(rowHandle); }
		public int GetRowLevel(int rowHandle) { return DataController.GetRowLevel(rowHandle); }
		public int GetParentRowHandle(int rowHandle) { return DataController.GetParentRowHandle(rowHandle); }
		public int GetPrevVisibleRow(int rowHandle) { int i = GetVisibleIndex(rowHandle); return i <= 0 ? InvalidRowHandle : GetVisibleRowHandle(i - 1); }
		public object GetRowCellValue(int rowHandle, GridColumn column) { return DataController.GetRowValue(rowHandle, column); }
		public object GetRowCellValue(int rowHandle, string fieldName) { return DataController.GetListValue(GetDataSourceRowIndex(rowHandle), fieldName); }
		public string GetRowCellDisplayText(int rowHandle, GridColumn column) { return GetDisplayText(column, GetRowCellValue(rowHandle, column)); }
		protected void SetRowCellValueCore(int rowHandle, GridColumn column, object value, bool fromEditor) {
			if(column == null) return;
			DataController.SetListValue(GetDataSourceRowIndex(rowHandle), column.FieldName, value);
			RefreshRow(rowHandle);
		}
		/// <summary>The first data row from startRowHandle on whose cell equals the value, or InvalidRowHandle.</summary>
		public int LocateByValue(int startRowHandle, GridColumn column, object value) {
			for(int h = Math.Max(0, startRowHandle); h < DataRowCount; h++) if(Equals(GetRowCellValue(h, column), value)) return h;
			return InvalidRowHandle;
		}
		/// <summary>A cell's text: through the column's editor settings when it has some, else its display format.</summary>
		public string GetDisplayText(GridColumn column, object value) {
			if(column == null) return "";
			if(column.ColumnEdit != null) return column.ColumnEdit.GetDisplayText(column.DisplayFormat.IsEmpty ? column.ColumnEdit.DisplayFormat : column.DisplayFormat, value);
			return column.DisplayFormat.GetDisplayText(value);
		}
		protected string GetFilterDisplayTextByColumn(GridColumn column, object value) { return GetDisplayText(column, value); }
		public RepositoryItem GetRowCellRepositoryItem(int rowHandle, GridColumn column) { return column == null ? null : column.ColumnEdit; }
		public virtual void RefreshRow(int rowHandle) { InvalidateRow(rowHandle); }
		/// <summary>
		/// Repaints the whole grid control in this stub. DevExpress repaints only the area of the
		/// given row, and RefreshRow there also re-reads that row's values.
		/// </summary>
		public virtual void InvalidateRow(int rowHandle) { if(GridControl != null) GridControl.Invalidate(); }
		protected virtual void MakeRowVisibleCore(int rowHandle, bool invalidate) { }
		protected internal virtual IList GetChildDataView(int rowHandle, int relationIndex) { return null; }
		protected internal virtual void SetTopRowIndexDirty() { }
		#endregion

		#region Focus and selection
		[Browsable(false)] public int FocusedRowHandle {
			get { return focusedRowHandle; }
			set { SetFocusedRowHandle(value, true); }
		}
		/// <summary>Moves the focus; with multiple selection the focused row becomes the one selected row.</summary>
		protected internal void SetFocusedRowHandle(int value, bool selectFocused) {
			if(!IsValidRowHandle(value)) value = RowCount == 0 ? InvalidRowHandle : focusedRowHandle;
			if(value == focusedRowHandle) return;
			int old = focusedRowHandle;
			focusedRowHandle = value;
			if(selectFocused && OptionsSelection.MultiSelect) { selection.Clear(); if(IsDataRow(value)) selection.Add(value); RaiseSelectionChanged(CollectionChangeAction.Refresh, value); }
			if(IsValidRowHandle(value)) MakeRowVisibleCore(value, false);
			LayoutChanged();
			RaiseFocusedRowChanged(old, value);
		}
		public void MoveFirst() { FocusedRowHandle = GetVisibleRowHandle(0); }
		public void MoveLast() { FocusedRowHandle = GetVisibleRowHandle(RowCount - 1); }
		public void MoveLastVisible() { MoveLast(); }
		/// <summary>The selected data rows in display order; without multiple selection, the focused row.</summary>
		public int[] GetSelectedRows() {
			if(!OptionsSelection.MultiSelect) return IsDataRow(FocusedRowHandle) ? new int[] { FocusedRowHandle } : new int[0];
			List<int> r = new List<int>(selection);
			r.Sort((a, b) => GetVisibleIndex(a).CompareTo(GetVisibleIndex(b)));
			return r.ToArray();
		}
		[Browsable(false)] public int SelectedRowsCount { get { return GetSelectedRows().Length; } }
		public bool IsRowSelected(int rowHandle) { return OptionsSelection.MultiSelect ? selection.Contains(rowHandle) : rowHandle == FocusedRowHandle; }
		public void SelectRow(int rowHandle) { if(OptionsSelection.MultiSelect && IsDataRow(rowHandle) && selection.Add(rowHandle)) SelectionDone(CollectionChangeAction.Add, rowHandle); }
		public void UnselectRow(int rowHandle) { if(selection.Remove(rowHandle)) SelectionDone(CollectionChangeAction.Remove, rowHandle); }
		public void InvertRowSelection(int rowHandle) { if(IsRowSelected(rowHandle)) UnselectRow(rowHandle); else SelectRow(rowHandle); }
		public void ClearSelection() { if(selection.Count == 0) return; selection.Clear(); SelectionDone(CollectionChangeAction.Refresh, InvalidRowHandle); }
		public void SelectAll() {
			if(!OptionsSelection.MultiSelect) return;
			for(int h = 0; h < DataRowCount; h++) selection.Add(h);
			SelectionDone(CollectionChangeAction.Refresh, InvalidRowHandle);
		}
		/// <summary>Selects the visible data rows between two rows, both included.</summary>
		public void SelectRange(int startRowHandle, int endRowHandle) {
			int a = GetVisibleIndex(startRowHandle), b = GetVisibleIndex(endRowHandle);
			if(!OptionsSelection.MultiSelect || a < 0 || b < 0) return;
			for(int i = Math.Min(a, b); i <= Math.Max(a, b); i++) { int h = GetVisibleRowHandle(i); if(IsDataRow(h)) selection.Add(h); }
			SelectionDone(CollectionChangeAction.Refresh, InvalidRowHandle);
		}
		void SelectionDone(CollectionChangeAction action, int rowHandle) { LayoutChanged(); RaiseSelectionChanged(action, rowHandle); }
		/// <summary>Removes the selected rows (or the focused row) from the data source.</summary>
		public void DeleteSelectedRows() {
			IList list = DataController.List;
			if(list == null || list.IsReadOnly || list.IsFixedSize) return;
			List<int> indexes = new List<int>();
			foreach(int h in GetSelectedRows()) indexes.Add(GetDataSourceRowIndex(h));
			indexes.Sort();
			selection.Clear();
			for(int i = indexes.Count - 1; i >= 0; i--) if(indexes[i] >= 0 && indexes[i] < list.Count) list.RemoveAt(indexes[i]);
			RefreshData();
		}
		/// <summary>
		/// Does nothing here. In DevExpress it discards the unsaved changes of the focused row.
		/// </summary>
		public void CancelUpdateCurrentRow() { }
		#endregion

		#region Editing (cells are shown, not edited in place)
		/// <summary>
		/// Always returns true without saving anything. In DevExpress, PostEditor writes the active
		/// editor's value into the cell.
		/// </summary>
		public virtual bool PostEditor() { return true; }
		/// <summary>
		/// Opens nothing here. In DevExpress it opens the in-place editor for the focused cell.
		/// </summary>
		public virtual void ShowEditor() { }
		protected bool ValidateEditor() { return true; }
		protected object ExtractEditingValue(GridColumn column, object value) { return value; }
		/// <summary>
		/// Always false in this stub, so no cell ever opens an editor. DevExpress instead decides
		/// from the column's options and editor settings.
		/// </summary>
		protected bool GetCanShowEditor(GridColumn column) { return false; }
		#endregion

		#region Data client notifications
		protected virtual void VisualClientUpdateRowIndexes(int newTopRowIndex) { }
		protected virtual void VisualClientUpdateRows() { }
		protected virtual void VisualClientUpdateLayout() { }
		protected virtual void VisualClientUpdateScrollBar() { }
		protected virtual void VisualClientUpdateTotalSummary() { }
		protected virtual int VisualClientTopRowIndex { get { return 0; } }
		protected virtual int VisualClientPageRowCount { get { return 0; } }
		protected virtual void UpdateViewSpecificStyles() { }
		protected void UpdateBorderAppearance(AppearanceObject appearance) { }
		#endregion

		#region Events
		public event FocusedRowChangedEventHandler FocusedRowChanged { add { Events.AddHandler(focusedRowChanged, value); } remove { Events.RemoveHandler(focusedRowChanged, value); } }
		public event SelectionChangedEventHandler SelectionChanged { add { Events.AddHandler(selectionChanged, value); } remove { Events.RemoveHandler(selectionChanged, value); } }
		public event EventHandler ColumnFilterChanged { add { Events.AddHandler(columnFilterChanged, value); } remove { Events.RemoveHandler(columnFilterChanged, value); } }
		protected void RaiseFocusedRowChanged(int prev, int focused) { Raise(focusedRowChanged, new FocusedRowChangedEventArgs(prev, focused)); }
		protected void RaiseSelectionChanged(CollectionChangeAction action, int rowHandle) { Raise(selectionChanged, new SelectionChangedEventArgs(action, rowHandle)); }
		protected void RaiseColumnFilterChanged() { Raise(columnFilterChanged, EventArgs.Empty); }
		protected void RaiseInitNewRow(InitNewRowEventArgs e) { }
		protected void RaiseRowUpdated(RowObjectEventArgs e) { }
		protected void RaiseValidateRow(ValidateRowEventArgs e) { }
		protected void DoFocusedColumnChanged(GridColumn prev, GridColumn focused) { LayoutChanged(); }
		protected void OnPostRowException(ControllerRowExceptionEventArgs e) { if(e.Action == ExceptionAction.ThrowException) throw e.Exception; }
		#endregion
	}

	#region Event data and delegates
	public class RowEventArgs : EventArgs {
		public RowEventArgs(int rowHandle) { RowHandle = rowHandle; }
		public int RowHandle { get; private set; }
	}
	public delegate void RowEventHandler(object sender, RowEventArgs e);
	public class RowAllowEventArgs : RowEventArgs {
		public RowAllowEventArgs(int rowHandle, bool allow) : base(rowHandle) { Allow = allow; }
		public bool Allow { get; set; }
	}
	public delegate void RowAllowEventHandler(object sender, RowAllowEventArgs e);
	public class RowObjectEventArgs : RowEventArgs {
		public RowObjectEventArgs(int rowHandle, object row) : base(rowHandle) { Row = row; }
		public object Row { get; private set; }
	}


	public class ValidateRowEventArgs : RowObjectEventArgs {
		public ValidateRowEventArgs(int rowHandle, object row) : base(rowHandle, row) { Valid = true; ErrorText = ""; }
		public bool Valid { get; set; }
		public string ErrorText { get; set; }
	}
	public class FocusedRowChangedEventArgs : EventArgs {
		public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
		public int PrevFocusedRowHandle { get; private set; }
		public int FocusedRowHandle { get; private set; }
	}
	public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
	public class ColumnEventArgs : EventArgs {
		public ColumnEventArgs(GridColumn column) { Column = column; }
		public GridColumn Column { get; private set; }
	}
	public delegate void ColumnEventHandler(object sender, ColumnEventArgs e);
	public class CustomColumnSortEventArgs : EventArgs { }
	public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);

	/// <summary>What a custom-draw handler gets: where to draw, with what, and a flag to skip the default drawing.</summary>
	public class CustomDrawEventArgs : EventArgs {
		public CustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) { Cache = cache; Bounds = bounds; Appearance = appearance; }
		public GraphicsCache Cache { get; private set; }
		public Graphics Graphics { get { return Cache.Graphics; } }
		public Rectangle Bounds { get; private set; }
		public AppearanceObject Appearance { get; private set; }
		public bool Handled { get; set; }
	}
	public delegate void CustomDrawEventHandler(object sender, CustomDrawEventArgs e);
	public class RowCellCustomDrawEventArgs : CustomDrawEventArgs {
		public RowCellCustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText) : base(cache, bounds, appearance) { RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; }
		public int RowHandle { get; private set; }
		public GridColumn Column { get; private set; }
		public object CellValue { get; private set; }
		public string DisplayText { get; set; }
	}
	public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);
	public class RowObjectCustomDrawEventArgs : CustomDrawEventArgs {
		public RowObjectCustomDrawEventArgs(GraphicsCache cache, int rowHandle, ObjectInfoArgs info, AppearanceObject appearance) : base(cache, info.Bounds, appearance) { RowHandle = rowHandle; Info = info; }
		public int RowHandle { get; private set; }
		public ObjectInfoArgs Info { get; private set; }
	}
	public delegate void RowObjectCustomDrawEventHandler(object sender, RowObjectCustomDrawEventArgs e);

	public class DragObjectStartEventArgs : EventArgs {
		public DragObjectStartEventArgs() { Allow = true; }
		public bool Allow { get; set; }
	}
	public delegate void DragObjectStartEventHandler(object sender, DragObjectStartEventArgs e);
	public class DragObjectOverEventArgs : EventArgs { }
	public delegate void DragObjectOverEventHandler(object sender, DragObjectOverEventArgs e);
	public class DragObjectDropEventArgs : DragObjectOverEventArgs { }
	public delegate void DragObjectDropEventHandler(object sender, DragObjectDropEventArgs e);
	#endregion
}

namespace DevExpress.XtraGrid.Views.Base.ViewInfo {
	public enum ScrollBarPresence { Auto, Visible, Hidden }
	public class BaseViewInfo {
		public static readonly Point EmptyPoint = new Point(-10000, -10000);
	}
}
