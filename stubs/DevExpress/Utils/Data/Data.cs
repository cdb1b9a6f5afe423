// Stand-in for the DevExpress core library: data-controller contracts, sort order, selection and
// filter criteria (DevExpress.Data, DevExpress.Data.Filtering, DevExpress.Data.Details, DevExpress.Accessibility).
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;

namespace DevExpress.Data {
	public enum ColumnSortOrder { None, Ascending, Descending }

	public class ControllerRowEventArgs : EventArgs {
		public ControllerRowEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
		public int RowHandle { get; private set; }
		public object Row { get; private set; }
	}
	public class ValidateControllerRowEventArgs : ControllerRowEventArgs {
		public ValidateControllerRowEventArgs(int rowHandle, object row) : base(rowHandle, row) { Valid = true; ErrorText = ""; }
		public bool Valid { get; set; }
		public string ErrorText { get; set; }
	}
	public enum ExceptionAction { ThrowException, DisplayError, NoAction, RetryAction }
	public class ControllerRowExceptionEventArgs : ControllerRowEventArgs {
		public ControllerRowExceptionEventArgs(int rowHandle, object row, Exception exception) : base(rowHandle, row) { Exception = exception; Action = ExceptionAction.ThrowException; }
		public Exception Exception { get; private set; }
		public ExceptionAction Action { get; set; }
	}
	public class ControllerRowCellExceptionEventArgs : ControllerRowExceptionEventArgs {
		public ControllerRowCellExceptionEventArgs(int rowHandle, object row, int column, Exception exception) : base(rowHandle, row, exception) { Column = column; }
		public int Column { get; private set; }
	}

	/// <summary>What a bound control is told by the object that walks its data rows.</summary>
	public interface IDataControllerValidationSupport {
		System.Windows.Forms.Control BoundControl { get; }
		void OnStartNewItemRow();
		void OnEndNewItemRow();
		void OnBeginCurrentRowEdit();
		void OnCurrentRowUpdated(ControllerRowEventArgs e);
		void OnValidatingCurrentRow(ValidateControllerRowEventArgs e);
		void OnPostRowException(ControllerRowExceptionEventArgs e);
		void OnPostCellException(ControllerRowCellExceptionEventArgs e);
		void OnCurrentControllerRowChanged();
		void OnControllerItemChanged(ListChangedEventArgs e);
	}
	public interface IDataControllerRelationSupport {
		string GetRelationName(string name, int controllerRow, int relationIndex);
		string GetRelationDisplayName(string displayName, int controllerRow, int relationIndex);
		bool IsMasterRowEmpty(bool isEmpty, int controllerRow, int relationIndex);
		IList GetDetailList(int controllerRow, int relationIndex);
		int GetRelationCount(int relationCount, int controllerRow);
	}

	public class SelectionChangedEventArgs : EventArgs {
		public SelectionChangedEventArgs() : this(CollectionChangeAction.Refresh, -1) { }
		public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
		public CollectionChangeAction Action { get; private set; }
		public int ControllerRow { get; private set; }
	}
	public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

	public class CustomSummaryEventArgs : EventArgs {
		public int RowHandle { get; set; }
		public object FieldValue { get; set; }
		public object TotalValue { get; set; }
		public object Item { get; set; }
		public bool IsTotalSummary { get; set; }
	}
	public delegate void CustomSummaryEventHandler(object sender, CustomSummaryEventArgs e);
	public class CustomSummaryExistEventArgs : EventArgs {
		public CustomSummaryExistEventArgs() { Exists = true; }
		public int GroupRowHandle { get; set; }
		public int GroupLevel { get; set; }
		public object Item { get; set; }
		public bool Exists { get; set; }
	}
	public delegate void CustomSummaryExistEventHandler(object sender, CustomSummaryExistEventArgs e);
}

