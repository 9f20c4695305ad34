using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Outlook = Microsoft.Office.Interop.Outlook;

using ObroVik.Extensions;
using ObroVik.MSO;
using ObroVik.XL;

namespace ObroVik.OL
{
  public enum OBDELIXOlExplorerLayout
  {
    /// <summary>The form is the folder's view: it covers the explorer's item list.</summary>
    WebViewPane
  }

  /// <summary>
  /// The base of an add-in's Outlook pane. The forms manager creates it by class name and docks it
  /// as a child into the explorer's view area; it is never shown as a window of its own.
  /// </summary>
  public class OBDELIXOlForm : OBDELIXForm
  {
    public OBDELIXOlForm()
    {
    }
  }

  /// <summary>One pane: the form class, and the folder (full path, "\\Mailbox - user\Folder") it is the view of.</summary>
  public class OBDELIXOlFormsCollectionItem : Component
  {
    public OBDELIXOlFormsCollectionItem()
    {
    }

    public OBDELIXOlFormsCollectionItem(IContainer container) : this()
    {
      container.Add(this);
    }

    /// <summary>An OBDELIXOlForm of the add-in's assembly; a name without a dot is taken in the assembly's namespace.</summary>
    public string FormClassName { get; set; }
    public OBDELIXOlExplorerLayout ExplorerLayout { get; set; }
    /// <summary>The folder whose view the form is; compared when the explorer switches folders.</summary>
    public string FolderName { get; set; }
    /// <summary>The form takes the host window's background colour.</summary>
    public bool UseOfficeThemeForBackground { get; set; }
  }

  /// <summary>
  /// Shows the add-in's forms in Outlook's explorer. Whenever the explorer switches to a folder
  /// whose full path is the FolderName of an item, a new instance of the item's form is docked
  /// into the explorer's view area; it is removed (and disposed) when the explorer leaves the
  /// folder. The manager follows the explorer from the module's Initialize to its BeginShutdown.
  /// </summary>
  public class OBDELIXOlFormsManager : Component
  {
    private object owner;
    private Assembly callingAssembly;
    private ConnectionPointConnector addinModuleConnector;
    private Outlook.Explorer explorer;
    private OBDELIXOlForm pane;

    public OBDELIXOlFormsManager()
    {
      Items = new List<OBDELIXOlFormsCollectionItem>();
    }

    public OBDELIXOlFormsManager(IContainer container) : this()
    {
      container.Add(this);
    }

    public List<OBDELIXOlFormsCollectionItem> Items { get; private set; }

    /// <summary>The form shown in the view area now, or null.</summary>
    internal OBDELIXOlForm Pane
    {
      get { return pane; }
    }

    /// <summary>Records the module and its assembly (where the forms are created) and connects to the module's events.</summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public void SetOwner(object AddinModule)
    {
      if (DesignMode) return;
      if (AddinModule.GetType().BaseType.Name != "OBDELIXAddinModule")
        throw new ArgumentException("Unknown add-in module type: " + AddinModule.GetType().BaseType.Name);
      if (owner != null) throw new InvalidOperationException("The owner is set already.");
      callingAssembly = Assembly.GetCallingAssembly();
      owner = AddinModule;
      addinModuleConnector = new ConnectionPointConnector(new AddinEvents(this), owner, new Guid(RequestedInterfaces.AddinEventsID));
    }

    private void Start()
    {
      explorer = ((OBDELIXAddinModule)owner).Explorer;
      explorer.FolderSwitch += FolderSwitch;
    }

    private void Stop()
    {
      if (explorer == null) return;
      explorer.FolderSwitch -= FolderSwitch;
      RemovePane();
      explorer = null;
    }

    private void FolderSwitch()
    {
      RemovePane();
      string path = explorer.CurrentFolder.FolderPath;
      foreach (OBDELIXOlFormsCollectionItem item in Items)
        if (!string.IsNullOrEmpty(item.FolderName) && string.Equals(item.FolderName, path, StringComparison.OrdinalIgnoreCase))
        {
          ShowPane(item);
          return;
        }
    }

    private void ShowPane(OBDELIXOlFormsCollectionItem item)
    {
      Control viewArea = explorer.ViewArea;
      if (viewArea == null) return;
      string name = item.FormClassName.IndexOf(".") > 0 ? item.FormClassName : callingAssembly.GetName().Name + "." + item.FormClassName;
      object form = callingAssembly.CreateInstance(name);
      if (!(form is OBDELIXOlForm))
        throw new Exception("The form " + name + " is not an OBDELIXOlForm.");
      pane = (OBDELIXOlForm)form;
      pane.TopLevel = false;
      pane.FormBorderStyle = FormBorderStyle.None;
      pane.Dock = DockStyle.Fill;
      if (item.UseOfficeThemeForBackground) pane.BackColor = viewArea.BackColor;
      viewArea.Controls.Add(pane);
      pane.BringToFront();
      ((Control)pane).Show();
    }

    private void RemovePane()
    {
      if (pane == null) return;
      OBDELIXOlForm old = pane;
      pane = null;
      if (old.Parent != null) old.Parent.Controls.Remove(old);
      old.Dispose();
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        Stop();
        if (addinModuleConnector != null) addinModuleConnector.Dispose();
        addinModuleConnector = null;
      }
      base.Dispose(disposing);
    }

    /// <summary>Sink of the module's events.</summary>
    private class AddinEvents : IOBDELIXAddinModuleEvents
    {
      private readonly OBDELIXOlFormsManager manager;

      internal AddinEvents(OBDELIXOlFormsManager manager)
      {
        this.manager = manager;
      }

      public void AddinInitialize(object sender, EventArgs e) { manager.Start(); }
      public void AddinStartupComplete(object sender, EventArgs e) { }
      public void AddinBeginShutdown(object sender, EventArgs e) { manager.Stop(); }
      public void AddinFinalize(object sender, EventArgs e) { manager.Stop(); }
    }
  }
}
