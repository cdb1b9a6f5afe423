/*
 * Holds the data field names bound to a resource's Id, Caption and Color, and builds mapping
 * objects from them. Each setter raises Changed only when the name actually differs.
 * CreateMappings passes each name and its ResourceMappingType through the private AddMapping
 * overload, which picks a mapping class via CreateMapping and hands it to the base AddMapping, so
 * names that are not assigned produce no mapping.
 */
namespace DevExpress.XtraScheduler {
    #region ResourceMappingInfo class
    using System.Collections;
    using System.ComponentModel;
    using System.Security.Permissions;
    using DevExpress.XtraScheduler.Data;
    using DevExpress.XtraScheduler.Native;
    public class ResourceMappingInfo : MappingInfoBase {
		#region Fields
		/// <summary>
		/// Maps each ResourceMappingType to a new mapping object; a type not listed in the switch
		/// yields null.
		/// </summary>
		internal static MappingBase CreateMapping(ResourceMappingType type) {
			switch (type) {
				case ResourceMappingType.Caption: return new Native.ResourceCaptionMapping();
				case ResourceMappingType.Color: return new Native.ResourceColorMapping();
				case ResourceMappingType.Id: return new Native.ResourceIdMapping();
			}
			return null;
		}
		string id = string.Empty;
		string caption = string.Empty;
		string color = string.Empty;
		#endregion
		public ResourceMappingInfo(ResourceDataManager dataManager) : base(dataManager) {
		}
		#region Properties
		[
		DefaultValue(""), TypeConverter("DevExpress.XtraScheduler.Design.ColumnNameConverter,DevExpress.XtraScheduler3.Design"),
		Description("Gets or sets the data field which a resource's Resource.Id property is bound to.")
		]
		public string Id { 
			get { return id; }
			set {
				// Returning early on an equal value keeps Changed from firing when the same name
				// is reassigned.
				if (id == value) return;
				id = value;
				RaiseChanged();
			}
		}
		[
		DefaultValue(""), TypeConverter("DevExpress.XtraScheduler.Design.ColumnNameConverter,DevExpress.XtraScheduler3.Design"),
		Description("Gets or sets the data field which a resource's Resource.Caption property is bound to.")
		]
		public string Caption { 
			get { return caption; }
			set {
				if (caption == value) return;
				caption = value;
				RaiseChanged();
			}
		}
		[
		DefaultValue(""), TypeConverter("DevExpress.XtraScheduler.Design.ColumnNameConverter,DevExpress.XtraScheduler3.Design"),
		Description("Gets or sets the data field which a resource's Resource.Color property is bound to.")
		]
		public string Color { 
			get { return color; }
			set {
				if (color == value) return;
				color = value;
				RaiseChanged();
			}
		}
		#endregion
		#region Methods
		/// <summary>
		/// Only Id is required; Caption and Color may stay unbound.
		/// </summary>
		public override string[] GetRequiredMappingNames() {
			return new string[] { "Id" };
		}
		/// <summary>
		/// Mappings are added in Id, Caption, Color order, and a name that is not assigned leaves
		/// its entry out of the collection.
		/// </summary>
		protected internal override ICollection CreateMappings() {
			ArrayList result = new ArrayList();
			AddMapping(result, ResourceMappingType.Id, Id);
			AddMapping(result, ResourceMappingType.Caption, Caption);
			AddMapping(result, ResourceMappingType.Color, Color);
			return result;
		}
		void AddMapping(ArrayList target, ResourceMappingType type, string member) {
			this.AddMapping(target, CreateMapping(type), member);
		}
		#endregion
	}
    #endregion
}
