// Stand-in for the Scripting runtime's FileSystemObject drive list, built on System.IO.DriveInfo.
// Only what TPHelper.GeneralFunctions calls.
using System.Collections;
using System.Collections.Generic;
using System.IO;

namespace Scripting
{
    public enum DriveTypeConst { UnknownType = 0, Removable = 1, Fixed = 2, Remote = 3, CDRom = 4, RamDisk = 5 }

    public class FileSystemObjectClass
    {
        /// <summary>The machine's drives, read afresh on each call.</summary>
        public Drives Drives { get { return new Drives(); } }
    }

    /// <summary>
    /// Only enumeration is offered here; the Scripting runtime's Drives collection also has Count
    /// and Item.
    /// </summary>
    public class Drives : IEnumerable
    {
        private readonly List<DriveClass> _drives = new List<DriveClass>();

        public Drives()
        {
            foreach (DriveInfo info in DriveInfo.GetDrives()) _drives.Add(new DriveClass(info));
        }

        public IEnumerator GetEnumerator() { return _drives.GetEnumerator(); }
    }

    public class DriveClass
    {
        private readonly DriveInfo _info;

        public DriveClass(DriveInfo info) { _info = info; }

        /// <summary>The drive's letter without colon ("E"); on systems without letters, the mount point.</summary>
        public string DriveLetter
        {
            get
            {
                string name = _info.Name;
                return name.Length >= 2 && name[1] == ':' ? name.Substring(0, 1) : name;
            }
        }

        public DriveTypeConst DriveType
        {
            get
            {
                switch (_info.DriveType)
                {
                    case System.IO.DriveType.Removable: return DriveTypeConst.Removable;
                    case System.IO.DriveType.Fixed: return DriveTypeConst.Fixed;
                    case System.IO.DriveType.Network: return DriveTypeConst.Remote;
                    case System.IO.DriveType.CDRom: return DriveTypeConst.CDRom;
                    case System.IO.DriveType.Ram: return DriveTypeConst.RamDisk;
                    default: return DriveTypeConst.UnknownType;
                }
            }
        }
    }
}
