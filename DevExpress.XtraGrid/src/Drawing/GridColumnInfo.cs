/*
 * Holds the per-column layout and paint state that the grid's header and panel painters read.
 * GridColumnInfo stores placement flags and the row span for one column, and takes its default
 * value alignment lazily from that column. GridColumnInfoArgs wraps a column for header painting:
 * its constructor builds a GridColumnInfo, fills the inner elements from the column's view and
 * sets the caption. GridFilterPanelInfoArgs holds the filter panel's text, button infos and the
 * bounds computed by layout. GridObjectPainter gives derived painters access to a
 * GridElementsPainter.
 */
using System;
using System.Drawing;
using DevExpress.Data;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid.Drawing;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.Utils;
using System.Windows.Forms;
using DevExpress.XtraEditors.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public class GridColumnInfo {
		/// <summary>
		/// The constructor sets the defaults: both borders allowed, one row starting at row 0, cell
		/// index -1 and a centered location.
		/// </summary>
		bool allowBottomBorder, allowRightBorder, bottomColumn, validateCoord, allowEffects, inGroup;
		int rowCount, startRow, cellIndex;
		GridColumnLocation location;
		HorzAlignment defaultValueAlignment;
		GridColumn column;
		public GridColumnInfo(GridColumn column) {
			this.column = column;
			bottomColumn = true;
			cellIndex = -1;
			allowBottomBorder = allowRightBorder = true;
			startRow = 0;
			rowCount = 1;
			allowEffects = true;
			inGroup = false;
			defaultValueAlignment = HorzAlignment.Default;
			validateCoord = true;
			location = GridColumnLocation.Center;
		}
		public GridColumnLocation Location {
			get { return location;} 
			set { location = value; }
		}
		public int CellIndex {
			get { return cellIndex;} 
			set { cellIndex = value; }
		}
		public int StartRow {
			get { return startRow;}
			set { startRow = value;}
		}
		public int RowCount {
			get { return rowCount;}
			set { rowCount = value;}
		}
		public bool BottomColumn {
			get { return bottomColumn; } 
			set { bottomColumn = value; }
		}
		public bool AllowBottomBorder {
			get { return allowBottomBorder; } 
			set { allowBottomBorder = value; }
		}
		public bool AllowRightBorder {
			get { return allowRightBorder; } 
			set { allowRightBorder = value; }
		}
		public bool AllowEffects {
			get { return allowEffects; } 
			set { allowEffects = value; }
		}
		public bool ValidateCoord {
			get { return validateCoord; } 
			set { validateCoord = value; }
		}
		public bool InGroup {
			get { return inGroup; } 
			set { inGroup = value; }
		}
		public GridColumn Column {
			get { return column; }
			set { column = value; }
		}
		public DevExpress.Utils.HorzAlignment DefaultValueAlignment {
			// The first read with a column present copies the column's alignment and caches it, so
			// later changes to the column are not picked up until Default is set again; with no
			// column the value stays Default.
			get { if(defaultValueAlignment == HorzAlignment.Default && Column != null) defaultValueAlignment = Column.DefaultValueAlignment; return defaultValueAlignment; } 
			set { defaultValueAlignment = value; }
		}
	}
	
	/// <summary>
	/// A class that supplies information required to paint/calc bounds of the GridColumn's object
	/// </summary>
	public class GridColumnInfoArgs : HeaderObjectInfoArgs {
		GridColumn column;
		GridColumnInfoType type;
		GridColumnInfo info;
		object tag;
		bool customizationForm;
		public GridColumnInfoArgs(GridColumn column) : this(null, column) {}
		public GridColumnInfoArgs(GraphicsCache cache, GridColumn column) {
			customizationForm = false;
			Cache = cache;
			tag = null;
			type = GridColumnInfoType.Column;
			this.column = column;
			info = new GridColumnInfo(column);
			// Runs after column and info are set because it reads Column and its View.
			// UpdateCaption then runs last, so a column with ShowCaption off gets an empty caption
			// even though CreateInnerCollection assigned one.
			CreateInnerCollection();
			UpdateCaption();
		}
		protected void UpdateCaption() {
			// The caption shows when the column allows it or when the header is drawn in the
			// customization form; a null column gives an empty caption.
			Caption = Column != null && (Column.OptionsColumn.ShowCaption || CustomizationForm) ? Column.Caption : "";
		}
		public bool CustomizationForm {
			get { return customizationForm;  }
			// Recomputes the caption at once, so toggling this flag changes the text without
			// rebuilding the inner elements.
			set { customizationForm = value; UpdateCaption(); }
		}
		protected DevExpress.XtraGrid.Views.Grid.GridView View { 
		    get { return (Column == null ? null : Column.View as DevExpress.XtraGrid.Views.Grid.GridView); } 
		}
		protected virtual GridElementsPainter ElementsPainter { 
			// Null when the column has no GridView or the view has no painter.
			get { return (View == null || View.Painter == null ? null : (View.Painter as GridPainter).ElementsPainter); } 
		}
		public virtual void CreateInnerCollection() {
			// Clears first, so repeated calls rebuild the elements instead of appending; with no
			// column or no grid view the collection stays empty.
			InnerElements.Clear();
			if(Column == null || View == null) return;
			// Elements are added in this order: the sort glyph for sorted columns only, the filter
			// button when the view allows one, then the column image placed by ImageAlignment.
			if(Column.SortOrder != ColumnSortOrder.None) InnerElements.Add(ElementsPainter.SortedShape, new SortedShapeObjectInfoArgs());
			if(View.CanShowFilterButton(Column)) {
				InnerElements.Add(ElementsPainter.FilterButton, new DevExpress.XtraEditors.Drawing.GridFilterButtonInfoArgs());
			}
			Caption = Column.Caption;
			InnerElements.Add(new DrawElementInfo(new GlyphElementPainter(),
				new GlyphElementInfoArgs(Column.Images, Column.ImageIndex, null),
				Column.ImageAlignment));
		}
		
		public GridColumnInfo Info { get { return info; } }
		public virtual object Tag { get { return tag; } set { tag = value; } }
		public GridColumnInfoType Type { 
			get { return type; } 
			set { type = value; }
		}
		public virtual GridColumn Column { 
			get { return column; } 
			// Keeps the inner GridColumnInfo pointing at the same column; the inner elements and
			// caption are not rebuilt here.
			set { column = value; info.Column = value; }
		}
	}
	
	public class GridFilterPanelInfoArgs : StyleObjectInfoArgs {
		DevExpress.Utils.Drawing.CheckObjectInfoArgs activeButtonInfo;
		ObjectState textState;
		EditorButtonObjectInfoArgs closeButtonInfo, mruButtonInfo;
		Rectangle textBounds;
		string displayText;
		/// <summary>
		/// The filter starts active, and the close, MRU and active buttons all start enabled.
		/// </summary>
		bool showCloseButton, showActiveButton, allowMRU, filterActive = true;
		public GridFilterPanelInfoArgs() {
			// The button infos are created once and exposed read-only; the painter writes their
			// bounds during layout.
			closeButtonInfo = new EditorButtonObjectInfoArgs(new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close), null);
			mruButtonInfo = new EditorButtonObjectInfoArgs(new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.FileOpenDropDown), null);
			activeButtonInfo = new DevExpress.Utils.Drawing.CheckObjectInfoArgs(null);
			displayText = "";
			allowMRU = showActiveButton = showCloseButton = true;
			textBounds = Rectangle.Empty;
			textState = ObjectState.Normal;
		}
		public ObjectState TextState { get { return textState; } set { textState = value; } }
		public EditorButtonObjectInfoArgs CloseButtonInfo { get { return closeButtonInfo; } }
		public EditorButtonObjectInfoArgs MRUButtonInfo { get { return mruButtonInfo; } }
		public DevExpress.Utils.Drawing.CheckObjectInfoArgs ActiveButtonInfo { get { return activeButtonInfo; } }
		public string DisplayText { get { return displayText; } set { displayText = value; } }
		public bool ShowCloseButton { get { return showCloseButton; } set { showCloseButton = value; } }
		public bool AllowMRU { get { return allowMRU; } set { allowMRU = value; } }
		public bool ShowActiveButton { get { return showActiveButton; } set { showActiveButton = value; } }
		public bool FilterActive { get { return filterActive; } set { filterActive = value; } }
		public Rectangle TextBounds { get { return textBounds; } set { textBounds = value; } }
	}
	/// <summary>
	/// a class that defines the main interface for all painters/calcinfo of the grid elements
	/// </summary>
	public class GridObjectPainter : ObjectPainter {
		GridElementsPainter elementsPainter;
		public GridObjectPainter(GridElementsPainter elementsPainter) {
			this.elementsPainter = elementsPainter;
		} 
		public GridElementsPainter ElementsPainter { get { return elementsPainter; } }
	}
}
