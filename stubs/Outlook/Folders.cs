// Stand-in for Outlook's MAPIFolder, Folders and Items (Microsoft.Office.Interop.Outlook): folders held in memory, with Items.Restrict for the Jet filters the add-in writes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Outlook
{
    public class MAPIFolder
    {
        private readonly NameSpace session;
        private readonly MAPIFolder parent;
        private readonly Dictionary<OlDefaultFolders, MAPIFolder> defaults = new Dictionary<OlDefaultFolders, MAPIFolder>();
        internal readonly List<OutlookItem> List = new List<OutlookItem>();

        internal MAPIFolder(NameSpace session, MAPIFolder parent, string name, OlItemType itemType, string storeId)
        {
            this.session = session;
            this.parent = parent;
            Name = name;
            DefaultItemType = itemType;
            StoreID = storeId;
            Folders = new Folders(session, this);
            Items = new Items(this, List);
            // The EntryID here is a hash of the store id and the folder path, so it comes out the
            // same on every run; in Outlook, the store assigns EntryIDs itself.
            EntryID = Id(storeId + FolderPath);
        }

        /// <summary>The root of a store; a mailbox (owner given) gets Outlook's default folders, the public store its "All Public Folders".</summary>
        internal static MAPIFolder NewStore(NameSpace session, string name, string owner)
        {
            MAPIFolder root = new MAPIFolder(session, null, name, OlItemType.olMailItem, Id("store:" + name));
            root.Owner = owner;
            if (owner == null)
            {
                root.AddDefault(OlDefaultFolders.olPublicFoldersAllPublicFolders, "All Public Folders");
                return root;
            }
            // A mailbox here gets only these eight default folders; an Outlook mailbox also has
            // others, such as Journal, Notes and Junk E-mail.
            root.AddDefault(OlDefaultFolders.olFolderDeletedItems, "Deleted Items");
            root.AddDefault(OlDefaultFolders.olFolderInbox, "Inbox");
            root.AddDefault(OlDefaultFolders.olFolderOutbox, "Outbox");
            root.AddDefault(OlDefaultFolders.olFolderSentMail, "Sent Items");
            root.AddDefault(OlDefaultFolders.olFolderCalendar, "Calendar");
            root.AddDefault(OlDefaultFolders.olFolderContacts, "Contacts");
            root.AddDefault(OlDefaultFolders.olFolderTasks, "Tasks");
            root.AddDefault(OlDefaultFolders.olFolderDrafts, "Drafts");
            return root;
        }

        public string Name { get; private set; }
        public string EntryID { get; private set; }
        public string StoreID { get; private set; }
        public OlItemType DefaultItemType { get; private set; }
        /// <summary>The folder above, or the NameSpace for a store's root.</summary>
        public object Parent { get { return (object)parent ?? session; } }
        /// <summary>"\\Mailbox - user\Inbox".</summary>
        public string FolderPath { get { return parent == null ? "\\\\" + Name : parent.FolderPath + "\\" + Name; } }
        public Folders Folders { get; private set; }
        public Items Items { get; private set; }
        public string WebViewURL { get; set; }
        public bool WebViewOn { get; set; }

        internal NameSpace Session { get { return session; } }
        internal string Owner { get; private set; }
        internal MAPIFolder Root { get { return parent == null ? this : parent.Root; } }

        internal MAPIFolder DefaultFolder(OlDefaultFolders kind)
        {
            MAPIFolder f;
            return defaults.TryGetValue(kind, out f) ? f : null;
        }

        private void AddDefault(OlDefaultFolders kind, string name)
        {
            defaults[kind] = Folders.Add(name, kind);
        }

        internal void Put(OutlookItem item)
        {
            List.Add(item);
            Items.Raise(item, 0);
        }

        internal void Take(OutlookItem item)
        {
            List.Remove(item);
            Items.Raise(item, 2);
        }

        internal static string Id(string key)
        {
            using (MD5 md5 = MD5.Create())
                return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(key))).Replace("-", "");
        }
    }

    public delegate void FoldersEvents_FolderAddEventHandler(MAPIFolder Folder);

    /// <summary>The subfolders of a folder (or the NameSpace's stores), 1-based.</summary>
    public class Folders : IEnumerable
    {
        private readonly NameSpace session;
        private readonly MAPIFolder owner;
        private readonly List<MAPIFolder> list = new List<MAPIFolder>();

        internal Folders(NameSpace session, MAPIFolder owner)
        {
            this.session = session;
            this.owner = owner;
        }

        public event FoldersEvents_FolderAddEventHandler FolderAdd;

        public int Count { get { return list.Count; } }

        /// <summary>By 1-based position or by name.</summary>
        public MAPIFolder this[object Index]
        {
            get
            {
                string name = Index as string;
                if (name == null) return list[Convert.ToInt32(Index) - 1];
                MAPIFolder f = list.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (f == null) throw new System.Runtime.InteropServices.COMException("The folder " + name + " does not exist.");
                return f;
            }
        }

        /// <summary>Type is the OlDefaultFolders kind (calendar, contacts, tasks, mail); without it the folder holds its parent's kind of item.</summary>
        public MAPIFolder Add(string Name, object Type = null)
        {
            if (owner == null) throw new InvalidOperationException("Stores cannot be added.");
            if (list.Exists(x => string.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase)))
                throw new System.Runtime.InteropServices.COMException("A folder named " + Name + " already exists.");
            OlItemType kind = owner.DefaultItemType;
            if (Type != null && !(Type is Missing))
            {
                switch ((OlDefaultFolders)Convert.ToInt32(Type))
                {
                    case OlDefaultFolders.olFolderCalendar: kind = OlItemType.olAppointmentItem; break;
                    case OlDefaultFolders.olFolderContacts: kind = OlItemType.olContactItem; break;
                    case OlDefaultFolders.olFolderTasks: kind = OlItemType.olTaskItem; break;
                    default: kind = OlItemType.olMailItem; break;
                }
            }
            MAPIFolder f = new MAPIFolder(session, owner, Name, kind, owner.StoreID);
            Put(f);
            return f;
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Put(MAPIFolder f)
        {
            list.Add(f);
            FoldersEvents_FolderAddEventHandler h = FolderAdd;
            if (h != null) h(f);
        }
    }

    public delegate void ItemsEvents_ItemAddEventHandler(object Item);
    public delegate void ItemsEvents_ItemChangeEventHandler(object Item);
    public delegate void ItemsEvents_ItemRemoveEventHandler();

    /// <summary>A folder's items (live, with the events) or the result of Restrict (a fixed list), 1-based.</summary>
    public class Items : IEnumerable
    {
        private readonly MAPIFolder folder;
        private readonly List<OutlookItem> list;

        internal Items(MAPIFolder folder, List<OutlookItem> list)
        {
            this.folder = folder;
            this.list = list;
        }

        public event ItemsEvents_ItemAddEventHandler ItemAdd;
        public event ItemsEvents_ItemChangeEventHandler ItemChange;
        public event ItemsEvents_ItemRemoveEventHandler ItemRemove;

        public int Count { get { return list.Count; } }
        /// <summary>
        /// Only a 1-based position works here, and a string that is not a number throws; Outlook's
        /// Items also accepts the value of the default property, such as a subject.
        /// </summary>
        public object this[object Index] { get { return list[Convert.ToInt32(Index) - 1]; } }

        /// <summary>A new item of the folder's kind (or of the OlItemType given) that Save files in this folder.</summary>
        public object Add(object Type = null)
        {
            OlItemType kind = Type == null || Type is Missing ? folder.DefaultItemType : (OlItemType)Convert.ToInt32(Type);
            return OutlookItem.Create(folder.Session, kind, folder);
        }

        /// <summary>The items that meet a filter of the form [Property] op "value" or 'value', conditions joined by AND
        /// (op: = &lt;&gt; &lt; &gt; &lt;= &gt;=). Date properties compare with the value read as a date of the current culture,
        /// other properties as text ignoring case; a name no item property has is looked up in the UserProperties.</summary>
        public Items Restrict(string Filter)
        {
            // Only bracketed conditions joined by AND are read, and OR, NOT or parentheses throw a
            // COMException here, though Outlook's Jet filters accept them. Any property can be
            // filtered, Body included, which Outlook's Restrict does not allow.
            Predicate<OutlookItem> match = ItemFilter.Parse(Filter);
            return new Items(folder, list.FindAll(match));
        }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Raise(OutlookItem item, int what)
        {
            // Handlers run at once, inside the call that changed the folder; Outlook raises these
            // events later and can skip ItemAdd when many items arrive together.
            if (what == 0 && ItemAdd != null) ItemAdd(item);
            if (what == 1 && ItemChange != null) ItemChange(item);
            if (what == 2 && ItemRemove != null) ItemRemove();
        }
    }

    internal static class ItemFilter
    {
        private static readonly Regex Condition = new Regex(
            @"\G\s*\[(?<p>[^\]]+)\]\s*(?<op><=|>=|<>|=|<|>)\s*(?:""(?<dq>(?:[^""]|"""")*)""|'(?<sq>(?:[^']|'')*)')\s*(?:(?<and>AND\s+)|$)",
            RegexOptions.IgnoreCase);

        internal static Predicate<OutlookItem> Parse(string filter)
        {
            List<Predicate<OutlookItem>> conditions = new List<Predicate<OutlookItem>>();
            int at = 0;
            Match m;
            do
            {
                m = Condition.Match(filter, at);
                if (!m.Success) throw new System.Runtime.InteropServices.COMException("Cannot parse condition: " + filter.Substring(at));
                string value = m.Groups["dq"].Success ? m.Groups["dq"].Value.Replace("\"\"", "\"") : m.Groups["sq"].Value.Replace("''", "'");
                conditions.Add(Compare(m.Groups["p"].Value.Trim(), m.Groups["op"].Value, value));
                at = m.Index + m.Length;
            } while (m.Groups["and"].Success);
            return item => conditions.TrueForAll(c => c(item));
        }

        private static Predicate<OutlookItem> Compare(string property, string op, string text)
        {
            return item =>
            {
                object value = ValueOf(item, property);
                if (value == null) return false;
                int c = value is DateTime
                    ? ((DateTime)value).CompareTo(ParseDate(text))
                    : string.Compare(Convert.ToString(value, CultureInfo.CurrentCulture), text, StringComparison.OrdinalIgnoreCase);
                switch (op)
                {
                    case "=": return c == 0;
                    case "<>": return c != 0;
                    case "<": return c < 0;
                    case ">": return c > 0;
                    case "<=": return c <= 0;
                    default: return c >= 0;
                }
            };
        }

        private static object ValueOf(OutlookItem item, string property)
        {
            PropertyInfo p = item.GetType().GetProperty(property, BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase);
            if (p != null && p.GetIndexParameters().Length == 0) return p.GetValue(item, null);
            UserProperty u = item.UserProperties.Find(property);
            return u == null ? null : u.Value;
        }

        /// <summary>A date in the current culture; "date time 00:00" (a time already in the date text) reads the part before the last blank.</summary>
        private static DateTime ParseDate(string text)
        {
            DateTime d;
            if (DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
            int cut = text.TrimEnd().LastIndexOf(' ');
            if (cut > 0 && DateTime.TryParse(text.Substring(0, cut), CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
            throw new System.Runtime.InteropServices.COMException("Cannot read the date " + text);
        }
    }
}
