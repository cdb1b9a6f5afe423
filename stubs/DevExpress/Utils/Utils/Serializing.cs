// Stand-in for the DevExpress core library: layout-serialization attributes (DevExpress.Utils.Serializing).
// Stored on the members they mark; nothing reads them here.
using System;

namespace DevExpress.Utils.Serializing {
	/// <summary>
	/// The library's XtraSerializationVisibility has more members, such as Collection, and this
	/// attribute has more constructors than these three.
	/// </summary>
	public enum XtraSerializationVisibility { Hidden, Visible, Content }
	[Flags]
	public enum XtraSerializationFlags { None = 0, UseAssign = 1 }

	[AttributeUsage(AttributeTargets.Property)]
	public class XtraSerializablePropertyAttribute : Attribute {
		public XtraSerializablePropertyAttribute() : this(XtraSerializationVisibility.Visible) { }
		public XtraSerializablePropertyAttribute(XtraSerializationVisibility visibility) : this(visibility, XtraSerializationFlags.None) { }
		public XtraSerializablePropertyAttribute(XtraSerializationVisibility visibility, XtraSerializationFlags flags) { Visibility = visibility; Flags = flags; }
		public XtraSerializationVisibility Visibility { get; private set; }
		public XtraSerializationFlags Flags { get; private set; }
	}

	[AttributeUsage(AttributeTargets.Property)]
	public class XtraSerializablePropertyIdAttribute : Attribute {
		public XtraSerializablePropertyIdAttribute(int id) { Id = id; }
		public int Id { get; private set; }
	}
}
