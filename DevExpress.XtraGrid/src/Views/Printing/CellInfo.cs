/*
 * A plain data holder that groups what describes one cell (its column, row handle, edit value,
 * appearance and repository item) into public mutable fields with no behaviour of its own.
 */
namespace DevExpress.XtraGrid.Views.Printing {
	using System.Diagnostics.CodeAnalysis;
	using System.Drawing.Design;
	using DevExpress.Data;
	using DevExpress.Data.Selection;
	using DevExpress.Utils;
	using DevExpress.Utils.Serializing;	
	using DevExpress.XtraEditors.Repository;
	using DevExpress.XtraGrid.Columns;
	public class CellInfo {
		public GridColumn Column = null;
		public int RowHandle;
		public RepositoryItem Item = null;
		public object EditValue;
		public AppearanceObject Appearance;
		public CellInfo(GridColumn column, int rowHandle, object editValue, AppearanceObject appearance, RepositoryItem item) {
			Column = column;
			Appearance = appearance;
			RowHandle = rowHandle;
			Item = item;
			EditValue = editValue;
		}
	}
}
