/*
 * Checks whether a drive letter names a removable drive by scanning the Scripting runtime's drive
 * list, and finds the default browser's executable path from the registry's HTTP open command. The
 * two static methods share no state.
 */
using System;
using Microsoft.Win32;
using Scripting;

namespace TPHelper
{
    public class GeneralFunctions
    {
        /// <summary>
        /// Determines if a drive is a removable drive.
        /// </summary>
        public static bool IsRemovableDrive(string driveLetter)
        {
            Scripting.FileSystemObjectClass fsic = new Scripting.FileSystemObjectClass();
            foreach (Scripting.DriveClass drive in fsic.Drives)
            {
                // The == comparison is case-sensitive, and a letter that matches no drive returns
                // false.
                if (drive.DriveLetter == driveLetter && drive.DriveType == DriveTypeConst.Removable)
                    return true;
            }
            return false;
        }

        public static string getDefaultBrowser()
        {
            string retVal = string.Empty;

            RegistryKey regKey = null;

            try
            {
                regKey =
                    Registry.ClassesRoot.OpenSubKey(
                        "HTTP\\shell\\open\\command",
                        false);

                // The value is lowercased and stripped of quotes, so "\"C:\\B\\x.exe\" -1" becomes
                // "c:\\b\\x.exe -1".
                retVal =
                    regKey.GetValue(null).ToString().ToLower().Replace("\"", "");

                // This keeps the text up to the last ".exe" to drop arguments. With no ".exe",
                // LastIndexOf gives -1 and only the first three characters remain.
                if (!retVal.EndsWith("exe"))
                    retVal = retVal.Substring(0, retVal.LastIndexOf(".exe") + 4);
            }
            finally
            {
                // The key is closed even when a lookup throws, and the exception still propagates.
                if (regKey != null)
                    regKey.Close();
            }

            return retVal;
        }
    }
}
