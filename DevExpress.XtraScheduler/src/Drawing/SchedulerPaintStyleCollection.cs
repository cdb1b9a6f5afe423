/*
 * Holds scheduler paint styles, each instance at most once, with lookup by position or name and
 * disposal of all styles in one call.
 */
using System;
using System.Collections;

namespace DevExpress.XtraScheduler.Drawing {
	#region SchedulerPaintStyleCollection
	public class SchedulerPaintStyleCollection : CollectionBase, IDisposable {
		public SchedulerPaintStyle this[int index] { get { return (SchedulerPaintStyle)List[index]; } }
		public SchedulerPaintStyle this[string name] {
			get {
				// Searches from the end, so among styles sharing a name the last added wins;
				// returns null when none matches.
				for (int i = Count - 1; i >= 0; i--) {
					if (this[i].Name == name)
						return this[i];
				}
				return null;
			}
		}
		public int Add(SchedulerPaintStyle style) {
			if (!List.Contains(style))
				return List.Add(style);
			return List.IndexOf(style);
		}
		public void Remove(SchedulerPaintStyle style) {
			if (List.Contains(style))
				List.Remove(style);
		}
		#region IDisposable Members
		/// <summary>
		/// Disposes each style but leaves them all in the list.
		/// </summary>
		public void Dispose() {
			int count = Count;
			for (int i = 0; i < count; i++) {
				this[i].Dispose();
			}
		}
		#endregion
	}
	#endregion
}
