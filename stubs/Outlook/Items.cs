// Stand-in for Outlook: the item types, their attachments and MAPI property fields.
// An item is an <Item> element of the store file; each property is a child element of the same name.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>What all item types share: the property elements, Save and Display.</summary>
    public abstract class ItemBase
    {
        /// <summary>Outlook's date for "none", returned for a date that was never set.</summary>
        internal static readonly DateTime NoDate = new DateTime(4501, 1, 1);

        internal XElement Element;
        private MAPIFolder _target;

        internal static ItemBase Create(OlItemType type, MAPIFolder target)
        {
            ItemBase item = New(type);
            item.Element = new XElement("Item", new XAttribute("Class", item.GetType().Name));
            item.Element.AddAnnotation(item);
            item._target = target;
            item.Set("CreationTime", DateTime.Now);
            return item;
        }

        internal static ItemBase Wrap(XElement element)
        {
            ItemBase item = element.Annotation<ItemBase>();
            if (item != null) return item;
            string cls = (string)element.Attribute("Class");
            Type type = cls == null ? null : typeof(ItemBase).Assembly.GetType(typeof(ItemBase).Namespace + "." + cls);
            item = type != null && type.IsSubclassOf(typeof(ItemBase)) ? (ItemBase)Activator.CreateInstance(type)
                : New(Store.ParseType((string)element.Parent.Attribute("Type")));
            item.Element = element;
            element.AddAnnotation(item);
            return item;
        }

        private static ItemBase New(OlItemType type)
        {
            switch (type)
            {
                case OlItemType.olAppointmentItem: return new AppointmentItem();
                case OlItemType.olContactItem: return new ContactItem();
                case OlItemType.olTaskItem: return new TaskItem();
                case OlItemType.olJournalItem: return new JournalItem();
                case OlItemType.olNoteItem: return new NoteItem();
                case OlItemType.olPostItem: return new PostItem();
                case OlItemType.olDistributionListItem: return new DistListItem();
                default: return new MailItem();
            }
        }

        internal string Get(string name) { lock (Store.Sync) return (string)Element.Element(name); }

        internal void Set(string name, object value)
        {
            lock (Store.Sync) Element.SetElementValue(name, value == null ? null : Store.Format(value));
        }

        internal DateTime GetDate(string name)
        {
            string text = Get(name);
            return text == null ? NoDate : DateTime.Parse(text, CultureInfo.InvariantCulture);
        }

        internal int GetInt(string name, int none)
        {
            string text = Get(name);
            return text == null ? none : (int)double.Parse(text, CultureInfo.InvariantCulture);
        }

        internal bool GetBool(string name) { return string.Equals(Get(name), "true", StringComparison.OrdinalIgnoreCase); }

        /// <summary>Empty until the item is saved.</summary>
        public string EntryID { get { return (string)Element.Attribute("EntryID") ?? ""; } }
        public string Subject { get { return Get("Subject") ?? ""; } set { Set("Subject", value); } }
        public string Body { get { return Get("Body") ?? ""; } set { Set("Body", value); } }
        public string Categories { get { return Get("Categories") ?? ""; } set { Set("Categories", value); } }
        /// <summary>0 low, 1 normal, 2 high.</summary>
        public int Importance { get { return GetInt("Importance", 1); } set { Set("Importance", value); } }
        public DateTime CreationTime { get { return GetDate("CreationTime"); } }
        public DateTime LastModificationTime { get { return GetDate("LastModificationTime"); } }
        /// <summary>
        /// Internal here, so callers reach attachments only through a Redemption safe item, while
        /// Outlook's item types expose Attachments publicly.
        /// </summary>
        internal Attachments Attachments { get { return new Attachments(this); } }
        internal MapiFields Fields { get { return new MapiFields(Element); } }

        /// <summary>Stores the item in its folder (the first time) and writes the store file.</summary>
        public void Save()
        {
            lock (Store.Sync)
            {
                XElement root = Store.Root;
                Set("LastModificationTime", DateTime.Now);
                if (Element.Parent == null)
                {
                    Element.SetAttributeValue("EntryID", Store.NewEntryID());
                    _target.Current.Add(Element);
                }
                else if (Element.Document != root.Document)
                {
                    // The file was read again since this item was taken: put this copy in place of the new one.
                    XElement fresh = Store.Find("Item", EntryID);
                    XElement folder = MAPIFolder.Wrap(Element.Parent).Current;
                    Element.Remove();
                    if (fresh != null) fresh.ReplaceWith(Element); else folder.Add(Element);
                }
                Store.Save();
            }
        }

        /// <summary>Shows the item's subject and text.</summary>
        public void Display()
        {
            // Outlook opens the item in its own inspector window; this stub only shows a message
            // box with the body as text and the subject as caption.
            System.Windows.Forms.MessageBox.Show(Body, Subject);
        }
    }

    /// <summary>
    /// These item types have only the shared members here, unlike Outlook's, where each type has
    /// its own properties (recipients, start and end times, contact names and so on).
    /// </summary>
    public class MailItem : ItemBase { }
    public class AppointmentItem : ItemBase { }
    public class ContactItem : ItemBase { }
    public class JournalItem : ItemBase { }
    public class NoteItem : ItemBase { }
    public class PostItem : ItemBase { }
    public class DistListItem : ItemBase { }

    public class TaskItem : ItemBase
    {
        public DateTime DueDate { get { return GetDate("DueDate"); } set { Set("DueDate", value); } }
        public DateTime ReminderTime { get { return GetDate("ReminderTime"); } set { Set("ReminderTime", value); } }
        public int PercentComplete { get { return GetInt("PercentComplete", 0); } set { Set("PercentComplete", value); } }
        public bool Complete { get { return GetBool("Complete"); } set { Set("Complete", value); } }
        public DateTime DateCompleted { get { return GetDate("DateCompleted"); } set { Set("DateCompleted", value); } }
    }

    /// <summary>MAPI property values by tag, kept as &lt;Field Tag="0x..."&gt; elements.</summary>
    public class MapiFields
    {
        private readonly XElement _owner;

        internal MapiFields(XElement owner) { _owner = owner; }

        /// <summary>
        /// Each value is stored and read back as a string here, whatever type the tag names;
        /// Redemption returns a value of the property's own type.
        /// </summary>
        public object this[int tag]
        {
            get
            {
                lock (Store.Sync) { XElement field = Find(tag); return field == null ? null : field.Value; }
            }
            set
            {
                lock (Store.Sync)
                {
                    XElement field = Find(tag);
                    if (field == null) _owner.AddFirst(field = new XElement("Field", new XAttribute("Tag", "0x" + tag.ToString("X8"))));
                    field.Value = Store.Format(value);
                }
            }
        }

        private XElement Find(int tag)
        {
            return _owner.Elements("Field").FirstOrDefault(f =>
                int.Parse(((string)f.Attribute("Tag")).Replace("0x", ""), NumberStyles.HexNumber) == tag);
        }
    }

    /// <summary>
    /// Only enumeration is offered here, while Outlook's Attachments collection also has Count, a
    /// 1-based Item and Remove.
    /// </summary>
    public class Attachments : IEnumerable
    {
        private readonly ItemBase _item;

        internal Attachments(ItemBase item) { _item = item; }

        private List<Attachment> List
        {
            get { lock (Store.Sync) return _item.Element.Elements("Attachment").Select(e => new Attachment(e)).ToList(); }
        }

        /// <summary>Copies the file into the item; it is stored with the item's next Save.</summary>
        public Attachment Add(object source)
        {
            string path = Convert.ToString(source);
            var element = new XElement("Attachment", new XAttribute("FileName", Path.GetFileName(path)),
                new XElement("Data", Convert.ToBase64String(File.ReadAllBytes(path))));
            lock (Store.Sync) _item.Element.Add(element);
            return new Attachment(element);
        }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class Attachment
    {
        /// <summary>The MAPI long file name tag; when set, it is the attachment's file name.</summary>
        private const int LongFileNameTag = 0x3707001E;
        private readonly XElement _element;

        internal Attachment(XElement element) { _element = element; }

        public string FileName
        {
            get { return (string)Fields[LongFileNameTag] ?? (string)_element.Attribute("FileName") ?? ""; }
        }

        public MapiFields Fields { get { return new MapiFields(_element); } }

        public void SaveAsFile(string path)
        {
            File.WriteAllBytes(path, Convert.FromBase64String((string)_element.Element("Data") ?? ""));
        }
    }
}
