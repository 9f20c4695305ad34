// Stand-in for Redemption (COM ProgIds Redemption.RDOSession, Redemption.SafeMailItem, Redemption.SafeAppointmentItem): the session, its
// address book over the Outlook stand-in's Contacts folder, shared folders and the "safe" item wrappers, all handed on to the Outlook stand-in.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    /// <summary>
    /// Only three of Redemption's folder kinds; each number equals Outlook's OlDefaultFolders
    /// value, which GetSharedDefaultFolder relies on when it casts one to the other.
    /// </summary>
    public enum rdoDefaultFolders
    {
        olFolderInbox = 6,
        olFolderCalendar = 9,
        olFolderContacts = 10
    }

    /// <summary>Logon opens the profile of the Outlook running in this process.</summary>
    [ProgId("Redemption.RDOSession")]
    public class RDOSession
    {
        private const int MAPI_E_LOGON_FAILED = unchecked((int)0x80040111);
        private NameSpace session;

        public void Logon()
        {
            if (Microsoft.Office.Interop.Outlook.Application.Running == null) throw new COMException("No Outlook is running in this process.", MAPI_E_LOGON_FAILED);
            session = Microsoft.Office.Interop.Outlook.Application.Running.Session;
        }

        public void Logoff() { session = null; }

        public bool LoggedOn { get { return session != null; } }

        public RDOAddressBook AddressBook { get { return new RDOAddressBook(Session); } }

        public RDOAddressEntry CurrentUser { get { return RDOAddressEntry.Of(Session.CurrentUser); } }

        /// <summary>The default folder of the mailbox of a recipient, address entry or address.</summary>
        public RDOFolder GetSharedDefaultFolder(object NameOrAddressOrObject, rdoDefaultFolders FolderType)
        {
            RDORecipient recipient = NameOrAddressOrObject as RDORecipient;
            RDOAddressEntry entry = recipient != null ? recipient.AddressEntry : NameOrAddressOrObject as RDOAddressEntry;
            string address = entry != null ? entry.SMTPAddress : Convert.ToString(NameOrAddressOrObject);
            if (string.IsNullOrEmpty(address)) throw new COMException("The entry has no mailbox.", MAPI_E_LOGON_FAILED);
            return new RDOFolder(Session.GetSharedDefaultFolder(Session.CreateRecipient(address), (OlDefaultFolders)(int)FolderType));
        }

        private NameSpace Session
        {
            get
            {
                if (session == null) throw new COMException("The session is not logged on.", MAPI_E_LOGON_FAILED);
                return session;
            }
        }
    }

    public class RDOAddressBook
    {
        private const int MAPI_E_USER_CANCEL = unchecked((int)0x80040113);
        private readonly NameSpace session;

        internal RDOAddressBook(NameSpace session) { this.session = session; }

        /// <summary>The address-book dialog over the current user and the Contacts folder (contacts and distribution lists).
        /// RecipLists buttons (1-3, labelled ToLabel, CcLabel, BccLabel) fill the lists returned; with OneAddress one entry is picked.
        /// Cancel throws a COMException.</summary>
        public RDORecipients ShowAddressBook(object Recipients = null, object Title = null, object OneAddress = null, object ForceResolution = null,
            object RecipLists = null, object ToLabel = null, object CcLabel = null, object BccLabel = null)
        {
            // Recipients and ForceResolution are ignored, so the lists never start filled, unlike
            // Redemption, which puts the given recipients in.
            List<RDOAddressEntry> entries = new List<RDOAddressEntry> { RDOAddressEntry.Of(session.CurrentUser) };
            Items contacts = session.GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items;
            foreach (object item in contacts)
            {
                if (item is ContactItem) entries.Add(RDOAddressEntry.Of((ContactItem)item));
                if (item is DistListItem) entries.Add(RDOAddressEntry.Of((DistListItem)item, contacts));
            }
            int lists = Given(RecipLists) ? Math.Max(1, Math.Min(3, Convert.ToInt32(RecipLists))) : 1;
            string[] labels = { Given(ToLabel) ? ToLabel.ToString() : "To ->", Given(CcLabel) ? CcLabel.ToString() : "Cc ->", Given(BccLabel) ? BccLabel.ToString() : "Bcc ->" };
            List<RDOAddressEntry> chosen = AddressBookDialog.Show(entries, Given(Title) ? Title.ToString() : "Address Book",
                Given(OneAddress) && Convert.ToBoolean(OneAddress), new List<string>(labels).GetRange(0, lists));
            if (chosen == null) throw new COMException("The address book was cancelled.", MAPI_E_USER_CANCEL);
            return new RDORecipients(chosen.ConvertAll(e => new RDORecipient(e)));
        }

        private static bool Given(object o) { return o != null && !(o is System.Reflection.Missing); }
    }

    /// <summary>One address: a person (Members is Nothing) or a distribution list (Members are its people).</summary>
    public class RDOAddressEntry
    {
        private const int PR_GIVEN_NAME = 0x3A06001E, PR_SURNAME = 0x3A11001E, PR_CELLULAR_TELEPHONE_NUMBER = 0x3A1C001E;
        private readonly Dictionary<int, object> fields = new Dictionary<int, object>();

        private RDOAddressEntry(string name, string address, string entryId)
        {
            Name = name;
            SMTPAddress = address;
            EntryID = entryId;
        }

        internal static RDOAddressEntry Of(Recipient user)
        {
            return new RDOAddressEntry(user.Name, user.Address, MAPIFolder.Id("ab:" + user.Address));
        }

        internal static RDOAddressEntry Of(ContactItem contact)
        {
            RDOAddressEntry e = new RDOAddressEntry(contact.FullName, contact.Email1Address ?? "", contact.EntryID);
            e.fields[PR_GIVEN_NAME] = contact.FirstName ?? "";
            e.fields[PR_SURNAME] = contact.LastName ?? "";
            e.fields[PR_CELLULAR_TELEPHONE_NUMBER] = contact.MobileTelephoneNumber ?? "";
            return e;
        }

        /// <summary>A list's members are the contacts of the same address where there is one, else plain addresses.</summary>
        internal static RDOAddressEntry Of(DistListItem list, Items contacts)
        {
            RDOAddressEntry e = new RDOAddressEntry(list.DLName, "", list.EntryID);
            e.Members = new RDOAddressEntries();
            for (int i = 1; i <= list.MemberCount; i++)
            {
                Recipient member = list.GetMember(i);
                RDOAddressEntry m = new RDOAddressEntry(member.Name, member.Address, MAPIFolder.Id("ab:" + member.Address));
                foreach (object item in contacts)
                {
                    ContactItem c = item as ContactItem;
                    if (c != null && string.Equals(c.Email1Address, member.Address, StringComparison.OrdinalIgnoreCase)) m = Of(c);
                }
                e.Members.Add(m);
            }
            return e;
        }

        public string Name { get; private set; }
        public string SMTPAddress { get; private set; }
        public string EntryID { get; private set; }
        public RDOAddressEntries Members { get; private set; }

        /// <summary>A MAPI property by tag (given name, surname, mobile number); Nothing when the entry has none.</summary>
        public object Fields(int PropTag)
        {
            // Only the three tags stored from a contact are known; any other tag, and every tag on
            // the current user or on a list member with no matching contact, gives Nothing,
            // whereas Redemption reads the property from the entry itself.
            object value;
            return fields.TryGetValue(PropTag, out value) ? value : null;
        }

        public override string ToString()
        {
            return string.IsNullOrEmpty(SMTPAddress) ? Name : Name + " <" + SMTPAddress + ">";
        }
    }

    public class RDOAddressEntries : IEnumerable
    {
        private readonly List<RDOAddressEntry> list = new List<RDOAddressEntry>();

        public int Count { get { return list.Count; } }
        public RDOAddressEntry this[int Index] { get { return list[Index - 1]; } }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Add(RDOAddressEntry e) { list.Add(e); }
    }

    public class RDORecipient
    {
        /// <summary>
        /// No recipient type is kept, unlike Redemption's RDORecipient, so entries from the To, Cc
        /// and Bcc lists can't be told apart.
        /// </summary>
        internal RDORecipient(RDOAddressEntry entry) { AddressEntry = entry; }

        public string Name { get { return AddressEntry.Name; } }
        public RDOAddressEntry AddressEntry { get; private set; }
    }

    public class RDORecipients : IEnumerable
    {
        private readonly List<RDORecipient> list;

        internal RDORecipients(List<RDORecipient> list) { this.list = list; }

        public int Count { get { return list.Count; } }
        public RDORecipient this[int Index] { get { return list[Index - 1]; } }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class RDOFolder
    {
        private readonly MAPIFolder folder;

        internal RDOFolder(MAPIFolder folder) { this.folder = folder; }

        public string Name { get { return folder.Name; } }
        public string EntryID { get { return folder.EntryID; } }
        public string StoreID { get { return folder.StoreID; } }
    }

    /// <summary>Wraps an Outlook MailItem (set Item); recipients, body and Send act on that item.</summary>
    [ProgId("Redemption.SafeMailItem")]
    public class SafeMailItem
    {
        public object Item { get; set; }
        public Recipients Recipients { get { return Mail.Recipients; } }
        public string Body { get { return Mail.Body; } set { Mail.Body = value; } }
        /// <summary>
        /// Each member goes through the Outlook object model of the wrapped item; Redemption goes
        /// through Extended MAPI instead, which keeps Outlook's security prompts away.
        /// </summary>
        public void Send() { Mail.Send(); }

        private MailItem Mail { get { return (MailItem)Item; } }
    }

    /// <summary>Wraps an Outlook AppointmentItem (set Item) and reads it.</summary>
    [ProgId("Redemption.SafeAppointmentItem")]
    public class SafeAppointmentItem
    {
        public object Item { get; set; }
        public DateTime Start { get { return Appointment.Start; } }
        public DateTime End { get { return Appointment.End; } }
        public bool AllDayEvent { get { return Appointment.AllDayEvent; } }
        public int Duration { get { return Appointment.Duration; } }
        public string Body { get { return Appointment.Body; } }
        public string EntryID { get { return Appointment.EntryID; } }
        public UserProperties UserProperties { get { return Appointment.UserProperties; } }

        private AppointmentItem Appointment { get { return (AppointmentItem)Item; } }
    }
}
