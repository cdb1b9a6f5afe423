// Stand-in for the rest of DevExpress.XtraGrid: the grid control (DevExpress.XtraGrid), written from
// the calls of the fragment and the program. It shows its main view, which paints it and takes its input.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid {
	[ToolboxItem(true)]
	public class GridControl : Control, ISupportInitialize {
		public const int InvalidRowHandle = int.MinValue;
		BaseView mainView;
		object dataSource;
		public GridControl() {
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.Selectable, true);
			ViewCollection = new ViewRepositoryCollection();
			RepositoryItems = new RepositoryItemCollection(this);
			LookAndFeel = new UserLookAndFeel(this);
			EmbeddedNavigator = new ControlNavigator();
			LevelTree = new GridLevelNode();
			EditorHelper = new GridEditorHelper();
			BackColor = SystemColors.Window;
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ViewRepositoryCollection ViewCollection { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public RepositoryItemCollection RepositoryItems { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public ControlNavigator EmbeddedNavigator { get; private set; }
		[Browsable(false)] public GridLevelNode LevelTree { get; private set; }
		public bool ShowOnlyPredefinedDetails { get; set; }
		[Browsable(false)] public GridEditorHelper EditorHelper { get; private set; }
		[Browsable(false)] public BaseView DefaultView { get { return MainView; } }
		/// <summary>
		/// The setter ignores its value in this stub, and the getter always returns MainView. In
		/// DevExpress, setting FocusedView moves the focus to that view, and the getter returns
		/// whichever view (master or detail) has the focus.
		/// </summary>
		[Browsable(false)] public BaseView FocusedView { get { return MainView; } set { } }
		public BaseView MainView {
			get { return mainView; }
			set {
				if(mainView == value) return;
				mainView = value;
				if(value != null) { if(!ViewCollection.Contains(value)) ViewCollection.Add(value); value.GridControl = this; value.OnDataSourceChanged(); }
				Invalidate();
			}
		}
		/// <summary>A list, a DataTable or DataView, a DataSet with DataMember, or any enumerable.</summary>
		[AttributeProvider(typeof(IListSource)), DefaultValue(null)]
		public object DataSource {
			get { return dataSource; }
			set { if(dataSource == value) return; dataSource = value; if(MainView != null) MainView.OnDataSourceChanged(); }
		}
		public void RegisterView(BaseView view) { if(view != null && !ViewCollection.Contains(view)) ViewCollection.Add(view); }
		public void BeginInit() { }
		public void EndInit() { if(MainView != null) MainView.LayoutChanged(); }

		protected override void OnPaint(PaintEventArgs e) {
			using(GraphicsCache cache = new GraphicsCache(e.Graphics)) {
				if(MainView != null) MainView.Draw(cache);
				else e.Graphics.Clear(BackColor);
			}
		}
		protected override void OnResize(EventArgs e) { base.OnResize(e); if(MainView != null) MainView.OnResize(); }
		protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); if(MainView != null) MainView.LayoutChanged(); }
		protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
		protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }
		protected override void OnMouseDown(MouseEventArgs e) { if(CanFocus && !Focused) Focus(); if(MainView != null) MainView.OnMouseDown(e); base.OnMouseDown(e); }
		protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); if(MainView != null) MainView.OnMouseUp(e); }
		protected override void OnMouseMove(MouseEventArgs e) { base.OnMouseMove(e); if(MainView != null) MainView.OnMouseMove(e); }
		protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); if(MainView != null) MainView.OnMouseWheel(e); }
		protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); if(MainView != null) MainView.OnDoubleClick(e); }
		protected override void OnKeyDown(KeyEventArgs e) { if(MainView != null) MainView.OnKeyDown(e); base.OnKeyDown(e); }
		protected override void OnKeyUp(KeyEventArgs e) { if(MainView != null) MainView.OnKeyUp(e); base.OnKeyUp(e); }
		protected override bool IsInputKey(Keys keyData) {
			switch(keyData & Keys.KeyCode) { case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.PageUp: case Keys.PageDown: case Keys.Home: case Keys.End: return true; }
			return base.IsInputKey(keyData);
		}
		protected override void Dispose(bool disposing) { if(disposing) LookAndFeel.Dispose(); base.Dispose(disposing); }
	}

	/// <summary>The views a grid control owns.</summary>
	public class ViewRepositoryCollection : CollectionBase {
		public int Add(BaseView view) { return List.Add(view); }
		public void AddRange(BaseView[] views) { foreach(BaseView v in views) if(!Contains(v)) Add(v); }
		public bool Contains(BaseView view) { return List.Contains(view); }
	}

	/// <summary>The record navigator under the grid; it is not shown here, its settings are kept.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class ControlNavigator {
		public ControlNavigator() { Name = ""; }
		public string Name { get; set; }
	}

	/// <summary>A level of the master-detail tree: which view shows the details of a relation.</summary>
	public class GridLevelNode {
		public GridLevelNode() { Nodes = new ArrayList(); RelationName = ""; }
		public string RelationName { get; set; }
		public BaseView LevelTemplate { get; set; }
		public ArrayList Nodes { get; private set; }
		public bool HasChildren { get { return Nodes.Count > 0; } }
		public BaseView GetChildTemplate(string relationName) { foreach(GridLevelNode n in Nodes) if(n.RelationName == relationName) return n.LevelTemplate; return null; }
	}

	/// <summary>Counts the sections in which closing an in-place editor may be refused.</summary>
	public class GridEditorHelper {
		int allowHide;
		public void BeginAllowHideException() { allowHide++; }
		public void EndAllowHideException() { allowHide--; }
	}
}
