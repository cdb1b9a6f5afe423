/*
 * Reads appointments from an XML document for the collection load helper. Each child node of the
 * root element is one candidate row, and its position is used as the row handle. LoadAppointment
 * uses that handle to turn a node into an appointment. GetPatternId later uses the same handle to
 * find the node again and read its pattern reference.
 */
using System;
using System.Xml;
using DevExpress.Data.Native;
namespace DevExpress.XtraScheduler.Data {
	#region AppointmentLoaderXmlProvider
	public class AppointmentLoaderXmlProvider : IAppointmentLoaderProvider {
		XmlNodeList items;
		XmlDocument doc;
		public AppointmentLoaderXmlProvider(XmlDocument doc) {
			this.doc = doc;
			items = doc.DocumentElement.ChildNodes;
		}
		public int TotalObjectCount { get { return items.Count; } }
		Appointment CreateAppointmentFromXml(string val) {
			Appointment apt = new Appointment();
			// Any exception thrown while parsing is swallowed, and the row becomes null, so the
			// load helper skips it.
			try {
				apt.FromXml(val);
			} catch {
				return null;
			}
			return apt;
		}
		#region IAppointmentProvider
		public Appointment LoadAppointment(int objectIndex) {
			XmlNode node = items[objectIndex];
			// Text, comment and other non-element nodes still count toward TotalObjectCount but
			// load as null.
			if (node.NodeType != XmlNodeType.Element || node.Name != "Appointment")
				return null;
			string val = node.OuterXml;
			Appointment apt = CreateAppointmentFromXml(val);
			// The node index is stored as the row handle so GetPatternId can return to the same
			// node.
			if (apt != null)
				apt.RowHandle = objectIndex;
			return apt;
		}
		bool IAppointmentLoaderProvider.SupportsRecurrence { get { return true; } }
		/// <summary>
		/// Looks for the "RecurrenceInfo" child element of the appointment's node and reads the
		/// pattern guid from it.
		/// </summary>
		public Guid GetPatternId(Appointment apt) {
			XmlNode node = items[apt.RowHandle];
			XmlNode recurrenceNode = DevExpress.XtraScheduler.Native.XmlDeserializeHelper.FindElementNode(node.ChildNodes, "RecurrenceInfo");
			DevExpress.XtraScheduler.Native.PatternReferenceXmlInfo info = new DevExpress.XtraScheduler.Native.PatternReferenceXmlInfo(apt);
			info.FromXml(recurrenceNode.OuterXml);
			return info.Guid;
		}
		#endregion
	}
	#endregion
}
