using System;
using System.Runtime.InteropServices;

using ObroVik.Extensions;

namespace ObroVik.XL
{
  /// <summary>
  /// The events of the add-in module. The module's connection point for this interface calls
  /// them on every advised sink.
  /// </summary>
  [ComVisible(true)]
  [Guid(RequestedInterfaces.AddinEventsID)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOBDELIXAddinModuleEvents
  {
    [DispId(1)] void AddinInitialize(object sender, EventArgs e);
    [DispId(2)] void AddinStartupComplete(object sender, EventArgs e);
    [DispId(3)] void AddinBeginShutdown(object sender, EventArgs e);
    [DispId(4)] void AddinFinalize(object sender, EventArgs e);
  }

  /// <summary>
  /// Excel's application events (the AppEvents dispinterface); only the ones the manager uses
  /// are declared, Excel skips the others.
  /// </summary>
  [ComVisible(true)]
  [Guid(RequestedInterfaces.ExcelAppEventsID)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IOBDELIXExcelAppEvents
  {
    [DispId(0x614)] void WindowActivate(object Wb, object Wn);
  }

  /// <summary>
  /// Sink of the add-in module's events: hands them to the manager.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  internal class AddinEvents : IOBDELIXAddinModuleEvents, IDisposable
  {
    private OBDELIXExcelTaskPanesManager manager;

    internal AddinEvents(OBDELIXExcelTaskPanesManager manager)
    {
      this.manager = manager;
    }

    public void AddinInitialize(object sender, EventArgs e)
    {
      if (manager != null) manager.DoAddinInitialize(sender, e);
    }

    public void AddinStartupComplete(object sender, EventArgs e)
    {
      if (manager != null) manager.DoAddinStartupComplete(sender, e);
    }

    public void AddinBeginShutdown(object sender, EventArgs e)
    {
      if (manager != null) manager.DoAddinBeginShutdown(sender, e);
    }

    public void AddinFinalize(object sender, EventArgs e)
    {
      if (manager != null) manager.DoAddinFinalize(sender, e);
    }

    public void Dispose()
    {
      manager = null;
    }
  }

  /// <summary>
  /// Sink of Excel's application events. Activating a workbook window lets Excel lay out its
  /// sheet area anew, so the shown panes lay out their regions again.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  internal class ExcelApplicationEvents : IOBDELIXExcelAppEvents, IDisposable
  {
    private OBDELIXExcelTaskPanesManager manager;

    internal ExcelApplicationEvents(OBDELIXExcelTaskPanesManager manager)
    {
      this.manager = manager;
    }

    public void WindowActivate(object Wb, object Wn)
    {
      if (manager == null || manager.Items == null) return;
      try
      {
        for (int i = 0; i < manager.Items.Count; i++)
        {
          OBDELIXExcelTaskPane pane = manager.Items[i].TaskPaneInstance;
          if (pane != null && pane.Visible && pane.Injected)
            pane.fAppWindow.ObdelixRefresh();
        }
      }
      catch (Exception ex)
      {
        manager.ProcessError(ex, this, "ExcelApplicationEvents.WindowActivate");
      }
    }

    public void Dispose()
    {
      manager = null;
    }
  }
}
