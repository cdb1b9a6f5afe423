/*
 * Builds a tree of printable elements. PrintInfoCollectionArgs groups child ObjectInfoArgsEx
 * items. Its painter, CollectionPrintPainter, asks each child for its own painter through
 * CreatePainter and draws it with the parent's graphics cache. ViewInfoArgs wraps a scheduler view
 * info as a leaf and hands painter creation to it, while PrintInfoArgs carries the printer and
 * print style that the builders read.
 */
using System.Collections;
using System.Drawing.Drawing2D;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Localization;
using DevExpress.XtraScheduler.Native;

using ColumnInfoCollection = DevExpress.XtraScheduler.Drawing.TimeMarkerViewInfo.ColumnInfoCollection;
using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler.Printing {
	public class PrintInfoArgs {
		SchedulerPrinter printer;
		SchedulerPrintStyle printStyle;
		public PrintInfoArgs(SchedulerPrinter printer, SchedulerPrintStyle printStyle) {
			this.printer = printer;
			this.printStyle = printStyle;
		}
		public SchedulerPrinter Printer { get { return printer; } }
		public SchedulerPrintStyle PrintStyle { get { return printStyle; } }
	}
	/// <summary>
	/// Typed wrapper over CollectionBase, whose indexer casts each stored item to ObjectInfoArgsEx
	/// on read.
	/// </summary>
	public class PrintInfoCollection : CollectionBase {
		public ObjectInfoArgsEx this[int index] { get { return (ObjectInfoArgsEx)InnerList[index]; } }
		public int Add(ObjectInfoArgsEx info) {
			return InnerList.Add(info);
		}
	}
	public class PrintInfoCollectionArgs : ObjectInfoArgsEx {
		PrintInfoCollection printInfoCollection = new PrintInfoCollection();
		public ObjectInfoArgsEx this[int index] { get { return PrintInfoCollection[index]; } }
		public int Count { get { return PrintInfoCollection.Count; } }
		protected PrintInfoCollection PrintInfoCollection { get { return printInfoCollection; } }
		/// <summary>
		/// Null items are dropped, so a builder that yields no element for a slot leaves the
		/// collection shorter instead of storing a hole.
		/// </summary>
		public void Add(ObjectInfoArgsEx info) {
			if (info != null)
				PrintInfoCollection.Add(info);
		}
		public override ObjectPainter CreatePainter(SchedulerPrinter printer) {
			return new CollectionPrintPainter(printer);
		}
	}
	public class CollectionPrintPainter : ObjectPainter {
		SchedulerPrinter printer;
		public CollectionPrintPainter(SchedulerPrinter printer) {
			this.printer = printer;
		}
		public SchedulerPrinter Printer { get { return printer; } }
		public override void DrawObject(ObjectInfoArgs info) {
			PrintInfoCollectionArgs coll = info as PrintInfoCollectionArgs;
			// Any info that is not a collection draws nothing.
			if (coll == null)
				return;
			int count = coll.Count;
			for (int i = 0; i < count; i++) {
				ObjectPainter painter = coll[i].CreatePainter(Printer);
				ObjectInfoArgs args = coll[i];
				// Each child gets the parent's cache so it draws onto the same graphics surface; a
				// child that is itself a collection repeats this for its own items.
				args.Cache = info.Cache;
				painter.DrawObject(args);
			}
		}
	}
	public class ViewInfoArgs : ObjectInfoArgsEx {
		SchedulerViewInfoBase viewInfo;
		public ViewInfoArgs(SchedulerViewInfoBase viewInfo) {
			this.viewInfo = viewInfo;
		}
		public override ObjectPainter CreatePainter(SchedulerPrinter printer) {
			// The wrapped view info must implement IPrintCollectionElement, otherwise this cast
			// throws InvalidCastException.
			return ((IPrintCollectionElement)viewInfo).CreatePainter(printer);
		}
		public SchedulerViewInfoBase ViewInfo { get { return viewInfo; } }
	}
}
