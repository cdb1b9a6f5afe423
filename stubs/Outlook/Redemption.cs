// Stand-in for the Redemption safe items, made by CreateObject("Redemption.Safe...Item").
// A safe item reads and writes the Outlook item given to its Item property.
using System;
using System.Runtime.InteropServices;
using System.Xml.Linq;
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public abstract class SafeItem
    {
        private ItemBase _item;

        /// <summary>The Outlook item this safe item stands for.</summary>
        public object Item
        {
            get { return _item; }
            set { _item = (ItemBase)value; }
        }

        internal ItemBase It
        {
            get
            {
                if (_item == null) throw new InvalidOperationException("Item is not set.");
                return _item;
            }
        }

        public string EntryID { get { return It.EntryID; } }
        public string Subject { get { return It.Subject; } set { It.Subject = value; } }
        public string Body { get { return It.Body; } set { It.Body = value; } }
        public Attachments Attachments { get { return It.Attachments; } }
        public MapiFields Fields { get { return It.Fields; } }

        public void Save() { It.Save(); }

        /// <summary>Writes the item, with its properties and attachments, to a file as one &lt;Item&gt; element.</summary>
        public void SaveAs(string path, object type)
        {
            lock (Store.Sync) new XDocument(new XElement(It.Element)).Save(path);
        }
    }

    [ProgId("Redemption.SafeMailItem")]
    public class SafeMailItem : SafeItem { }

    [ProgId("Redemption.SafeContactItem")]
    public class SafeContactItem : SafeItem { }

    [ProgId("Redemption.SafeAppointmentItem")]
    public class SafeAppointmentItem : SafeItem { }

    [ProgId("Redemption.SafeJournalItem")]
    public class SafeJournalItem : SafeItem { }

    /// <summary>Task properties; read from any item, since the item's own properties are what count.</summary>
    [ProgId("Redemption.SafeTaskItem")]
    public class SafeTaskItem : SafeItem
    {
        public string Categories { get { return It.Categories; } set { It.Categories = value; } }
        public DateTime DueDate { get { return It.GetDate("DueDate"); } set { It.Set("DueDate", value); } }
        public DateTime StartDate { get { return It.GetDate("StartDate"); } set { It.Set("StartDate", value); } }
        public DateTime ReminderTime { get { return It.GetDate("ReminderTime"); } set { It.Set("ReminderTime", value); } }
        public bool ReminderSet { get { return It.GetBool("ReminderSet"); } set { It.Set("ReminderSet", value); } }
        public int PercentComplete { get { return It.GetInt("PercentComplete", 0); } set { It.Set("PercentComplete", value); } }
        public bool Complete { get { return It.GetBool("Complete"); } set { It.Set("Complete", value); } }
        public DateTime DateCompleted { get { return It.GetDate("DateCompleted"); } set { It.Set("DateCompleted", value); } }
        public int Status { get { return It.GetInt("Status", 0); } set { It.Set("Status", value); } }
    }
}
