// Stand-in for SkySoftware.ShellObjects: the popup notification MainForm sets up (shellPop).
// Built on a NotifyIcon; animation and visual style are stored and otherwise ignored.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SkySoftware.ShellObjects
{
    public enum AnimStyles { Direction_AutoSearch }

    public enum VisualStyles { Rounded }

    public class ShellPopupNotification : Component
    {
        private readonly NotifyIcon _icon = new NotifyIcon();

        public ShellPopupNotification()
        {
            _icon.MouseUp += (s, e) => OnMouseUp(e);
        }

        public ShellPopupNotification(IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public AnimStyles AnimationStyle { get; set; }
        public int AnimTime { get; set; }
        public Color TextColor { get; set; }
        public float TextFontSize { get; set; }
        public VisualStyles VisualStyle { get; set; }

        /// <summary>Raised when the user releases a mouse button on the notification.</summary>
        public event MouseEventHandler MouseUp;

        protected virtual void OnMouseUp(MouseEventArgs e)
        {
            if (MouseUp != null) MouseUp(this, e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _icon.Dispose();
            base.Dispose(disposing);
        }
    }
}
