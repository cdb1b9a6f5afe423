/*
 * Holds four per-appointment display flags that callers can read and set: hidden, excluded from
 * layout, top-most, and droppable. Every flag starts false except CanDrop, which starts true.
 */
namespace DevExpress.XtraScheduler
{
	#region AppointmentUIStateInfo
	class AppointmentUIStateInfo {
		bool hidden = false;
		bool excludeFromLayout = false;
		bool topMost = false;
		bool canDrop = true;
		public bool Hidden { get { return hidden; } set { hidden = value; } }
		public bool ExcludeFromLayout { get { return excludeFromLayout; } set { excludeFromLayout = value; } }
		public bool TopMost { get { return topMost; } set { topMost = value; } }
		public bool CanDrop { get { return canDrop; } set { canDrop = value; } }
	}
	#endregion
}
