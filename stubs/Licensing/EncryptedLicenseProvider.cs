// Stand-in for the licensing library's licence provider, as TaskPilot calls it (the LicenseProvider
// attribute on MainForm, RegForm, ManualActivationEditor, LicenseValidator).
// The stand-in holds no vendor key, so it can prove no key genuine: it accepts no key, installs no
// licence and finds none installed. The program therefore runs in trial mode.
using System;
using System.ComponentModel;

namespace Licensing
{
    public class EncryptedLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// The licence installed for the type. Nothing can be installed under this stand-in, so
        /// there is none: the result is null, or a LicenseException when the caller allows
        /// exceptions (LicenseManager.Validate).
        /// </summary>
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            if (allowExceptions)
                throw new LicenseException(type, instance, "No valid licence is installed for " + type.FullName + ".");
            return null;
        }

        /// <summary>
        /// Checks a licence key for the type. The shape the program asks for (twelve four-character
        /// parts joined by dashes, or the key of an unlock code) is not enough: a key must be proved
        /// genuine against the vendor's key, which this stand-in does not hold. No key passes.
        /// </summary>
        public bool IsActivateKeyValid(Type type, string key)
        {
            return false;
        }

        /// <summary>
        /// Installs a key for the type and returns its licence, or null for a key that is not
        /// valid. No key is valid here, so nothing is installed and the result is null.
        /// </summary>
        public EncryptedLicense InstallLicense(Type type, string key)
        {
            return null;
        }
    }
}
