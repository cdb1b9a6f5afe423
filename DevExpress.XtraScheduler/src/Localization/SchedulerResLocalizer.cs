/*
 * Looks up scheduler UI strings in a resource set from the runtime type's assembly, and falls back
 * to the base localizer's text when none is found.
 */
namespace DevExpress.XtraScheduler.Localization {
	#region SchedulerResLocalizer
	public class SchedulerResLocalizer : SchedulerLocalizer {
		#region Fields
		System.Resources.ResourceManager manager = null;
		#endregion
		public SchedulerResLocalizer()
			: base() {
			CreateResourceManager();
		}
		#region Methods
		/// <summary>
		/// Releases the previous manager's cached resources before it is replaced.
		/// </summary>
		protected virtual void CreateResourceManager() {
			if (manager != null)
				manager.ReleaseAllResources();
			manager = new System.Resources.ResourceManager("DevExpress.XtraScheduler.LocalizationRes", this.GetType().Assembly);	
		}
		protected virtual System.Resources.ResourceManager Manager { get { return manager; } }
		#region implement abstract properties
		public override string Language { get { return System.Globalization.CultureInfo.CurrentUICulture.Name; } }
		#endregion
		/// <summary>
		/// A missing resource set and a missing key are handled alike: either leaves str null, so
		/// the base localizer supplies the text for that id.
		/// </summary>
		public override string GetLocalizedString(SchedulerStringId id) {
			string resourceName = "SchedulerStringId." + id.ToString();
			string str;
			try {
				str = Manager.GetString(resourceName);
			}
			catch (System.Resources.MissingManifestResourceException) {
				str = null;
			}
			if (str == null) {
				str = base.GetLocalizedString(id);
			}
			return str;
		}
		#endregion
	}
	#endregion
}
