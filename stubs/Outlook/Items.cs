// Stand-in for Outlook's items (Microsoft.Office.Interop.Outlook): MailItem, AppointmentItem, ContactItem, DistListItem with their
// Recipients, Attachments and UserProperties; MailItem.Send runs a one-mailbox mail loop.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>What every item has: its folder, EntryID (given on the first Save), Subject, Body and UserProperties.</summary>
    public abstract class OutlookItem
    {
        internal readonly NameSpace Session;
        private readonly MAPIFolder target;
        private MAPIFolder folder;

        internal OutlookItem(NameSpace session, MAPIFolder target)
        {
            Session = session;
            this.target = target;
            EntryID = "";
            UserProperties = new UserProperties();
        }

        internal static OutlookItem Create(NameSpace session, OlItemType type, MAPIFolder target)
        {
            switch (type)
            {
                case OlItemType.olMailItem:
                    return new MailItem(session, target ?? session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts));
                case OlItemType.olAppointmentItem:
                    return new AppointmentItem(session, target ?? session.GetDefaultFolder(OlDefaultFolders.olFolderCalendar));
                case OlItemType.olContactItem:
                    return new ContactItem(session, target ?? session.GetDefaultFolder(OlDefaultFolders.olFolderContacts));
                case OlItemType.olDistributionListItem:
                    return new DistListItem(session, target ?? session.GetDefaultFolder(OlDefaultFolders.olFolderContacts));
                default:
                    throw new ArgumentException("Items of type " + type + " cannot be created here.");
            }
        }

        public string EntryID { get; private set; }
        /// <summary>The folder that holds the item (for a new item, the folder Save will file it in).</summary>
        public object Parent { get { return folder ?? target; } }
        public string Subject { get; set; }
        public string Body { get; set; }
        public UserProperties UserProperties { get; private set; }

        public void Save()
        {
            if (folder == null) Place(target);
            else folder.Items.Raise(this, 1);
        }

        /// <summary>Moves the item to Deleted Items; there (or in a store without one) it is removed.</summary>
        public void Delete()
        {
            if (folder == null) return;
            MAPIFolder bin = folder.Root.DefaultFolder(OlDefaultFolders.olFolderDeletedItems);
            if (bin != null && bin != folder) Place(bin);
            else
            {
                folder.Take(this);
                folder = null;
            }
        }

        public object Move(MAPIFolder DestFldr)
        {
            Place(DestFldr);
            return this;
        }

        internal void Place(MAPIFolder destination)
        {
            if (folder != null) folder.Take(this);
            if (EntryID == "") EntryID = Guid.NewGuid().ToString("N").ToUpperInvariant();
            folder = destination;
            destination.Put(this);
        }
    }

    public class MailItem : OutlookItem
    {
        internal MailItem(NameSpace session, MAPIFolder target) : base(session, target)
        {
            Recipients = new Recipients();
            Attachments = new Attachments();
            BodyFormat = OlBodyFormat.olFormatHTML;
            Importance = OlImportance.olImportanceNormal;
        }

        public OlBodyFormat BodyFormat { get; set; }
        public OlImportance Importance { get; set; }
        public OlFlagStatus FlagStatus { get; set; }
        public bool UnRead { get; set; }
        public Recipients Recipients { get; private set; }
        public Attachments Attachments { get; private set; }
        public string SenderName { get; private set; }
        public DateTime ReceivedTime { get; private set; }

        /// <summary>Files the mail in Sent Items and delivers a copy (recipients, attachments and all) to the Inbox:
        /// the mailbox is the only one there is, so every mail sent arrives in it.</summary>
        public void Send()
        {
            SenderName = Session.CurrentUser.Name;
            ReceivedTime = DateTime.Now;
            UnRead = false;
            MailItem copy = new MailItem(Session, Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox));
            copy.Subject = Subject;
            copy.Body = Body;
            copy.BodyFormat = BodyFormat;
            copy.Importance = Importance;
            copy.SenderName = SenderName;
            copy.ReceivedTime = ReceivedTime;
            copy.UnRead = true;
            foreach (Recipient r in Recipients) copy.Recipients.Add(r.Address);
            foreach (Attachment a in Attachments) copy.Attachments.Put(new Attachment(a.FileName, a.Data));
            Place(Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail));
            copy.Save();
        }
    }

    public class AppointmentItem : OutlookItem
    {
        internal AppointmentItem(NameSpace session, MAPIFolder target) : base(session, target)
        {
            BusyStatus = OlBusyStatus.olBusy;
        }

        public DateTime Start { get; set; }
        public DateTime End { get; set; }
        public bool AllDayEvent { get; set; }
        public string Location { get; set; }
        public string Mileage { get; set; }
        public OlBusyStatus BusyStatus { get; set; }
        /// <summary>Minutes from Start to End.</summary>
        public int Duration { get { return (int)(End - Start).TotalMinutes; } }
    }

    /// <summary>An address-book entry of the Contacts folder.</summary>
    public class ContactItem : OutlookItem
    {
        private string fullName;

        internal ContactItem(NameSpace session, MAPIFolder target) : base(session, target) { }

        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string FullName
        {
            get { return fullName ?? ((FirstName + " " + LastName).Trim()); }
            set { fullName = value; }
        }
        public string Email1Address { get; set; }
        public string MobileTelephoneNumber { get; set; }
    }

    /// <summary>A distribution list of the Contacts folder; its members are recipients (name and address).</summary>
    public class DistListItem : OutlookItem
    {
        private readonly Recipients members = new Recipients();

        internal DistListItem(NameSpace session, MAPIFolder target) : base(session, target) { }

        public string DLName { get { return Subject; } set { Subject = value; } }
        public int MemberCount { get { return members.Count; } }
        public void AddMember(Recipient Recipient) { members.Put(Recipient); }
        public Recipient GetMember(int Index) { return members[Index]; }
    }

    public class Recipient
    {
        internal Recipient(string name, string address)
        {
            Name = name;
            Address = address;
        }

        public string Name { get; private set; }
        public string Address { get; private set; }
    }

    public class Recipients : IEnumerable
    {
        private readonly List<Recipient> list = new List<Recipient>();

        public int Count { get { return list.Count; } }
        public Recipient this[object Index] { get { return list[Convert.ToInt32(Index) - 1]; } }

        /// <summary>A recipient by address (the name is the address as given).</summary>
        public Recipient Add(string Name)
        {
            Recipient r = new Recipient(Name, Name);
            list.Add(r);
            return r;
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Put(Recipient r) { list.Add(r); }
    }

    /// <summary>A file attached to a mail: its bytes are read when it is added and written by SaveAsFile.</summary>
    public class Attachment
    {
        internal readonly byte[] Data;

        internal Attachment(string fileName, byte[] data)
        {
            FileName = fileName;
            Data = data;
        }

        public string FileName { get; private set; }

        public void SaveAsFile(string Path) { File.WriteAllBytes(Path, Data); }
    }

    public class Attachments : IEnumerable
    {
        private readonly List<Attachment> list = new List<Attachment>();

        public int Count { get { return list.Count; } }
        public Attachment this[object Index] { get { return list[Convert.ToInt32(Index) - 1]; } }

        /// <summary>Attaches the file at the path Source; DisplayName, when given, names the attachment.</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            string path = Source.ToString();
            string name = DisplayName as string ?? System.IO.Path.GetFileName(path);
            Attachment a = new Attachment(name, File.ReadAllBytes(path));
            list.Add(a);
            return a;
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Put(Attachment a) { list.Add(a); }
    }

    public class UserProperty
    {
        internal UserProperty(string name) { Name = name; }

        public string Name { get; private set; }
        public object Value { get; set; }
    }

    public class UserProperties : IEnumerable
    {
        private readonly List<UserProperty> list = new List<UserProperty>();

        public int Count { get { return list.Count; } }

        /// <summary>By 1-based position or by name (Nothing when no property has that name).</summary>
        public UserProperty this[object Index]
        {
            get
            {
                string name = Index as string;
                return name == null ? list[Convert.ToInt32(Index) - 1] : Find(name);
            }
        }

        /// <summary>The property of that name, added if the item has none yet.</summary>
        public UserProperty Add(string Name, OlUserPropertyType Type, object AddToFolderFields = null, object DisplayFormat = null)
        {
            UserProperty p = Find(Name);
            if (p == null)
            {
                p = new UserProperty(Name);
                list.Add(p);
            }
            return p;
        }

        public UserProperty Find(string Name, object Custom = null)
        {
            return list.Find(p => string.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase));
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }
}
