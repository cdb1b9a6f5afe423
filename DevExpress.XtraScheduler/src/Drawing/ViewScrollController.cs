/*
 * Keeps a view's vertical scroll bar in step with the view's first visible date. Subclasses turn
 * dates into scroll positions and handle the bar's events, while this base class clamps each
 * position into the bar's range and blocks nested updates while it sets the bar's value.
 */
#region Using Directives

using System;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using DevExpress.XtraEditors;
using DevExpress.XtraScheduler.Native;
using VScrollBar = DevExpress.XtraEditors.VScrollBar;

#endregion

namespace DevExpress.XtraScheduler.Drawing {
	#region ViewScrollController
	public abstract class ViewScrollController {
		SchedulerViewBase view;
		/// <summary>
		/// Re-entry depth: while it is above zero, the public UpdateVScrollPosition returns without
		/// touching the bar.
		/// </summary>
		int isProcessing;
		public ViewScrollController(SchedulerViewBase view) {
			this.view = view;
		}
		public SchedulerViewBase View { get { return view; } }
		protected int IsProcessing { get { return isProcessing; } set { isProcessing = value; } }
		/// <summary>
		/// Clamps pos into [Minimum, Maximum]; e.g. with a range of 0..100, -5 becomes 0 and 120
		/// becomes 100.
		/// </summary>
		protected int NormalizePosition(int pos, VScrollBar vScrollBar) {
			if (pos < vScrollBar.Minimum)
				pos = vScrollBar.Minimum;
			if (pos > vScrollBar.Maximum)
				pos = vScrollBar.Maximum;
			return pos;
		}
		protected void UpdateVScrollPosition(VScrollBar vScrollBar, DateTime date) {
			vScrollBar.Value = NormalizePosition(DateToPosition(date), vScrollBar);
		}
		/// <summary>
		/// If setting Value leads back into this method, the counter turns that nested call into a
		/// no-op; finally restores the counter even when DateToPosition throws.
		/// </summary>
		public virtual void UpdateVScrollPosition(VScrollBar vScrollBar) {
			if (IsProcessing > 0)
				return;
			IsProcessing++;
			try {
				UpdateVScrollPosition(vScrollBar, View.VisibleStart);
			}
			finally {
				IsProcessing--;
			}
		}
		public abstract bool UpdateVScrollBar(VScrollBar vScrollBar);
		public abstract void OnVScroll(VScrollBar vScrollBar, ScrollEventArgs e);
		public abstract void OnVScrollValueChanged(VScrollBar vScrollBar, EventArgs e);
		public abstract void VScroll(VScrollBar vScrollBar, int delta);
		protected abstract bool ShouldShowScrollBar();
		protected abstract int DateToPosition(DateTime date);
	}
	#endregion
}
