// Stand-in for the Janus TimeLine library: the base of the TimeLine control, a painted control
// with a horizontal and a vertical scroll bar.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
	public class ScrollableBase : Control
	{
		internal readonly HScrollBar HScroll = new HScrollBar();
		internal readonly VScrollBar VScroll = new VScrollBar();

		public ScrollableBase()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer
				| ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			HScroll.Dock = DockStyle.Bottom;
			VScroll.Dock = DockStyle.Right;
			HScroll.Scroll += delegate(object s, ScrollEventArgs e) { OnHorizontalScroll(e); };
			VScroll.Scroll += delegate(object s, ScrollEventArgs e) { OnVerticalScroll(e); };
			Controls.Add(VScroll);
			Controls.Add(HScroll);
		}

		/// <summary>The client area less the scroll bars.</summary>
		internal Rectangle ViewRectangle
		{
			get
			{
				Rectangle r = ClientRectangle;
				r.Height -= HScroll.Height;
				r.Width -= VScroll.Width;
				return r;
			}
		}

		protected internal virtual void OnHorizontalScroll(ScrollEventArgs e) { }
		protected internal virtual void OnVerticalScroll(ScrollEventArgs e) { }
		protected virtual void OnClientResize() { }

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			OnClientResize();
		}
	}
}
