// Stand-in for the DevExpress core library: option sets with change notification (DevExpress.Utils.Controls).
using System;
using System.ComponentModel;

namespace DevExpress.Utils.Controls {
	/// <summary>A description looked up by "Type,Member" key; the key itself is the text here.</summary>
	[AttributeUsage(AttributeTargets.All)]
	public class DXDescriptionAttribute : DescriptionAttribute {
		public DXDescriptionAttribute(string description) : base(description) { }
	}

	public class BaseOptionChangedEventArgs : EventArgs {
		public BaseOptionChangedEventArgs() : this("", null, null) { }
		public BaseOptionChangedEventArgs(string name, object oldValue, object newValue) { Name = name; OldValue = oldValue; NewValue = newValue; }
		public string Name { get; private set; }
		public object OldValue { get; private set; }
		public object NewValue { get; set; }
	}
	public delegate void BaseOptionChangedEventHandler(object sender, BaseOptionChangedEventArgs e);

	/// <summary>
	/// A set of options. Changes are reported through ChangedCore; between BeginUpdate and EndUpdate
	/// they are held back and reported once at the end.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class BaseOptions {
		int lockUpdate;
		bool changedWhileLocked;
		public BaseOptions() { }
		protected internal event BaseOptionChangedEventHandler ChangedCore;
		protected bool IsLockUpdate { get { return lockUpdate > 0; } }
		public virtual void BeginUpdate() { lockUpdate++; }
		public virtual void EndUpdate() {
			if(--lockUpdate == 0 && changedWhileLocked) { changedWhileLocked = false; OnChanged(new BaseOptionChangedEventArgs()); }
		}
		protected virtual void OnChanged(BaseOptionChangedEventArgs e) {
			if(IsLockUpdate) { changedWhileLocked = true; return; }
			if(ChangedCore != null) ChangedCore(this, e);
		}
		/// <summary>Copies the public read-write properties of another options object of the same type.</summary>
		public virtual void Assign(BaseOptions options) {
			if(options == null) return;
			BeginUpdate();
			try {
				foreach(PropertyDescriptor pd in TypeDescriptor.GetProperties(this)) {
					if(pd.IsReadOnly || !pd.ComponentType.IsInstanceOfType(options)) continue;
					if(pd.ComponentType == typeof(BaseOptions)) continue;
					pd.SetValue(this, pd.GetValue(options));
				}
			} finally { EndUpdate(); }
		}
		/// <summary>Sets every property that declares a DefaultValue back to it.</summary>
		public virtual void Reset() {
			BeginUpdate();
			try {
				foreach(PropertyDescriptor pd in TypeDescriptor.GetProperties(this)) if(!pd.IsReadOnly && pd.CanResetValue(this)) pd.ResetValue(this);
			} finally { EndUpdate(); }
		}
		protected internal virtual bool ShouldSerialize(IComponent owner) {
			foreach(PropertyDescriptor pd in TypeDescriptor.GetProperties(this)) if(pd.ShouldSerializeValue(this)) return true;
			return false;
		}
		public override string ToString() { return ""; }
	}
}

namespace DevExpress.Utils.Controls {
	/// <summary>Loads images kept as resources of an assembly.</summary>
	public static class ImageHelper {
		static System.Drawing.Bitmap Load(string name, System.Reflection.Assembly asm) {
			System.IO.Stream s = asm == null ? null : asm.GetManifestResourceStream(name);
			if(s == null) return null;
			using(s) return new System.Drawing.Bitmap(s);
		}
		/// <summary>The icon kept under the name; a missing resource gives an empty 16x16 icon.</summary>
		public static System.Drawing.Icon CreateIconFromResources(string name, System.Reflection.Assembly asm) {
			System.IO.Stream s = asm == null ? null : asm.GetManifestResourceStream(name);
			if(s != null) using(s) {
				try { return new System.Drawing.Icon(s); } catch(ArgumentException) { s.Position = 0; using(System.Drawing.Bitmap b = new System.Drawing.Bitmap(s)) return System.Drawing.Icon.FromHandle(b.GetHicon()); }
			}
			using(System.Drawing.Bitmap empty = new System.Drawing.Bitmap(16, 16)) return System.Drawing.Icon.FromHandle(empty.GetHicon());
		}
		/// <summary>The image strip kept under the name, cut into images of the given size (none when missing).</summary>
		public static ImageCollection CreateImageCollectionFromResources(string name, System.Reflection.Assembly asm, System.Drawing.Size imageSize) {
			ImageCollection c = new ImageCollection();
			c.ImageSize = imageSize;
			System.Drawing.Bitmap strip = Load(name, asm);
			if(strip != null) using(strip) c.AddImageStrip(strip);
			return c;
		}
	}
}
