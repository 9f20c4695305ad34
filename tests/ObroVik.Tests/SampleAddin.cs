/*
 * Builds an Outlook add-in the way a library caller would, with a command bar, a ribbon tab,
 * explorer event handlers, a pane form and an options page. Every component is created inside one
 * shared container, and GetContainer returns that container to the base module. The constructor
 * wires everything up first and then sets the add-in's own properties. The event handlers only
 * append text to Log, so tests can read back which events fired and in what order. The static
 * register and unregister functions pass the COM registration calls on to the base class helpers.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using ObroVik.MSO;
using ObroVik.OL;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace ObroVik.Tests
{
    /// <summary>An Outlook add-in as a caller of the library writes it: a command bar, a ribbon, the explorer's events, a pane and an options page.</summary>
    [Guid("D9928E89-191E-43E6-92F1-60807ED2D6ED")]
    [ProgId("ObroVik.Tests.SampleAddin")]
    public class SampleAddin : ObroVik.MSO.OBDELIXAddinModule
    {
        /// <summary>Read when the add-in registers.</summary>
        public static bool ForAllUsers;

        /// <summary>
        /// Holds every component created below; GetContainer hands this same instance to the base
        /// module.
        /// </summary>
        private readonly IContainer components = new Container();
        /// <summary>
        /// Each handler appends one entry, for example "bar click" or "ribbon click sampleHello".
        /// </summary>
        internal readonly List<string> Log = new List<string>();
        internal readonly OBDELIXOlExplorerCommandBar Bar;
        internal readonly OBDELIXCommandBarButton BarButton;
        internal readonly OBDELIXRibbonTab Tab;
        internal readonly OBDELIXRibbonButton RibbonButton, HiddenButton;
        internal readonly OBDELIXRibbonDialogBoxLauncher Launcher;
        internal readonly OBDELIXOlFormsCollectionItem PaneItem;

        public SampleAddin()
        {
            // The icon is cleared to Fuchsia, which is also each button's ImageTransparentColor,
            // so only the green circle should show.
            ImageList images = new ImageList(components) { ImageSize = new Size(16, 16) };
            Bitmap icon = new Bitmap(16, 16);
            using (Graphics g = Graphics.FromImage(icon))
            {
                g.Clear(Color.Fuchsia);
                g.FillEllipse(Brushes.SeaGreen, 2, 2, 12, 12);
            }
            images.Images.Add(icon);

            BarButton = new OBDELIXCommandBarButton(components) { Caption = "Hello", ControlTag = "sample-hello", TooltipText = "Says hello", Image = 0, ImageList = images, ImageTransparentColor = Color.Fuchsia, Style = OBDELIXMsoButtonStyle.obdelixMsoButtonIconAndCaption };
            Bar = new OBDELIXOlExplorerCommandBar(components) { CommandBarName = "Sample", ItemTypes = OBDELIXOlExplorerItemTypes.obdelixOlMailItem, Temporary = true };
            // The button appears on the bar only after it is added to Bar.Controls.
            Bar.Controls.Add(BarButton);

            RibbonButton = new OBDELIXRibbonButton(components) { Id = "sampleHello", Caption = "Hello", Image = 0, ImageList = images, ImageTransparentColor = Color.Fuchsia, Size = OBDELIXRibbonXControlSize.Large, Ribbons = OBDELIXRibbons.msrOutlookExplorer };
            HiddenButton = new OBDELIXRibbonButton(components) { Id = "sampleHidden", Caption = "Hidden", Visible = false, Ribbons = OBDELIXRibbons.msrOutlookExplorer };
            Launcher = new OBDELIXRibbonDialogBoxLauncher(components) { Id = "sampleLauncher", Ribbons = OBDELIXRibbons.msrOutlookExplorer };
            OBDELIXRibbonGroup group = new OBDELIXRibbonGroup(components) { Id = "sampleGroup", Caption = "Sample", Ribbons = OBDELIXRibbons.msrOutlookExplorer };
            // Controls are added in this order: launcher, visible button, hidden button.
            group.Controls.Add(Launcher);
            group.Controls.Add(RibbonButton);
            group.Controls.Add(HiddenButton);
            // Besides its own Id, the tab is given the IdMso value "TabMail".
            Tab = new OBDELIXRibbonTab(components) { Id = "sampleTab", IdMso = "TabMail", Caption = "Sample", Ribbons = OBDELIXRibbons.msrOutlookExplorer };
            Tab.Controls.Add(group);

            OBDELIXOutlookAppEvents events = new OBDELIXOutlookAppEvents(components);
            OBDELIXOlFormsManager forms = new OBDELIXOlFormsManager(components);
            // FormClassName is a string that must match the full name of SamplePaneForm below.
            PaneItem = new OBDELIXOlFormsCollectionItem(components) { FormClassName = "ObroVik.Tests.SamplePaneForm", ExplorerLayout = OBDELIXOlExplorerLayout.WebViewPane };
            forms.Items.Add(PaneItem);
            forms.SetOwner(this);

            AddinName = "Sample add-in";
            PageTitle = "Sample";
            // Matches the ProgId of SampleOptionsPage below.
            PageType = "ObroVik.Tests.SampleOptionsPage";
            RegisterForAllUsers = ForAllUsers;
            SupportedApps = OBDELIXOfficeHostApp.ohaOutlook;

            AddinStartupComplete += (s, e) =>
            {
                Log.Add("startup");
                RibbonButton.ScreenTip = "Hello";
                RibbonButton.SuperTip = "Says hello";
                // Called after the tips are changed at startup.
                Tab.Invalidate();
            };
            BarButton.Click += sender => Log.Add("bar click");
            RibbonButton.OnClick += (sender, control, pressed) => Log.Add("ribbon click " + control.Id);
            Launcher.OnAction += (sender, control, pressed) => Log.Add("launcher " + control.Id);
            // NewFolder is the folder being switched to; the active explorer's CurrentFolder gives
            // the other name in the log line.
            events.ExplorerBeforeFolderSwitch += (sender, e) =>
                Log.Add("before " + ((Outlook.MAPIFolder)e.NewFolder).Name + " from " + ((Outlook._Application)HostApplication).ActiveExplorer().CurrentFolder.Name);
            events.ExplorerSelectionChange += (sender, explorer) =>
                Log.Add("selection " + ((Outlook.Explorer)explorer).Selection.Count);
        }

        public override IContainer GetContainer()
        {
            return components;
        }

        [ComRegisterFunction]
        public static void AddinRegister(Type t)
        {
            OBDELIXRegister(t);
        }

        [ComUnregisterFunction]
        public static void AddinUnregister(Type t)
        {
            OBDELIXUnregister(t);
        }
    }

    /// <summary>
    /// Empty form named by PaneItem.FormClassName and shown in the explorer's WebViewPane layout.
    /// </summary>
    public class SamplePaneForm : OBDELIXOlForm
    {
    }

    [Guid("81B41D22-7D67-4FB9-9DCD-974A3EEEFC75")]
    [ProgId("ObroVik.Tests.SampleOptionsPage")]
    public class SampleOptionsPage : OBDELIXOlPropertyPage
    {
    }
}
