// Stand-in for Outlook: application, session, explorer, folders and item collections.
// Only the members TaskPilot and its plug-ins call; the data lives in the store file (Store.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType
    {
        olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3,
        olJournalItem = 4, olNoteItem = 5, olPostItem = 6, olDistributionListItem = 7
    }

    [ProgId("Outlook.Application")]
    public class Application
    {
        private readonly NameSpace _session = new NameSpace();

        public NameSpace Session { get { return _session; } }

        /// <summary>Only the "MAPI" namespace exists.</summary>
        public NameSpace GetNamespace(string type)
        {
            if (!string.Equals(type, "MAPI", StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Unknown namespace: " + type);
            return _session;
        }

        public Explorer ActiveExplorer() { return new Explorer(); }

        /// <summary>A new unsaved item; Save puts it into the first folder that holds this type.</summary>
        public object CreateItem(object itemType)
        {
            OlItemType type = (OlItemType)Convert.ToInt32(itemType);
            XElement folder = Store.Root.Descendants("Folder").FirstOrDefault(f => Store.ParseType((string)f.Attribute("Type")) == type);
            if (folder == null) throw new InvalidOperationException("No folder holds items of type " + type);
            return ItemBase.Create(type, MAPIFolder.Wrap(folder));
        }
    }

    public class NameSpace
    {
        /// <summary>The top folders (stores).</summary>
        public Folders Folders { get { return new Folders(Store.Root); } }

        public object GetItemFromID(string entryIDItem)
        {
            XElement item = Store.Find("Item", entryIDItem);
            if (item == null) throw new COMException("The item with entry ID " + entryIDItem + " was not found.");
            return ItemBase.Wrap(item);
        }
    }

    /// <summary>
    /// The main window's state: the current folder is the one marked Current="true" in the file (else the
    /// first mail folder below the first store), and the selection its items marked Selected="true".
    /// </summary>
    public class Explorer
    {
        public MAPIFolder CurrentFolder
        {
            get
            {
                XElement root = Store.Root;
                XElement folder = root.Descendants("Folder").FirstOrDefault(f => (bool?)f.Attribute("Current") == true)
                    ?? root.Element("Folder").Descendants("Folder").FirstOrDefault(f => Store.ParseType((string)f.Attribute("Type")) == OlItemType.olMailItem)
                    ?? root.Element("Folder");
                return MAPIFolder.Wrap(folder);
            }
        }

        public Selection Selection { get { return new Selection(CurrentFolder); } }
    }

    public class Selection : IEnumerable
    {
        private readonly List<object> _items = new List<object>();

        internal Selection(MAPIFolder folder)
        {
            foreach (object item in folder.Items)
                if ((bool?)((ItemBase)item).Element.Attribute("Selected") == true) _items.Add(item);
        }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }

    public class MAPIFolder
    {
        internal readonly XElement Element;

        private MAPIFolder(XElement element) { Element = element; }

        internal static MAPIFolder Wrap(XElement element)
        {
            if (element == null) return null;
            MAPIFolder folder = element.Annotation<MAPIFolder>();
            if (folder == null) element.AddAnnotation(folder = new MAPIFolder(element));
            return folder;
        }

        public string Name { get { return (string)Element.Attribute("Name") ?? ""; } }
        public string EntryID { get { return (string)Element.Attribute("EntryID"); } }
        public OlItemType DefaultItemType { get { return Store.ParseType((string)Element.Attribute("Type")); } }
        public Folders Folders { get { return new Folders(Current); } }
        public Items Items { get { return new Items(this); } }

        /// <summary>This folder in the store as last read (the file may have been read again).</summary>
        internal XElement Current
        {
            get
            {
                XElement root = Store.Root;
                return Element.Document == root.Document ? Element : Store.Find("Folder", EntryID) ?? Element;
            }
        }
    }

    public class Folders : IEnumerable
    {
        private readonly List<MAPIFolder> _folders;

        internal Folders(XElement parent)
        {
            lock (Store.Sync) _folders = parent.Elements("Folder").Select(MAPIFolder.Wrap).ToList();
        }

        public IEnumerator GetEnumerator() { return _folders.GetEnumerator(); }
    }

    /// <summary>The items of a folder as they are when the collection is taken.</summary>
    public class Items : IEnumerable
    {
        private readonly MAPIFolder _folder;
        private readonly List<object> _items;

        internal Items(MAPIFolder folder)
        {
            _folder = folder;
            lock (Store.Sync) _items = folder.Current.Elements("Item").Select(e => (object)ItemBase.Wrap(e)).ToList();
        }

        public int Count { get { return _items.Count; } }

        /// <summary>1-based, as Outlook's collections are.</summary>
        public object this[int index] { get { return _items[index - 1]; } }

        /// <summary>A new unsaved item of the given type for this folder; Save stores it.</summary>
        public object Add(object type)
        {
            return ItemBase.Create(type == null ? _folder.DefaultItemType : (OlItemType)Convert.ToInt32(type), _folder);
        }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }
}
