// Stand-in for Outlook's Application, NameSpace, Explorer and Selection (Microsoft.Office.Interop.Outlook): one explorer over one in-memory mailbox.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public interface _Application
    {
        string Version { get; }
        string Name { get; }
        NameSpace Session { get; }
        NameSpace GetNamespace(string Type);
        Explorer ActiveExplorer();
        object CreateItem(OlItemType ItemType);
    }

    /// <summary>The host program creates one; Version is its setting ("12.0…" command bars, "14.0…" ribbon).</summary>
    public class Application : _Application
    {
        private readonly NameSpace session;
        private readonly Explorer explorer;

        /// <summary>The Outlook running in this process, where a MAPI client (Redemption) logs on.</summary>
        internal static Application Running;

        public Application()
        {
            Version = "14.0.0.0";
            session = new NameSpace();
            explorer = new Explorer(this, session.GetDefaultFolder(OlDefaultFolders.olFolderInbox));
            Running = this;
        }

        public string Version { get; set; }
        public string Name { get { return "Outlook"; } }
        public NameSpace Session { get { return session; } }

        public NameSpace GetNamespace(string Type) { return session; }

        public Explorer ActiveExplorer() { return explorer; }

        /// <summary>A new item that Save files in the default folder of its kind (mail: Drafts).</summary>
        public object CreateItem(OlItemType ItemType) { return OutlookItem.Create(session, ItemType, null); }

        /// <summary>Raised when the Options dialog opens: each add-in adds its page (a ProgId or a control) and its title.</summary>
        public event ApplicationEvents_11_OptionsPagesAddEventHandler OptionsPagesAdd;

        /// <summary>The pages the add-ins add for the Options dialog the host program is about to show.</summary>
        internal PropertyPages CollectOptionsPages()
        {
            PropertyPages pages = new PropertyPages();
            ApplicationEvents_11_OptionsPagesAddEventHandler h = OptionsPagesAdd;
            if (h != null) h(pages);
            return pages;
        }
    }

    public delegate void ApplicationEvents_11_OptionsPagesAddEventHandler(PropertyPages Pages);

    /// <summary>The add-ins' pages of the Options dialog, in the order added.</summary>
    public class PropertyPages
    {
        internal readonly List<KeyValuePair<object, string>> List = new List<KeyValuePair<object, string>>();

        public int Count { get { return List.Count; } }

        /// <summary>Page is the ProgId of the page's control, or the control itself.</summary>
        public void Add(object Page, string Title) { List.Add(new KeyValuePair<object, string>(Page, Title)); }
    }

    /// <summary>The MAPI session: the user's mailbox, the public folders and the mailboxes of others opened as shared.</summary>
    public class NameSpace
    {
        private readonly Folders stores;
        private readonly MAPIFolder mailbox, publicFolders;

        internal NameSpace()
        {
            CurrentUser = new Recipient(Environment.UserName, (Environment.UserName + "@" + Environment.MachineName).ToLowerInvariant());
            stores = new Folders(this, null);
            mailbox = MAPIFolder.NewStore(this, "Mailbox - " + CurrentUser.Name, CurrentUser.Address);
            publicFolders = MAPIFolder.NewStore(this, "Public Folders", null);
            stores.Put(mailbox);
            stores.Put(publicFolders);
        }

        public Recipient CurrentUser { get; private set; }
        /// <summary>The stores' root folders.</summary>
        public Folders Folders { get { return stores; } }

        public MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType)
        {
            MAPIFolder f = mailbox.DefaultFolder(FolderType) ?? publicFolders.DefaultFolder(FolderType);
            if (f == null) throw new COMException("The folder " + FolderType + " does not exist.");
            return f;
        }

        public MAPIFolder GetFolderFromID(string EntryIDFolder, object EntryIDStore = null)
        {
            foreach (MAPIFolder f in AllFolders())
                if (f.EntryID == EntryIDFolder) return f;
            throw new COMException("The folder " + EntryIDFolder + " could not be found.");
        }

        public object GetItemFromID(string EntryIDItem, object EntryIDStore = null)
        {
            foreach (MAPIFolder f in AllFolders())
                foreach (OutlookItem item in f.Items)
                    if (item.EntryID == EntryIDItem) return item;
            throw new COMException("The item " + EntryIDItem + " could not be found.");
        }

        /// <summary>Shows the folder tree; Nothing when the user cancels.</summary>
        public MAPIFolder PickFolder() { return FolderPicker.Pick(this); }

        /// <summary>Sends what waits in the Outbox.</summary>
        public void SendAndReceive(bool showProgressDialog)
        {
            Items outbox = GetDefaultFolder(OlDefaultFolders.olFolderOutbox).Items;
            for (int i = outbox.Count; i >= 1; i--)
            {
                MailItem mail = outbox[i] as MailItem;
                if (mail != null) mail.Send();
            }
        }

        public Recipient CreateRecipient(string RecipientName) { return new Recipient(RecipientName, RecipientName); }

        /// <summary>A default folder of another user's mailbox, opened (and kept for the session) on first use.</summary>
        public MAPIFolder GetSharedDefaultFolder(Recipient Recipient, OlDefaultFolders FolderType)
        {
            if (string.Equals(Recipient.Address, CurrentUser.Address, StringComparison.OrdinalIgnoreCase)) return GetDefaultFolder(FolderType);
            MAPIFolder store = null;
            foreach (MAPIFolder s in stores)
                if (string.Equals(s.Owner, Recipient.Address, StringComparison.OrdinalIgnoreCase)) store = s;
            if (store == null)
            {
                store = MAPIFolder.NewStore(this, "Mailbox - " + Recipient.Name, Recipient.Address);
                stores.Put(store);
            }
            MAPIFolder f = store.DefaultFolder(FolderType);
            if (f == null) throw new COMException("The folder " + FolderType + " does not exist.");
            return f;
        }

        internal IEnumerable<MAPIFolder> AllFolders()
        {
            Stack<MAPIFolder> todo = new Stack<MAPIFolder>();
            foreach (MAPIFolder s in stores) todo.Push(s);
            while (todo.Count > 0)
            {
                MAPIFolder f = todo.Pop();
                yield return f;
                foreach (MAPIFolder child in f.Folders) todo.Push(child);
            }
        }
    }

    public delegate void ExplorerEvents_10_BeforeFolderSwitchEventHandler(object NewFolder, ref bool Cancel);
    public delegate void ExplorerEvents_10_FolderSwitchEventHandler();
    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();

    /// <summary>The main window's model: the folder shown, the items selected and the command bars. The host program
    /// shows it and reports the user's choices through CurrentFolder, AddToSelection and ClearSelection.</summary>
    public class Explorer
    {
        private readonly Application application;
        private readonly List<object> selected = new List<object>();
        private MAPIFolder current;

        internal Explorer(Application application, MAPIFolder startFolder)
        {
            this.application = application;
            current = startFolder;
            CommandBars = new CommandBars();
            CommandBar standard = CommandBars.Add("Standard", MsoBarPosition.msoBarTop, false, false);
            CommandBarButton sendReceive = (CommandBarButton)standard.Controls.Add(MsoControlType.msoControlButton, 7095);
            sendReceive.Caption = "Send/Receive";
            sendReceive.Style = MsoButtonStyle.msoButtonCaption;
            sendReceive.Click += SendReceiveClick;
            standard.Visible = true;
        }

        public event ExplorerEvents_10_BeforeFolderSwitchEventHandler BeforeFolderSwitch;
        public event ExplorerEvents_10_FolderSwitchEventHandler FolderSwitch;
        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;

        public CommandBars CommandBars { get; private set; }

        /// <summary>The host window's area that shows the current folder (its item list). A form docked into it as a child
        /// covers the list: that is how an add-in shows a pane as the folder's view. Set by the host program.</summary>
        public Control ViewArea { get; set; }

        /// <summary>Setting another folder raises BeforeFolderSwitch (which may cancel), empties the selection and raises FolderSwitch.</summary>
        public MAPIFolder CurrentFolder
        {
            get { return current; }
            set
            {
                if (value == null || value == current) return;
                bool cancel = false;
                ExplorerEvents_10_BeforeFolderSwitchEventHandler before = BeforeFolderSwitch;
                if (before != null) before(value, ref cancel);
                if (cancel) return;
                current = value;
                selected.Clear();
                ExplorerEvents_10_FolderSwitchEventHandler after = FolderSwitch;
                if (after != null) after();
            }
        }

        public Selection Selection { get { return new Selection(selected); } }

        public void AddToSelection(object Item)
        {
            if (!selected.Contains(Item)) selected.Add(Item);
            RaiseSelectionChange();
        }

        public void ClearSelection()
        {
            selected.Clear();
            RaiseSelectionChange();
        }

        private void RaiseSelectionChange()
        {
            ExplorerEvents_10_SelectionChangeEventHandler h = SelectionChange;
            if (h != null) h();
        }

        private void SendReceiveClick(CommandBarButton Ctrl, ref bool CancelDefault)
        {
            if (!CancelDefault) application.Session.SendAndReceive(false);
        }
    }

    /// <summary>The items selected in the explorer, 1-based.</summary>
    public class Selection : IEnumerable
    {
        private readonly List<object> items;

        internal Selection(List<object> items) { this.items = new List<object>(items); }

        public int Count { get { return items.Count; } }
        public object this[object Index] { get { return items[Convert.ToInt32(Index) - 1]; } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }
}
