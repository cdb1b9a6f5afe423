// Stand-in for the DevExpress core library: data-controller contracts, sort order, selection and
// filter criteria (DevExpress.Data, DevExpress.Data.Filtering, DevExpress.Data.Details, DevExpress.Accessibility).
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;

namespace DevExpress.Data {
	public enum ColumnSortOrder { None, Ascending, Descending }

	/// <summary>
	/// This stub has no constructor, so RowHandle stays 0 and Row stays null on every instance, as
	/// does Exception on the derived classes, unlike DevExpress, which fills them in when it raises
	/// the event.
	/// </summary>
	public class ControllerRowEventArgs : EventArgs {
		public int RowHandle { get; private set; }
		public object Row { get; private set; }
	}
	public class ValidateControllerRowEventArgs : ControllerRowEventArgs {
		public bool Valid { get; set; }
		public string ErrorText { get; set; }
	}
	public enum ExceptionAction { ThrowException }
	public class ControllerRowExceptionEventArgs : ControllerRowEventArgs {
		public Exception Exception { get; private set; }
		public ExceptionAction Action { get; set; }
	}
	public class ControllerRowCellExceptionEventArgs : ControllerRowExceptionEventArgs {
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
		public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
		public CollectionChangeAction Action { get; private set; }
		public int ControllerRow { get; private set; }
	}
	public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

	public class CustomSummaryEventArgs : EventArgs {
	}
	public delegate void CustomSummaryEventHandler(object sender, CustomSummaryEventArgs e);
	public class CustomSummaryExistEventArgs : EventArgs {
	}
	public delegate void CustomSummaryExistEventHandler(object sender, CustomSummaryExistEventArgs e);
}

namespace DevExpress.Data.Details {
	/// <summary>One detail (child list) of a master row, and what shows it.</summary>
	public class DetailInfo {
		/// <summary>
		/// With only private setters and no constructor, MasterRow stays null and RelationIndex
		/// stays 0 in this stub, unlike DevExpress, where a detail knows the master row and
		/// relation it was opened for; so FindDetail here finds a detail only for relation 0 or -1.
		/// </summary>
		public MasterRowInfo MasterRow { get; private set; }
		public int RelationIndex { get; private set; }
		public IList DetailList { get; set; }
		public object DetailOwner { get; set; }
	}
	/// <summary>A master row with the details opened for it; one of them is shown.</summary>
	public class MasterRowInfo {
		readonly ArrayList details = new ArrayList();
		DetailInfo visible;
		/// <summary>The detail of the relation, or with -1 the one shown.</summary>
		public DetailInfo FindDetail(int relationIndex) { if(relationIndex == -1) return visible; foreach(DetailInfo d in details) if(d.RelationIndex == relationIndex) return d; return null; }
		public void MakeDetailVisible(DetailInfo detail) { if(!details.Contains(detail)) details.Add(detail); visible = detail; }
		public void MakeDetailVisible(int relationIndex) { DetailInfo d = FindDetail(relationIndex); if(d != null) visible = d; }
	}
}

namespace DevExpress.Data.Filtering {
	/// <summary>A filter condition; ToString gives its criteria text.</summary>
	public abstract class CriteriaOperator {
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
