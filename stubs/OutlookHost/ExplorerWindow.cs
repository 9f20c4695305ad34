// Stand-in for Outlook's explorer window: folder list, the current folder's items and a reading pane in the view area, command bars or ribbon, Options dialog, New Contact, New Contact Group and Exit (File menu), an item opened by a double click.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Office.Core;
using Microsoft.VisualBasic;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace OutlookHost
{
    /// <summary>
    /// Shows the explorer of the host's Application. Choosing a folder or items sets the explorer's
    /// CurrentFolder and selection (which raise its events); a folder switch made by code is shown
    /// here too. The view area (Explorer.ViewArea) holds the item list; add-ins dock their panes over it.
    /// With Outlook 14.0 and later the add-ins' ribbons are drawn (command bars on the Add-Ins tab),
    /// before that the command bars as toolbars.
    /// </summary>
    public class ExplorerWindow : Form
    {
        private readonly AddinHost host;
        private readonly Outlook.Explorer explorer;
        private readonly Panel barsArea = new Panel { Dock = DockStyle.Top };
        private readonly TreeView folders = new TreeView { Dock = DockStyle.Left, Width = 220, HideSelection = false };
        private readonly ListView items = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, HideSelection = false };
        private readonly Panel viewArea = new Panel { Dock = DockStyle.Fill, BackColor = Color.FromArgb(213, 228, 242) };
        private readonly TextBox reading = new TextBox { Dock = DockStyle.Bottom, Height = 200, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, BackColor = SystemColors.Window };
        private Outlook.Items shownItems;
        private bool rebuildPending, filling;

        public ExplorerWindow(AddinHost host)
        {
            this.host = host;
            explorer = host.Application.ActiveExplorer();
            Text = "Outlook";
            StartPosition = FormStartPosition.Manual;
            Bounds = Screen.PrimaryScreen.WorkingArea;

            items.Columns.Add("Subject", 420);
            items.Columns.Add("From", 200);
            items.Columns.Add("Date", 160);
            items.SelectedIndexChanged += ItemsSelected;
            items.DoubleClick += ItemOpened;
            // The item list above the reading pane; an add-in's pane covers both.
            Panel list = new Panel { Dock = DockStyle.Fill };
            list.Controls.Add(items);
            list.Controls.Add(new Splitter { Dock = DockStyle.Bottom });
            list.Controls.Add(reading);
            viewArea.Controls.Add(list);
            explorer.ViewArea = viewArea;

            folders.AfterSelect += FolderChosen;
            MenuStrip menu = new MenuStrip();
            ToolStripMenuItem file = new ToolStripMenuItem("File");
            file.DropDownItems.Add("New Contact...", null, (s, e) => ContactDialog.NewContact(this, host.Application));
            file.DropDownItems.Add("New Contact Group...", null, (s, e) => ContactDialog.NewContactGroup(this, host.Application));
            file.DropDownItems.Add("Exit", null, (s, e) => Close());
            menu.Items.Add(file);
            ToolStripMenuItem tools = new ToolStripMenuItem("Tools");
            tools.DropDownItems.Add("Options...", null, (s, e) => { using (Form d = CreateOptionsDialog()) d.ShowDialog(this); });
            menu.Items.Add(tools);

            Controls.Add(viewArea);
            Controls.Add(new Splitter { Dock = DockStyle.Left });
            Controls.Add(folders);
            Controls.Add(barsArea);
            Controls.Add(menu);
            MainMenuStrip = menu;

            explorer.FolderSwitch += ShowFolder;
            host.Application.Session.Folders.FolderAdd += FolderAdded;   // another user's mailbox opened
            explorer.CommandBars.OnUpdate += RequestRebuild;
            host.Changed += RequestRebuild;
            FillFolders();
            ShowFolder();
            Rebuild();
        }

        #region Folders and items
        /// <summary>Lists the folders again (Mono's tree selects other nodes meanwhile: no folder switch for those).</summary>
        private void FillFolders()
        {
            filling = true;
            folders.Nodes.Clear();
            foreach (Outlook.MAPIFolder store in host.Application.Session.Folders)
                folders.Nodes.Add(NodeOf(store));
            folders.ExpandAll();
            filling = false;
        }

        private TreeNode NodeOf(Outlook.MAPIFolder folder)
        {
            folder.Folders.FolderAdd -= FolderAdded;
            folder.Folders.FolderAdd += FolderAdded;
            TreeNode node = new TreeNode(folder.Name) { Tag = folder };
            foreach (Outlook.MAPIFolder child in folder.Folders) node.Nodes.Add(NodeOf(child));
            return node;
        }

        private void FolderAdded(Outlook.MAPIFolder folder)
        {
            // Refilling the tree selects nodes by itself; the explorer stays in its folder.
            folders.AfterSelect -= FolderChosen;
            FillFolders();
            ShowFolder();
            folders.AfterSelect += FolderChosen;
        }

        private IEnumerable<TreeNode> AllNodes(TreeNodeCollection nodes)
        {
            foreach (TreeNode n in nodes)
            {
                yield return n;
                foreach (TreeNode c in AllNodes(n.Nodes)) yield return c;
            }
        }

        private void FolderChosen(object sender, TreeViewEventArgs e)
        {
            if (filling) return;
            explorer.CurrentFolder = (Outlook.MAPIFolder)e.Node.Tag;
            if (explorer.CurrentFolder != e.Node.Tag) ShowFolder();
        }

        /// <summary>Shows the explorer's current folder: selects its node and lists its items.</summary>
        private void ShowFolder()
        {
            Outlook.MAPIFolder folder = explorer.CurrentFolder;
            folders.SelectedNode = AllNodes(folders.Nodes).FirstOrDefault(n => n.Tag == folder);
            Text = folder.Name + " - Outlook " + host.Application.Version;
            if (shownItems != null)
            {
                shownItems.ItemAdd -= ItemsChanged;
                shownItems.ItemChange -= ItemsChanged;
                shownItems.ItemRemove -= FillItems;
            }
            shownItems = folder.Items;
            shownItems.ItemAdd += ItemsChanged;
            shownItems.ItemChange += ItemsChanged;
            shownItems.ItemRemove += FillItems;
            FillItems();
        }

        private void ItemsChanged(object item) { FillItems(); }

        /// <summary>Lists the items again; those selected stay selected (an add-in may change an item while the selection changes).</summary>
        private void FillItems()
        {
            List<object> keep = items.SelectedItems.Cast<ListViewItem>().Select(i => i.Tag).ToList();
            filling = true;
            items.BeginUpdate();
            items.Items.Clear();
            foreach (Outlook.OutlookItem item in shownItems)
            {
                Outlook.MailItem mail = item as Outlook.MailItem;
                Outlook.AppointmentItem appointment = item as Outlook.AppointmentItem;
                string date = mail != null ? mail.ReceivedTime.ToString("g") : appointment != null ? appointment.Start.ToString("g") : "";
                items.Items.Add(new ListViewItem(new[] { item.Subject ?? "", mail != null ? mail.SenderName ?? "" : "", date }) { Tag = item, Selected = keep.Contains(item) });
            }
            items.EndUpdate();
            filling = false;
            ShowReading();
        }

        /// <summary>The reading pane: the first selected item's header, marks, attachments, user properties and body.</summary>
        private void ShowReading()
        {
            Outlook.OutlookItem item = items.SelectedItems.Count > 0 ? (Outlook.OutlookItem)items.SelectedItems[0].Tag : null;
            if (item == null)
            {
                reading.Text = "";
                return;
            }
            List<string> lines = new List<string>();
            Outlook.MailItem mail = item as Outlook.MailItem;
            Outlook.AppointmentItem appointment = item as Outlook.AppointmentItem;
            if (mail != null)
            {
                lines.Add("From: " + mail.SenderName + "    To: " + string.Join("; ", mail.Recipients.Cast<Outlook.Recipient>().Select(r => r.Address)));
                lines.Add("Importance: " + mail.Importance + "    Flag: " + mail.FlagStatus);
                lines.Add("Attachments: " + string.Join("; ", mail.Attachments.Cast<Outlook.Attachment>().Select(a => a.FileName)));
            }
            if (appointment != null)
            {
                lines.Add("Start: " + appointment.Start.ToString("g") + "    End: " + appointment.End.ToString("g") + (appointment.AllDayEvent ? "    all day" : ""));
                lines.Add("Location: " + appointment.Location + "    Busy status: " + appointment.BusyStatus + "    Mileage: " + appointment.Mileage);
            }
            foreach (Outlook.UserProperty p in item.UserProperties) lines.Add(p.Name + ": " + p.Value);
            lines.Add("Subject: " + item.Subject);
            lines.Add("");
            lines.Add((item.Body ?? "").Replace("\r\n", "\n").Replace("\n", "\r\n"));
            reading.Text = string.Join("\r\n", lines);
        }

        /// <summary>A double click shows the item's subject and body, as Outlook opens an item.</summary>
        private void ItemOpened(object sender, EventArgs e)
        {
            if (items.SelectedItems.Count == 0) return;
            Outlook.OutlookItem item = (Outlook.OutlookItem)items.SelectedItems[0].Tag;
            MessageBox.Show(this, item.Body ?? "", item.Subject ?? "");
        }

        private void ItemsSelected(object sender, EventArgs e)
        {
            if (filling) return;
            object[] chosen = items.SelectedItems.Cast<ListViewItem>().Select(i => i.Tag).ToArray();
            explorer.ClearSelection();
            foreach (object item in chosen)
                explorer.AddToSelection(item);
            ShowReading();
        }
        #endregion

        #region Command bars and ribbon
        /// <summary>Redraws once the host is done with the add-ins, and later (from the message loop) once the window exists, so a
        /// click's own button is not disposed under it.</summary>
        private void RequestRebuild()
        {
            if (host.Busy) return;
            if (!IsHandleCreated)
            {
                Rebuild();
                return;
            }
            if (rebuildPending) return;
            rebuildPending = true;
            BeginInvoke(new Action(Rebuild));
        }

        private void Rebuild()
        {
            rebuildPending = false;
            if (IsDisposed) return;   // asked for by the shutdown that closing the window starts
            barsArea.SuspendLayout();
            TabControl old = barsArea.Controls.OfType<TabControl>().FirstOrDefault();
            string selected = old != null && old.SelectedTab != null ? old.SelectedTab.Name : null;
            foreach (Control c in barsArea.Controls.Cast<Control>().ToArray()) c.Dispose();
            List<ToolStrip> bars = explorer.CommandBars.Cast<CommandBar>().Where(b => b.Visible).Select(ToolStripOf).ToList();
            if (host.HasRibbon)
            {
                TabControl ribbon = new TabControl { Dock = DockStyle.Fill };
                ribbon.TabPages.Add(NewRibbonTab("TabMail", "Home"));
                foreach (RibbonView view in host.Ribbons) view.Render(ribbon, explorer);
                if (bars.Count > 0)
                {
                    TabPage addins = NewRibbonTab("TabAddIns", "Add-Ins");
                    foreach (ToolStrip bar in bars) addins.Controls[0].Controls.Add(bar);
                    ribbon.TabPages.Add(addins);
                }
                ribbon.SelectedTab = ribbon.TabPages.Cast<TabPage>().FirstOrDefault(p => p.Name == selected) ?? ribbon.SelectedTab;
                barsArea.Controls.Add(ribbon);
                barsArea.Height = 128;
            }
            else
            {
                bars.Reverse();
                foreach (ToolStrip bar in bars) barsArea.Controls.Add(bar);
                barsArea.Height = bars.Sum(b => b.Height);
            }
            barsArea.ResumeLayout();
        }

        /// <summary>A ribbon tab whose groups flow from left to right.</summary>
        internal static TabPage NewRibbonTab(string id, string label)
        {
            TabPage page = new TabPage(label) { Name = id };
            page.Controls.Add(new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false });
            return page;
        }

        /// <summary>A command bar as a toolbar: its visible buttons with caption, tooltip and picture (the mask's white pixels clear).</summary>
        private static ToolStrip ToolStripOf(CommandBar bar)
        {
            ToolStrip strip = new ToolStrip { Name = bar.Name, Dock = DockStyle.Top };
            foreach (CommandBarControl control in bar.Controls)
            {
                CommandBarButton button = control as CommandBarButton;
                if (button == null || !button.Visible) continue;
                Image image = Masked(button.Picture, button.Mask);
                ToolStripButton item = new ToolStripButton(button.Caption, image) { Name = button.Tag, ToolTipText = button.TooltipText };
                bool icon = image != null && button.Style != MsoButtonStyle.msoButtonCaption;
                bool caption = image == null || button.Style == MsoButtonStyle.msoButtonCaption || button.Style == MsoButtonStyle.msoButtonIconAndCaption;
                item.DisplayStyle = icon && caption ? ToolStripItemDisplayStyle.ImageAndText : icon ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text;
                item.Click += (s, e) => button.Execute();
                strip.Items.Add(item);
            }
            return strip;
        }

        private static Image Masked(Image picture, Image mask)
        {
            if (picture == null) return null;
            Bitmap image = new Bitmap(picture);
            if (mask == null) return image;
            Bitmap m = new Bitmap(mask, image.Size);
            for (int y = 0; y < image.Height; y++)
                for (int x = 0; x < image.Width; x++)
                    if (m.GetPixel(x, y).GetBrightness() > 0.5f) image.SetPixel(x, y, Color.Transparent);
            return image;
        }
        #endregion

        /// <summary>The Options dialog: a tab for each page the add-ins add (a ProgId is created with CreateObject), titled as they say.</summary>
        public Form CreateOptionsDialog()
        {
            Form dialog = new Form { Text = "Options", ClientSize = new Size(560, 460), StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false };
            TabControl pages = new TabControl { Dock = DockStyle.Fill };
            Size largest = Size.Empty;
            foreach (KeyValuePair<object, string> page in host.Application.CollectOptionsPages().List)
            {
                Control control = page.Key as Control ?? (Control)Interaction.CreateObject((string)page.Key);
                largest = new Size(Math.Max(largest.Width, control.Width), Math.Max(largest.Height, control.Height));
                control.Dock = DockStyle.Fill;
                TabPage tab = new TabPage(page.Value);
                tab.Controls.Add(control);
                pages.TabPages.Add(tab);
            }
            Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.Add(ok);
            dialog.Controls.Add(pages);
            dialog.Controls.Add(buttons);
            // Large enough for the largest page (with the tabs and the button row).
            dialog.ClientSize = new Size(Math.Max(dialog.ClientSize.Width, largest.Width + 16), Math.Max(dialog.ClientSize.Height, largest.Height + 70));
            dialog.AcceptButton = ok;
            return dialog;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                explorer.FolderSwitch -= ShowFolder;
                host.Application.Session.Folders.FolderAdd -= FolderAdded;
                explorer.CommandBars.OnUpdate -= RequestRebuild;
                host.Changed -= RequestRebuild;
                if (explorer.ViewArea == viewArea) explorer.ViewArea = null;
            }
            base.Dispose(disposing);
        }
    }
}
