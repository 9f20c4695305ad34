/*
 * Drives the sample add-in through the whole host cycle: registration in the registry, connection
 * by ProgId and startup. It then uses the add-in through the host's explorer window: command bars,
 * ribbon, folder pane and options dialog. Start registers the test assembly, then builds a host of
 * the requested version and its ExplorerWindow before connecting. Dispose shuts the host down,
 * disposes the window and unregisters after each test. Controls are found by walking the window's
 * control tree, and the add-in's Log shows which calls reached it and in what order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Microsoft.Win32;
using OutlookHost;
using Xunit;
using Outlook = Microsoft.Office.Interop.Outlook;

// Mono's WinForms and libgdiplus crash when forms of two test classes are built on two threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ObroVik.Tests
{
    /// <summary>The sample add-in registered, loaded and connected as the Outlook host does it, then used through the host's window.</summary>
    public class OutlookAddinTests : IDisposable
    {
        private const string ProgId = "ObroVik.Tests.SampleAddin";
        private static readonly string AssemblyPath = typeof(SampleAddin).Assembly.Location;

        private AddinHost host;
        private ExplorerWindow window;
        private SampleAddin addin;

        private Outlook.Explorer Explorer => host.Application.ActiveExplorer();

        private Outlook.MAPIFolder Folder(Outlook.OlDefaultFolders kind) => host.Application.Session.GetDefaultFolder(kind);

        /// <summary>Registers the test assembly, then starts a host of that Outlook version that loads it from the registry.</summary>
        private void Start(string version)
        {
            // ForAllUsers is static, and the registration test sets it to true, so it is reset
            // here so that registration goes under the current user.
            SampleAddin.ForAllUsers = false;
            AddinHost.Register(AssemblyPath);
            host = new AddinHost(new Outlook.Application { Version = version });
            window = new ExplorerWindow(host);
            // The ProgId is matched ignoring case, since key names read back from the registry may
            // not keep their case (see Installer.Install). Single throws unless exactly one
            // registered add-in matches.
            string progId = AddinHost.RegisteredAddins().Single(p => string.Equals(p, ProgId, StringComparison.OrdinalIgnoreCase));
            addin = (SampleAddin)host.Connect(progId);
            host.StartupComplete();
        }

        public void Dispose()
        {
            // host is null when a test has already shut it down, so Shutdown is not called twice.
            // Unregister runs after every test, including those that never start a host.
            if (host != null) host.Shutdown();
            if (window != null) window.Dispose();
            AddinHost.Unregister(AssemblyPath);
        }

        private static IEnumerable<Control> All(Control parent) =>
            parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));

        /// <summary>
        /// SingleOrDefault gives null when no strip holds the name, which the visibility checks
        /// rely on. It throws if two items share the name.
        /// </summary>
        private ToolStripItem Button(string name) =>
            All(window).OfType<ToolStrip>().SelectMany(s => s.Items.Cast<ToolStripItem>()).SingleOrDefault(i => i.Name == name);

        [Fact]
        public void ConnectingHandsTheModuleItsHostAndRaisesStartupComplete()
        {
            Start("14.0.0.0");

            Assert.Same(host.Application, addin.HostApplication);
            Assert.Equal(1, addin.HostType);
            Assert.Same(addin, ObroVik.MSO.OBDELIXAddinModule.CurrentInstance);
            Assert.Equal(new[] { "startup" }, addin.Log);

            host.Shutdown();
            // Shutdown clears HostApplication and resets HostType to 0. host is then set to null,
            // so Dispose does not shut it down again.
            Assert.Null(addin.HostApplication);
            Assert.Equal(0, addin.HostType);
            host = null;
        }

        [Fact]
        public void RegistrationWritesTheOutlookAddinKeyUnderTheChosenHiveAndUnregisteringRemovesIt()
        {
            string addinKey = AddinHost.AddinsKey + "\\" + ProgId;
            // Each pass checks that the chosen hive gets the key and the other does not. The
            // finally block unregisters even when an assertion fails, so the next pass starts with
            // no key.
            foreach (bool forAllUsers in new[] { false, true })
            {
                SampleAddin.ForAllUsers = forAllUsers;
                RegistryKey hive = forAllUsers ? Registry.LocalMachine : Registry.CurrentUser;
                RegistryKey other = forAllUsers ? Registry.CurrentUser : Registry.LocalMachine;
                try
                {
                    AddinHost.Register(AssemblyPath);

                    using (RegistryKey key = hive.OpenSubKey(addinKey))
                    {
                        Assert.Equal(3, key.GetValue("LoadBehavior"));
                        Assert.Equal("Sample add-in", key.GetValue("FriendlyName"));
                    }
                    Assert.Null(other.OpenSubKey(addinKey));
                }
                finally
                {
                    AddinHost.Unregister(AssemblyPath);
                }
                Assert.Null(hive.OpenSubKey(addinKey));
            }
        }

        [Fact]
        public void CommandBarShowsItsButtonForMailFoldersAndTheClickReachesTheHandler()
        {
            Start("12.0.0.0");

            ToolStripItem button = Button("sample-hello");
            Assert.Equal("Hello", button.Text);
            Assert.Equal("Says hello", button.ToolTipText);
            Assert.Equal(ToolStripItemDisplayStyle.ImageAndText, button.DisplayStyle);
            // The button image is expected fully transparent at its corner (0, 0) and fully opaque
            // at (8, 8).
            Assert.Equal(0, ((System.Drawing.Bitmap)button.Image).GetPixel(0, 0).A);
            Assert.Equal(255, ((System.Drawing.Bitmap)button.Image).GetPixel(8, 8).A);

            button.PerformClick();
            Assert.Contains("bar click", addin.Log);

            // A new Caption shows on the button at once. Button searches the tree again and does
            // not reuse the old item.
            addin.BarButton.Caption = "Hi";
            Assert.Equal("Hi", Button("sample-hello").Text);

            // The bar is for mail folders only: the calendar hides it.
            Explorer.CurrentFolder = Folder(Outlook.OlDefaultFolders.olFolderCalendar);
            Assert.Null(Button("sample-hello"));
            Explorer.CurrentFolder = Folder(Outlook.OlDefaultFolders.olFolderSentMail);
            Assert.NotNull(Button("sample-hello"));
        }

        [Fact]
        public void RibbonXmlNamesTheControlsAndTheHostsCallbacksReachOnClick()
        {
            Start("14.0.0.0");

            // The explorer ribbon XML is expected to hold exactly one group, placed in the
            // built-in TabMail tab.
            XElement group = XDocument.Parse(addin.GetCustomUI(AddinHost.ExplorerRibbonID)).Descendants().Single(e => e.Name.LocalName == "group");
            Assert.Equal("TabMail", (string)group.Parent.Attribute("idMso"));
            Assert.Equal(new[] { "button", "button", "dialogBoxLauncher" }, group.Elements().Select(e => e.Name.LocalName));
            Assert.Equal("large", (string)group.Elements().First().Attribute("size"));
            Assert.Null(addin.GetCustomUI("Microsoft.Outlook.Mail.Read"));
            // No command bar in a ribbon host unless it asks for the Add-Ins tab.
            Assert.NotNull(Button("sample-hello"));
            // Switching UseForRibbon off removes the bar from the window right away.
            addin.Bar.UseForRibbon = false;
            Assert.Null(Button("sample-hello"));

            ToolStripItem button = Button("sampleHello");
            Assert.Equal("Hello", button.Text);
            // The ribbon tooltip joins the button's text and its description with a newline.
            Assert.Equal("Hello\nSays hello", button.ToolTipText);
            Assert.NotNull(button.Image);
            Assert.Null(Button("sampleHidden"));
            Assert.Equal("TabMail", All(window).OfType<TabPage>().Single(p => p.Controls.Find("sampleGroup", true).Length == 1).Name);

            button.PerformClick();
            Button("sampleLauncher").PerformClick();
            // Each click reaches the add-in in order, and each log entry names the control ID that
            // raised it.
            Assert.Equal(new[] { "startup", "ribbon click sampleHello", "launcher sampleLauncher" }, addin.Log);

            addin.HiddenButton.Visible = true;
            // Setting Visible alone changes nothing on screen; the hidden button appears only
            // after the tab is invalidated.
            Assert.Null(Button("sampleHidden"));
            addin.Tab.Invalidate();
            Assert.NotNull(Button("sampleHidden"));
        }

        [Fact]
        public void FolderSwitchAndSelectionAreRelayedFromTheExplorer()
        {
            Start("14.0.0.0");
            Outlook.MailItem mail = (Outlook.MailItem)host.Application.CreateItem(Outlook.OlItemType.olMailItem);
            mail.Subject = "Hello";
            mail.Recipients.Add("someone@example.org");
            mail.Send();

            Explorer.CurrentFolder = Folder(Outlook.OlDefaultFolders.olFolderSentMail);
            // Outlook collections are one-based, so Items[1] is the first item, the mail sent
            // above.
            Explorer.AddToSelection(Explorer.CurrentFolder.Items[1]);

            // The folder switch is logged with the new folder and the Inbox the explorer was
            // showing; the selection entry carries the count 1.
            Assert.Equal(new[] { "startup", "before Sent Items from Inbox", "selection 1" }, addin.Log);
        }

        [Fact]
        public void PaneShowsInTheViewAreaWhileTheExplorerShowsItsFolder()
        {
            Start("14.0.0.0");
            Outlook.MAPIFolder inbox = Folder(Outlook.OlDefaultFolders.olFolderInbox);
            Outlook.MAPIFolder root = (Outlook.MAPIFolder)inbox.Parent;

            // FolderName holds the root's path only around the switch. Clearing it afterwards
            // leaves the pane in place, so the name is read when the folder changes.
            addin.PaneItem.FolderName = root.FolderPath;
            Explorer.CurrentFolder = root;
            addin.PaneItem.FolderName = string.Empty;

            SamplePaneForm pane = Explorer.ViewArea.Controls.OfType<SamplePaneForm>().Single();
            // The pane form is hosted as a child control that fills the view area, placed first
            // among its controls.
            Assert.False(pane.TopLevel);
            Assert.Equal(DockStyle.Fill, pane.Dock);
            Assert.Same(pane, Explorer.ViewArea.Controls[0]);

            Explorer.CurrentFolder = inbox;
            Assert.True(pane.IsDisposed);
            Assert.Empty(Explorer.ViewArea.Controls.OfType<SamplePaneForm>());

            // Without the folder name set, the folder shows its items.
            Explorer.CurrentFolder = root;
            Assert.Empty(Explorer.ViewArea.Controls.OfType<SamplePaneForm>());
        }

        [Fact]
        public void OptionsDialogShowsTheAddinsPageUnderItsTitle()
        {
            Start("14.0.0.0");

            using (Form dialog = window.CreateOptionsDialog())
            {
                // Single requires exactly one tab page in the dialog, the add-in's, titled Sample
                // and hosting a SampleOptionsPage.
                TabPage page = All(dialog).OfType<TabPage>().Single();
                Assert.Equal("Sample", page.Text);
                Assert.IsType<SampleOptionsPage>(page.Controls[0]);
            }
        }
    }
}
