// Stand-in for Outlook: the file that holds the folders and items.
// <ApplicationData>/Outlook/Outlook.xml, one <Folder Name Type EntryID> tree with <Item Class EntryID> elements
// whose child elements are the item's properties (<Subject>, <Body>, <DueDate> ...), <Field Tag> values
// and <Attachment FileName> files. Missing entry IDs and times are filled in when the file is read.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Outlook
{
    internal static class Store
    {
        internal static readonly object Sync = new object();
        private static XDocument _doc;
        private static DateTime _stamp;

        internal static string FilePath
        {
            get
            {
                return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Outlook"), "Outlook.xml");
            }
        }

        /// <summary>The folder tree, read again when the file was changed by someone else.</summary>
        internal static XElement Root
        {
            get
            {
                lock (Sync)
                {
                    if (_doc == null || (File.Exists(FilePath) && File.GetLastWriteTimeUtc(FilePath) != _stamp)) Load();
                    return _doc.Root;
                }
            }
        }

        private static void Load()
        {
            bool changed = !File.Exists(FilePath);
            _doc = changed ? NewStore() : XDocument.Load(FilePath);
            foreach (XElement e in _doc.Descendants().Where(x => x.Name == "Folder" || x.Name == "Item"))
            {
                if ((string)e.Attribute("EntryID") == null) { e.SetAttributeValue("EntryID", NewEntryID()); changed = true; }
                if (e.Name == "Item" && e.Element("LastModificationTime") == null)
                {
                    if (e.Element("CreationTime") == null) e.SetElementValue("CreationTime", Format(DateTime.Now));
                    e.SetElementValue("LastModificationTime", (string)e.Element("CreationTime"));
                    changed = true;
                }
            }
            if (changed) Save(); else _stamp = File.GetLastWriteTimeUtc(FilePath);
        }

        private static XDocument NewStore()
        {
            // The store made when no file exists holds Inbox, Calendar, Contacts, Tasks, Journal,
            // Notes and Deleted Items under one top folder, while Outlook's default store also has
            // Sent Items, Outbox and Drafts.
            return new XDocument(new XElement("Outlook",
                new XElement("Folder", new XAttribute("Name", "Personal Folders"), new XAttribute("Type", OlItemType.olMailItem),
                    NewFolder("Inbox", OlItemType.olMailItem), NewFolder("Calendar", OlItemType.olAppointmentItem),
                    NewFolder("Contacts", OlItemType.olContactItem), NewFolder("Tasks", OlItemType.olTaskItem),
                    NewFolder("Journal", OlItemType.olJournalItem), NewFolder("Notes", OlItemType.olNoteItem),
                    NewFolder("Deleted Items", OlItemType.olMailItem))));
        }

        private static XElement NewFolder(string name, OlItemType type)
        {
            return new XElement("Folder", new XAttribute("Name", name), new XAttribute("Type", type));
        }

        internal static void Save()
        {
            lock (Sync)
            {
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
                string temp = FilePath + ".tmp";
                _doc.Save(temp);
                if (File.Exists(FilePath)) File.Delete(FilePath);
                File.Move(temp, FilePath);
                _stamp = File.GetLastWriteTimeUtc(FilePath);
            }
        }

        /// <summary>Finds a folder or item of the current tree by its entry ID.</summary>
        internal static XElement Find(string name, string entryID)
        {
            return Root.Descendants(name).FirstOrDefault(e => (string)e.Attribute("EntryID") == entryID);
        }

        /// <summary>
        /// Entry IDs here are 32 upper-case hex digits from a new GUID, far shorter than Outlook's.
        /// </summary>
        internal static string NewEntryID() { return Guid.NewGuid().ToString("N").ToUpperInvariant(); }

        internal static string Format(object value)
        {
            if (value is DateTime) return ((DateTime)value).ToString("s", CultureInfo.InvariantCulture);
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        internal static OlItemType ParseType(string text)
        {
            return string.IsNullOrEmpty(text) ? OlItemType.olMailItem : (OlItemType)Enum.Parse(typeof(OlItemType), text, true);
        }
    }
}