namespace DevExpress.Data.Details {
	/// <summary>One detail (child list) of a master row, and what shows it.</summary>
	public class DetailInfo {
		public DetailInfo(MasterRowInfo masterRow, int relationIndex, IList detailList) { MasterRow = masterRow; RelationIndex = relationIndex; DetailList = detailList; }
		public MasterRowInfo MasterRow { get; private set; }
		public int RelationIndex { get; private set; }
		public IList DetailList { get; set; }
		public object DetailOwner { get; set; }
	}
	/// <summary>A master row with the details opened for it; one of them is shown.</summary>
	public class MasterRowInfo {
		readonly ArrayList details = new ArrayList();
		DetailInfo visible;
		public MasterRowInfo() { }
		public MasterRowInfo(int parentControllerRow) { ParentControllerRow = parentControllerRow; }
		public int ParentControllerRow { get; private set; }
		public ArrayList DetailInfo { get { return details; } }
		/// <summary>The detail of the relation, or with -1 the one shown.</summary>
		public DetailInfo FindDetail(int relationIndex) { if(relationIndex == -1) return visible; foreach(DetailInfo d in details) if(d.RelationIndex == relationIndex) return d; return null; }
		public void MakeDetailVisible(DetailInfo detail) { if(!details.Contains(detail)) details.Add(detail); visible = detail; }
		public void MakeDetailVisible(int relationIndex) { DetailInfo d = FindDetail(relationIndex); if(d != null) visible = d; }
	}
}

namespace DevExpress.Data.Filtering {
	/// <summary>A filter condition; ToString gives its criteria text.</summary>
	public abstract class CriteriaOperator {
		public static string ToString(CriteriaOperator criteria) { return ReferenceEquals(criteria, null) ? "" : criteria.ToString(); }
		protected static string ValueText(object value) {
			if(value == null || value is DBNull) return "null";
			if(value is string) return "'" + ((string)value).Replace("'", "''") + "'";
			if(value is DateTime) return "#" + ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "#";
			if(value is bool) return (bool)value ? "True" : "False";
			IFormattable f = value as IFormattable;
			return f != null ? f.ToString(null, CultureInfo.InvariantCulture) : value.ToString();
		}
	}
	public class OperandProperty : CriteriaOperator {
		public OperandProperty(string propertyName) { PropertyName = propertyName; }
		public string PropertyName { get; set; }
		public override string ToString() { return "[" + PropertyName + "]"; }
	}
	public class OperandValue : CriteriaOperator {
		public OperandValue(object value) { Value = value; }
		public object Value { get; set; }
		public override string ToString() { return ValueText(Value); }
	}
	public enum BinaryOperatorType { Equal, NotEqual, Greater, Less, LessOrEqual, GreaterOrEqual, Like, BitwiseAnd, BitwiseOr, BitwiseXor, Divide, Modulo, Multiply, Plus, Minus }
	public class BinaryOperator : CriteriaOperator {
		public BinaryOperator(string propertyName, object value, BinaryOperatorType type) : this(new OperandProperty(propertyName), new OperandValue(value), type) { }
		public BinaryOperator(CriteriaOperator left, CriteriaOperator right, BinaryOperatorType type) { LeftOperand = left; RightOperand = right; OperatorType = type; }
		public CriteriaOperator LeftOperand { get; set; }
		public CriteriaOperator RightOperand { get; set; }
		public BinaryOperatorType OperatorType { get; set; }
		static readonly string[] signs = { "=", "<>", ">", "<", "<=", ">=", "Like", "&", "|", "^", "/", "%", "*", "+", "-" };
		public override string ToString() { return LeftOperand + " " + signs[(int)OperatorType] + " " + RightOperand; }
	}
}

namespace DevExpress.Accessibility {
	/// <summary>What a grid tells accessibility clients.</summary>
	public interface IAccessibleGrid {
		int HeaderCount { get; }
		int RowCount { get; }
		int SelectedRow { get; }
		DevExpress.XtraEditors.ScrollBarBase HScroll { get; }
	}
}
