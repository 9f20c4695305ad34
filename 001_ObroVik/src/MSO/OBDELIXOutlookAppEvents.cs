/*
 * Relays two events of the host's active explorer to the add-in while the module is connected.
 * Connect, which the module calls at OnConnection, takes the module's explorer and subscribes;
 * Disconnect unsubscribes and drops it. Each host event is then raised again with this component
 * as sender. The file also declares the empty base class for an Options page.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace ObroVik.MSO
{
  public class OBDELIXOlExplorerBeforeFolderSwitchEventArgs : EventArgs
  {
    internal OBDELIXOlExplorerBeforeFolderSwitchEventArgs(object newFolder)
    {
      NewFolder = newFolder;
    }

    /// <summary>The folder the explorer is about to show (a MAPIFolder).</summary>
    public object NewFolder { get; private set; }
  }

  public delegate void OBDELIXOlExplorerBeforeFolderSwitch_EventHandler(object sender, OBDELIXOlExplorerBeforeFolderSwitchEventArgs e);
  public delegate void OBDELIXOlExplorer_EventHandler(object sender, object explorer);

  /// <summary>Relays the events of the host's explorer while the module is connected.</summary>
  public class OBDELIXOutlookAppEvents : Component, IOBDELIXHostComponent
  {
    private Outlook.Explorer explorer;

    public OBDELIXOutlookAppEvents()
    {
    }

    public OBDELIXOutlookAppEvents(IContainer container) : this()
    {
      container.Add(this);
    }

    public event OBDELIXOlExplorerBeforeFolderSwitch_EventHandler ExplorerBeforeFolderSwitch;
    public event OBDELIXOlExplorer_EventHandler ExplorerSelectionChange;

    void IOBDELIXHostComponent.Connect(OBDELIXAddinModule module)
    {
      explorer = module.Explorer;
      explorer.BeforeFolderSwitch += BeforeFolderSwitch;
      explorer.SelectionChange += SelectionChange;
    }

    void IOBDELIXHostComponent.Disconnect()
    {
      // Disconnect before Connect, or a second time, does nothing, since explorer is null then.
      if (explorer == null) return;
      explorer.BeforeFolderSwitch -= BeforeFolderSwitch;
      explorer.SelectionChange -= SelectionChange;
      explorer = null;
    }

    /// <summary>
    /// Cancel is never set, so handlers of ExplorerBeforeFolderSwitch cannot stop the switch.
    /// </summary>
    private void BeforeFolderSwitch(object NewFolder, ref bool Cancel)
    {
      // Copying the delegate first means a handler removed between the check and the call cannot
      // cause a null call.
      OBDELIXOlExplorerBeforeFolderSwitch_EventHandler h = ExplorerBeforeFolderSwitch;
      if (h != null) h(this, new OBDELIXOlExplorerBeforeFolderSwitchEventArgs(NewFolder));
    }

    private void SelectionChange()
    {
      OBDELIXOlExplorer_EventHandler h = ExplorerSelectionChange;
      // The second argument is the explorer subscribed in Connect.
      if (h != null) h(this, explorer);
    }
  }

  /// <summary>The base of an add-in's page in Outlook's Options dialog (the module's PageType names it).</summary>
  public class OBDELIXOlPropertyPage : UserControl
  {
  }
}
