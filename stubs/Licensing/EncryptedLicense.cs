// Stand-in for the licensing library's licence object, as TaskPilot reads it (About, CustomerSupport,
// LicenseValidator read LicenseKey and SerialNo). Only an installed key would make one, and the
// stand-in provider accepts no key, so none is ever made; the program reads it only when licensed.
using System.ComponentModel;

namespace Licensing
{
    public class EncryptedLicense : License
    {
        private readonly string _licenseKey;
        private readonly int _serialNo;

        internal EncryptedLicense(string licenseKey, int serialNo)
        {
            _licenseKey = licenseKey;
            _serialNo = serialNo;
        }

        /// <summary>The key the licence was installed with.</summary>
        public override string LicenseKey { get { return _licenseKey; } }

        /// <summary>The serial number carried by the key.</summary>
        public int SerialNo { get { return _serialNo; } }

        public override void Dispose() { }
    }
}
