/*
 * Supplies the license provider with a fixed product code list, built as a new array on each read.
 */
using DevExpress.Utils.LicenseProvider;
using DevExpress.Utils.About;

namespace DevExpress.Utils.About {
	public class DXSchedulerLicenseProvider : DXLicenseProvider {
		protected override int[] Product {
			get {
				return new int[] { 206, 207, 700, 720, 721 };
			}
		}
	}
}
