using System;
using System.Collections;
using System.Windows.Forms;

using ObroVik.Extensions;

namespace ObroVik.XL
{
  #region Enums

  /// <summary>
  /// The edge of Excel's sheet area a task pane is docked to.
  /// </summary>
  public enum OBDELIXExcelTaskPanePosition
  {
    Unknown,
    excelTaskPanePositionLeft,
    excelTaskPanePositionTop,
    excelTaskPanePositionRight,
    excelTaskPanePositionBottom
  }

  /// <summary>
  /// None: the pane has no splitter and is sized by code; Standard: the user drags the splitter.
  /// </summary>
  public enum OBDELIXExcelSplitter
  {
    None,
    Standard
  }

  /// <summary>
  /// Where a key pressed in a task pane goes.
  /// </summary>
  public enum OBDELIXKeyFilterAction
  {
    SendToTaskPane,
    SendToExcel
  }

  /// <summary>
  /// Excel versions by their version number (9.0 to 12.0).
  /// </summary>
  internal enum OBDELIXExcelVersion
  {
    vUnknown = 0,
    v2000 = 9,
    v2002 = 10,
    v2003 = 11,
    v2007 = 12
  }

  #endregion

  #region Event handlers

  public delegate void OBDELIXBeforeTaskPaneShowEventHandler(object sender, OBDELIXBeforeTaskPaneShowEventArgs e);
  public delegate void OBDELIXAfterTaskPaneShowEventHandler(object sender, OBDELIXAfterTaskPaneShowEventArgs e);
  public delegate void OBDELIXAfterTaskPaneHideEventHandler(object sender, OBDELIXAfterTaskPaneHideEventArgs e);
  public delegate void OBDELIXBeforeCellEditEventHandler(object sender, OBDELIXBeforeCellEditEventArgs e);
  public delegate void OBDELIXAfterCellEditEventHandler(object sender, OBDELIXAfterCellEditEventArgs e);
  public delegate void OBDELIXKeyFilterEventHandler(object sender, OBDELIXKeyFilterEventArgs e);
  public delegate void OBDELIXEnterEventHandler(object sender, OBDELIXEnterEventArgs e);
  public delegate void OBDELIXLeaveEventHandler(object sender, OBDELIXLeaveEventArgs e);
  public delegate void OBDELIXPostMessageReceivedEventHandler(object sender, OBDELIXPostMessageReceivedEventArgs e);
  public delegate void OBDELIXCloseButtonClickEventHandler(object sender, OBDELIXCloseButtonClickEventArgs e);
  public delegate void OBDELIXInitializeEventHandler(object sender, OBDELIXInitializeEventArgs e);
  public delegate void OBDELIXBeforeTaskPaneInstanceCreateEventHandler(object sender, OBDELIXBeforeTaskPaneInstanceCreateEventArgs e);

  #endregion

  /// <summary>
  /// The task pane instances an item has created. A pane taken out of the cache is disposed,
  /// since nothing else refers to it any more.
  /// </summary>
  internal class OBDELIXExcelCachedTaskPanesCollection : IDisposable
  {
    private readonly ArrayList panes = new ArrayList();

    internal int Count
    {
      get { return panes.Count; }
    }

    internal OBDELIXExcelTaskPane this[int index]
    {
      get { return (OBDELIXExcelTaskPane)panes[index]; }
    }

    internal void Add(OBDELIXExcelTaskPane pane)
    {
      panes.Add(pane);
    }

    internal void RemoveAt(int index)
    {
      OBDELIXExcelTaskPane pane = this[index];
      panes.RemoveAt(index);
      if (pane != null && !pane.IsDisposed)
        pane.Dispose();
    }

    public void Dispose()
    {
      while (panes.Count > 0)
        RemoveAt(panes.Count - 1);
    }
  }

  /// <summary>
  /// Reports the exceptions of the add-in's window event handlers through the manager's
  /// OBDELIXError event.
  /// </summary>
  internal class ADXXXlExceptionManager : ExceptionManager
  {
    private OBDELIXExcelTaskPanesManager manager;

    internal ADXXXlExceptionManager(OBDELIXExcelTaskPanesManager manager)
    {
      this.manager = manager;
    }

    protected override void HandleException(Exception e)
    {
      if (manager != null)
        manager.ProcessError(e, this, "Application.ThreadException");
      else
        base.HandleException(e);
    }

    public override void Dispose()
    {
      manager = null;
      base.Dispose();
    }
  }

  /// <summary>
  /// The click on the close button of a region header, which the header posts to the
  /// manager's receiver window with the form's handle in wParam.
  /// </summary>
  internal class RegionCloseButtonClickMessage : ReceiverCustomMessage
  {
    private readonly OBDELIXExcelTaskPanesManager manager;

    internal RegionCloseButtonClickMessage(IntPtr receiverHandle, OBDELIXExcelTaskPanesManager manager)
      : base(receiverHandle, (int)SubclassMessages.msgObdelixCloseButtonClick)
    {
      this.manager = manager;
    }

    internal override void Process(ref Message m)
    {
      manager.DoRegionCloseButtonClick(m.WParam);
    }
  }
}
