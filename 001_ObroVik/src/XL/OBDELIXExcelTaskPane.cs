/*
 * A borderless Windows Forms pane that is hosted in Excel through a manager and a collection item,
 * and that passes show, hide, cell-edit, key-filter, enter, leave, posted-message and close-button
 * notifications to subscribers. ObdelixXlShow sets LockVisible and Visible, raises the before-show
 * event so that a handler can cancel by hiding, copies the splitter and caption, and calls
 * Show(appWindowProperty) and raises after-show only if the pane is still visible. Hide and
 * Dispose both go through ObdelixXlHide. Initialize sets the manager and item, and Dispose clears
 * them. Key-filter requests arrive as a custom window message, and the handler's chosen action
 * goes back as the message result.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Reflection;
using Microsoft.Win32;

using ObroVik.Extensions;

namespace ObroVik.XL
{
  #region  Events

  /// <summary>
  /// Carries no data; the empty explicit IDisposable lets each raiser wrap the instance in a using
  /// block, and the internal constructor means only this assembly creates it.
  /// </summary>
  public class OBDELIXBeforeTaskPaneShowEventArgs : EventArgs, IDisposable 
  {
    internal OBDELIXBeforeTaskPaneShowEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }

  public class OBDELIXAfterTaskPaneShowEventArgs : EventArgs, IDisposable 
  {
    internal OBDELIXAfterTaskPaneShowEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }

  public class OBDELIXAfterTaskPaneHideEventArgs : EventArgs, IDisposable 
  {
    internal OBDELIXAfterTaskPaneHideEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }
  
  public class OBDELIXBeforeCellEditEventArgs : EventArgs, IDisposable 
  {
    internal OBDELIXBeforeCellEditEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }

  public class OBDELIXAfterCellEditEventArgs : EventArgs, IDisposable 
  {
    internal OBDELIXAfterCellEditEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }

  /// <summary>
  /// Wraps the OBDELIXKeyInfo that WndProc copies out of the message's LParam. Every key property
  /// reads straight through to it; only Action is writable by handlers.
  /// </summary>
  public class OBDELIXKeyFilterEventArgs : EventArgs, IDisposable
  {
    private OBDELIXKeyInfo fKeyParam;

    public bool Alt
    {
      get { return fKeyParam.Alt; }
    }

    public bool Control
    {
      get { return fKeyParam.Control; }
    }

    public bool Shift
    {
      get { return fKeyParam.Shift; }
    }

    public System.Windows.Forms.Keys KeyCode
    {
      get { return fKeyParam.KeyCode; }
    }

    public int KeyValue
    {
      get { return fKeyParam.KeyValue; }
    }

    public AuditKeyState State
    {
      get { return fKeyParam.State; }
    }

    /// <summary>
    /// Starts as SendToTaskPane, so a key that no handler touches, or that has no handler at all,
    /// is sent to the pane.
    /// </summary>
    private OBDELIXKeyFilterAction fAction = OBDELIXKeyFilterAction.SendToTaskPane;
    public OBDELIXKeyFilterAction Action
    {
			get { return fAction; }
			set { fAction = value; }
    }
    
    internal OBDELIXKeyFilterEventArgs (OBDELIXKeyInfo keyEventArgs) : base() 
    {
		  fKeyParam = keyEventArgs;
		  fAction = OBDELIXKeyFilterAction.SendToTaskPane;
    }
    
    void IDisposable.Dispose ()
    {
    }
  }
 
  public class OBDELIXEnterEventArgs : IDisposable 
  {
	  internal  OBDELIXEnterEventArgs () : base() {}
	  void IDisposable.Dispose ()
	  {
	  }
  }
  public class OBDELIXLeaveEventArgs : IDisposable 
  {
	  internal  OBDELIXLeaveEventArgs () : base() {}
	  void IDisposable.Dispose ()
	  {
	  }
  }

  /// <summary>
  /// Holds the two raw message parameters exactly as OnOBDELIXPostMessageReceived received them;
  /// handlers decide what they mean.
  /// </summary>
  public class OBDELIXPostMessageReceivedEventArgs : IDisposable 
  {
    private IntPtr _wParam = IntPtr.Zero;
    private IntPtr _lParam = IntPtr.Zero;

    public IntPtr WParam
    {
      get { return _wParam; }
    }

    public IntPtr LParam
    {
      get { return _lParam; }
    }

    internal OBDELIXPostMessageReceivedEventArgs (IntPtr wParam, IntPtr lParam) : base()
    {
      _wParam = wParam;
      _lParam = lParam;
    }

    void IDisposable.Dispose ()
    {
    }
  }

  /// <summary>
  /// Defaults are CloseForm true and DisableItem false. The caller of OnOBDELIXCloseButtonClick
  /// owns this instance, so it reads the values back after the handlers have changed them.
  /// </summary>
  public class OBDELIXCloseButtonClickEventArgs : IDisposable 
  {
    private bool _closeForm = true;
    private bool _disableItem = false;
    public bool CloseForm
    {
      get { return _closeForm; }
      // Writing only on change has the same effect as a plain assignment; a repeated set is simply
      // skipped.
      set { if (value != _closeForm) _closeForm = value; }
    }
    public bool DisableItem
    {
      get { return _disableItem; }
      set { if (value != _disableItem) _disableItem = value; }
    }
    internal OBDELIXCloseButtonClickEventArgs () : base() {}
    void IDisposable.Dispose ()
    {
    }
  }

  #endregion

  [CLSCompliant(true)]
  [DesignTimeVisible(false), ToolboxItem(false)]
  public class OBDELIXExcelTaskPane : ObroVik.Extensions.OBDELIXForm
  {
    #region Members

    private System.ComponentModel.Container components = null;
    private OBDELIXBeforeTaskPaneShowEventHandler fOBDELIXBeforeTaskPaneShow;
    private OBDELIXAfterTaskPaneShowEventHandler fOBDELIXAfterTaskPaneShow;
    private OBDELIXAfterTaskPaneHideEventHandler fOBDELIXAfterTaskPaneHide;
    private OBDELIXBeforeCellEditEventHandler fOBDELIXBeforeCellEdit;
    private OBDELIXAfterCellEditEventHandler fOBDELIXAfterCellEdit;
    private OBDELIXKeyFilterEventHandler fOBDELIXKeyFilter;
    private OBDELIXEnterEventHandler fOBDELIXEnter;
    private OBDELIXLeaveEventHandler fOBDELIXLeave;
    /// <summary>
    /// The collection entry that controls this pane. It supplies Splitter and Position, is null
    /// until Initialize, and is cleared again by Dispose.
    /// </summary>
    private OBDELIXExcelTaskPanesCollectionItem item = null;
    private OBDELIXCloseButtonClickEventHandler fOBDELIXCloseButtonClick;
    private OBDELIXPostMessageReceivedEventHandler _OBDELIXPostMessageReceived;

    /// <summary>
    /// Null until Initialize and after Dispose. While it is null, ObdelixXlShow returns at once,
    /// Show() does nothing, and ExcelAppObj and AddinModule return null.
    /// </summary>
    private OBDELIXExcelTaskPanesManager manager = null;
    /// <summary>
    /// Stays "Unknown" until UpdateObdelixLayoutKey stores the text of Item.Position;
    /// ObdelixLayoutKey hands out this value.
    /// </summary>
    internal string obdelixLayoutKey = "Unknown";


    private void DisposeExcelObjects()
    {
    }

    #endregion

    public OBDELIXExcelTaskPane() : base()
    {
      // This call is required by the Windows.Forms Designer.
      InitializeComponent();
    }

    /// <summary>
    /// The base Initialize runs before the manager and item are stored. Until this has been called,
    /// ObdelixXlShow logs a warning and shows nothing.
    /// </summary>
    internal void Initialize(OBDELIXExcelTaskPanesManager formsManager, OBDELIXExcelTaskPanesCollectionItem item)
    {
	    // Initialize() encapsulates the common initialization code:
      Initialize();
      manager = formsManager;
      this.item = item;
    }
    
    internal void InitializeForm(ExcelContextArgs contextArgs)
    {
    }

    /// <summary>
    /// Runs after OBDELIXBeforeTaskPaneShow, so a caption or splitter value set by a handler
    /// reaches the window property; passing it by ref updates the caller's copy that is later given
    /// to Show.
    /// </summary>
    internal void UpdateAppWindowPropertyAfterBeforeFormShowEvent(ref AppWindowProperty appWindowProperty)
    {
      appWindowProperty.Splitter = (int)Item.Splitter;
      appWindowProperty.Caption = this.Text;
    }


    #region AddinDesigner-supported methods

    /// <summary>
    /// With raiseEvents false the pane is hidden without notifying OBDELIXAfterTaskPaneHide
    /// subscribers.
    /// </summary>
    internal void ObdelixXlHide(bool raiseEvents)
    {
      try
      {
        Log.AddMessage("OBDELIXExcelTaskPane.ObdelixXlHide");
        Log.AddIndent();

        // An already hidden pane skips everything, so a second Hide raises no second after-hide
        // event.
        if (!this.Visible)
        {
          Log.AddWarning("form is hidden");
          return;
        }
        if (Item != null)
          Log.AddMessage(Item.Position.ToString());

        // While LockVisible is set the show sequence is running, so only the flag is cleared;
        // ObdelixXlShow reads it back after OBDELIXBeforeTaskPaneShow to see whether a handler cancelled
        // the show.
        if (this.LockVisible)
        {
          this.Visible = false;
        }
        else
        {
          // Taken before base.Hide() changes Visible, so OBDELIXAfterTaskPaneHide is raised only for a
          // pane that was shown and injected.
          bool hideEvent = this.Visible && this.Injected;
          // base.Hide is used directly because this class's own Hide override would call back into
          // this method.
          base.Hide();
          this.DisposeExcelObjects();

          if ((raiseEvents) && hideEvent)
          {
            using (OBDELIXAfterTaskPaneHideEventArgs evtArgs1 = new OBDELIXAfterTaskPaneHideEventArgs())
            {
              this.OnOBDELIXAfterFormHide(evtArgs1);
            }
          }
        }

        Log.RemoveIndent();
      }
      catch (Exception ex)
      {
        ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// A show returns without doing anything when the manager or item is missing, so Initialize
    /// must come first. With raiseEvents false no handler runs, Visible stays true and the pane is
    /// always shown.
    /// </summary>
    internal void ObdelixXlShow(AppWindowProperty appWindowProperty, bool raiseEvents)
    {
      try
      {
        Log.AddMessage("OBDELIXExcelTaskPane.ObdelixXlShow");
        Log.AddIndent();

        if (ExcelTaskPanesManager == null)
        {
          Log.AddWarning("ExcelTaskPanesManager == null");
          return;
        }
        if (Item == null)
        {
          Log.AddWarning("Item == null");
          return;
        }

        // Refreshes the key from Item.Position before the show, so ObdelixLayoutKey returns the
        // current position while the window is placed.
        UpdateObdelixLayoutKey((ObdelixItemType)appWindowProperty.ItemType);

        bool showForm = true;
        
        // The caption is set here for the handlers and copied again afterwards, so a handler that
        // changes Text still wins.
        appWindowProperty.Caption = this.Text;

        // LockVisible makes Show() and Hide() calls from OBDELIXBeforeTaskPaneShow handlers only set
        // Visible, so a handler can cancel the show by setting Visible to false.
        LockVisible = true;
        Visible = true;
        if (raiseEvents)
        {
          using (OBDELIXBeforeTaskPaneShowEventArgs evtArgs1 = new OBDELIXBeforeTaskPaneShowEventArgs())
          {
            this.OnOBDELIXBeforeFormShow(evtArgs1);
          }
        }
        // This must run after the before-show event and before Show(appWindowProperty), which
        // receives the updated splitter and caption.
        UpdateAppWindowPropertyAfterBeforeFormShowEvent(ref appWindowProperty);

        // Example: if a handler called Hide(), the locked branch of ObdelixXlHide has set Visible
        // to false. showForm is then false, Show is skipped and OBDELIXAfterTaskPaneShow is not
        // raised.
        showForm = Visible;
        // The lock is cleared before the real Show, so Show() and Hide() calls made by after-show
        // handlers take their normal path.
        LockVisible = false;
        if (showForm)
        {
          this.Show(appWindowProperty);
          if (raiseEvents)
          {
            using (OBDELIXAfterTaskPaneShowEventArgs evtArgs2 = new OBDELIXAfterTaskPaneShowEventArgs())
            {
              this.OnOBDELIXAfterFormShow(evtArgs2);
            }
          }
        }
        else
          this.DisposeExcelObjects();
        Log.RemoveIndent();
      }
      catch (Exception ex)
      {
        ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
      }
    }

    internal string RegistryKey()
    {
      return String.Empty;
    }

    /// <summary>
    /// Outside design mode the pane is hidden first, then its manager and item references are
    /// dropped; owned components are disposed only when disposing is true. In design mode only the
    /// base cleanup runs.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      Log.AddMessage(String.Format("OBDELIXExcelTaskPane.Dispose({0})", disposing));

      if (!DesignMode)
      {
        // Hide goes through ObdelixXlHide(true), so subscribers still get OBDELIXAfterTaskPaneHide
        // during disposal if the pane was shown and injected.
        if (this.Visible) this.Hide();
        manager = null;
        item = null;
        DisposeExcelObjects();
        if (disposing)
        {
		      if(components != null)
			    {
				    components.Dispose();
            components = null;
			    }
        }
        base.Dispose(disposing);
      }
      else
        base.Dispose(disposing);
    }

    internal override RegistryKey ObdelixRegistryKey()
    {
      // CreateSubKey opens the key or creates it with every missing key on the path, so the
      // whole path exists afterwards; the caller owns the returned key and must close it.
      RegistryKey rk = Registry.CurrentUser.CreateSubKey(@"Software\Microsoft\Office\Excel\AddIns\ADXXLForm");
      return rk;
    }

    /// <summary>
    /// When Item is null the key is left as it was, either "Unknown" or the last stored position.
    /// </summary>
    internal void UpdateObdelixLayoutKey(ObdelixItemType ItemType)
    {
      if (Item != null)
        this.obdelixLayoutKey = Item.Position.ToString();
    }

    #endregion

    /// <summary>
    /// Supplies the Excel-specific container and splitter objects, along with region, theme and
    /// app-window helpers, to fields that the base form uses.
    /// </summary>
    internal override void CreateObdelixObjectInstances()
    {
      fFormRegion = new ObdelixFormRegion(this);
      fTheme = new ObdelixTheme();
      fAppWindow = new ObroVik.Extensions.AppWindow(this);
      fContainerForm = new ObdelixContainerXL(this);
      fSplitter = new ObdelixSplitterXL(this);
    }

    internal override string ObdelixLayoutKey()
    {
      return obdelixLayoutKey;
    }

    /// <summary>
    /// Pulls the pane one pixel in from the edge it is docked to. For example, Left with x 100, y
    /// 50, cy 400 becomes 101, 51, 399. For Top and Bottom, x moves by 1 and cx shrinks by 2,
    /// trimming one pixel on each side; any other layout leaves ScreenPos unchanged.
    /// </summary>
    internal override void OffsetFormPosition(ObroVik.Extensions.OBDELIXWindowLayout layout)
    {
      switch (layout)
      {
        case OBDELIXWindowLayout.Left:
          ScreenPos.x += 1;
          ScreenPos.y += 1;
          ScreenPos.cy -= 1;
          break;
        case OBDELIXWindowLayout.Right:
          ScreenPos.x -= 1;
          ScreenPos.y += 1;
          ScreenPos.cy -= 1;
          break;
        case OBDELIXWindowLayout.Top:
          ScreenPos.x += 1;
          ScreenPos.cx -= 2;
          ScreenPos.y += 1;
          break;
        case OBDELIXWindowLayout.Bottom:
          ScreenPos.x += 1;
          ScreenPos.cx -= 2;
          break;
      }
    }

    /// <summary>
    /// Nothing is drawn when BorderSize is 0 or less, or when fHostVersion is anything other than 9
    /// to 12. Version 12 passes two extra arguments to the same frame call.
    /// </summary>
    internal override void DrawBorder()
    {
      if (BorderSize > 0)
      {
        switch (fHostVersion)
        {
          case 9:
          case 10:
          case 11:
            fTheme.DrawFrameAPI(this.ObdelixHandle, this.BorderSize, ObroVik.Extensions.DrawMode.drwSimple);
            break;
          case 12:
            fTheme.DrawFrameAPI(this.ObdelixHandle, this.BorderSize, ObroVik.Extensions.DrawMode.drwSimple, 4u, 15u);
            break;
        }
      }
    }

        internal override IntPtr PositionInZOrder
        {
            get { return (IntPtr)1; }
        }
    
    /// <summary>
    /// The base form handles every message first; only the custom command message gets the extra
    /// key-filter step here.
    /// </summary>
    protected override void WndProc(ref Message m)
    {
      base.WndProc (ref m);
      if (m.Msg == (int)SubclassMessages.msgObdelixCommand)
      {
        // The command travels in WParam; for obdelixKeyFilter, LParam points to an OBDELIXKeyInfo
        // structure that is copied out before the event is raised.
        ObdelixCommand command = (ObdelixCommand)(int)m.WParam;
        if (command == ObdelixCommand.obdelixKeyFilter) 
        {
          using (OBDELIXKeyFilterEventArgs evtArgs1 = new OBDELIXKeyFilterEventArgs((OBDELIXKeyInfo)System.Runtime.InteropServices.Marshal.PtrToStructure(m.LParam, typeof(OBDELIXKeyInfo))))
          {
            OnOBDELIXKeyFilterEvent(evtArgs1);
            // The chosen action is returned to the message's sender as the result; the enum value
            // is widened from int to a pointer-sized value.
            m.Result = (IntPtr)(long)(int)evtArgs1.Action;
          }
        }
      }
    }
    

    #region Windows Form Designer generated code
    /// <summary> 
    /// Required method for Designer support - do not modify 
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
      this.AutoScroll = true;
      this.BackColor = System.Drawing.SystemColors.Control;
      this.ClientSize = new System.Drawing.Size(292, 266);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
      this.Name = "OBDELIXExcelTaskPane";
      this.ShowInTaskbar = false;
      this.Text = "OBDELIXExcelTaskPane";
    }
    #endregion

    /// <summary>
    /// Lets callers outside the form trigger Load. Because of the wasLoad guard in OnLoad, only the
    /// first call raises it.
    /// </summary>
    internal void RaiseLoad()
    {
      this.OnLoad(new EventArgs());
    }

    #region _OnOBDELIXBeforeFormShowEvent

    /// <summary>
    /// Each raiser copies the delegate field to a local, so an unsubscribe between the null check
    /// and the call cannot leave a null delegate. Handler exceptions go to ProcessError, so the
    /// show sequence continues.
    /// </summary>
    private void OnOBDELIXBeforeFormShow(OBDELIXBeforeTaskPaneShowEventArgs e)
    {
      OBDELIXBeforeTaskPaneShowEventHandler fe = this.fOBDELIXBeforeTaskPaneShow; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OBDELIXBeforeTaskPaneShow");
          fe(this, e);
          Log.AddMessage("After OBDELIXBeforeTaskPaneShow");
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    #endregion

    #region _OnOBDELIXAfterFormShowEvent

    private void OnOBDELIXAfterFormShow(OBDELIXAfterTaskPaneShowEventArgs e)
    {
      OBDELIXAfterTaskPaneShowEventHandler fe = this.fOBDELIXAfterTaskPaneShow; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OBDELIXAfterTaskPaneShow");
          fe(this, e);
          Log.AddMessage("After OBDELIXAfterTaskPaneShow");
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    #endregion

    #region _OnOBDELIXAfterFormHideEvent

    private void OnOBDELIXAfterFormHide(OBDELIXAfterTaskPaneHideEventArgs e)
    {
      OBDELIXAfterTaskPaneHideEventHandler fe = this.fOBDELIXAfterTaskPaneHide; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OBDELIXAfterTaskPaneHide");
          fe(this, e);
          Log.AddMessage("After OBDELIXAfterTaskPaneHide");
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    #endregion

    #region _OnOBDELIXBeforeCellEdit
    /// <summary>
    /// Raised by callers outside this class; like the show raisers, it catches handler exceptions
    /// and passes them to ProcessError.
    /// </summary>
    internal void OnOBDELIXBeforeCellEdit(OBDELIXBeforeCellEditEventArgs e)
    {
      OBDELIXBeforeCellEditEventHandler fe = this.fOBDELIXBeforeCellEdit; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OnOBDELIXBeforeCellEdit");
          fe(this, e);
          Log.AddMessage("After OnOBDELIXBeforeCellEdit");
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    #endregion

    #region _OnOBDELIXAfrerCellEdit
    internal void OnOBDELIXAfrerCellEdit(OBDELIXAfterCellEditEventArgs e)
    {
      OBDELIXAfterCellEditEventHandler fe = this.fOBDELIXAfterCellEdit; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OnOBDELIXAfrerCellEdit");
          fe(this, e);
          Log.AddMessage("After OnOBDELIXAfrerCellEdit");
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    #endregion

    #region _OnOBDELIXKeyFilterEvent

    /// <summary>
    /// Exceptions here are only logged, not passed to ProcessError. Action keeps whatever value it
    /// had when the handler threw, and WndProc returns that value.
    /// </summary>
    private void OnOBDELIXKeyFilterEvent(OBDELIXKeyFilterEventArgs e)
    {
      OBDELIXKeyFilterEventHandler fe = this.fOBDELIXKeyFilter; 
      if (fe != null) 
      {
        try
        {
          Log.AddMessage("Before OBDELIXKeyFilter");
          fe(this, e);
          Log.AddMessage("After OBDELIXKeyFilter");
        }
        catch (Exception ex)
        {
          Log.AddException("OnOBDELIXKeyFilterEvent: " + ex.Message, ex.StackTrace + " " + ex.Source);
        }
      }
    }
    #endregion

    /// <summary>
    /// Set in a finally block, so Load is raised at most once even if base.OnLoad throws; later
    /// calls, whether from RaiseLoad or from WinForms, do nothing.
    /// </summary>
    private bool wasLoad = false;
    protected override void OnLoad(EventArgs e)
    {
		  try
      {
        if (!wasLoad)
        {
          try
          {
            base.OnLoad(e);
          }
          finally
          {
            wasLoad = true;
          }
        }
		  }
      catch (Exception ex)
      {
        ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
      }
    }

    #region _OnOBDELIXCloseButtonClickEvent

    /// <summary>
    /// The args instance comes from the caller and is passed to the handlers unchanged, so
    /// CloseForm and DisableItem reflect whatever the handlers set.
    /// </summary>
    internal void OnOBDELIXCloseButtonClick(OBDELIXCloseButtonClickEventArgs args)
    {
      OBDELIXCloseButtonClickEventHandler fe = this.fOBDELIXCloseButtonClick; 
      if (fe != null) 
      {
        try
        {
          using (new LogIndent("raise OBDELIXCloseButtonClick", true))
            fe(this, args);
        }
        catch (Exception ex)
        {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
        }
      }
    }
    
    #endregion
		#region _OnOBDELIXEnterEvent
      
    /// <summary>
    /// Overrides a hook of the base form. A new empty args instance is created for each raise, and
    /// handler exceptions are logged only.
    /// </summary>
    internal override void OnOBDELIXEnter()
    {
      OBDELIXEnterEventHandler fe = this.fOBDELIXEnter; 
      if (fe != null) 
      {
        try
        {
          using (OBDELIXEnterEventArgs evtArgs1 = new OBDELIXEnterEventArgs())
          {
            using (new LogIndent("raise OBDELIXEnter", true))
              fe(this, evtArgs1);
          }
        }
        catch (Exception ex)
        {
          Log.AddException("OnOBDELIXEnter: " + ex.Message, ex.StackTrace + " " + ex.Source);
        }
      }
    }
    #endregion

    #region _OnOBDELIXLeaveEvent

    /// <summary>
    /// Mirrors OnOBDELIXEnter, with the leave delegate and its own empty args.
    /// </summary>
    internal override void OnOBDELIXLeave()
    {
      OBDELIXLeaveEventHandler fe = this.fOBDELIXLeave; 
      if (fe != null) 
      {
        try
        {
          using (OBDELIXLeaveEventArgs evtArgs1 = new OBDELIXLeaveEventArgs())
          {
            using (new LogIndent("raise OBDELIXLeave", true))
              fe(this, evtArgs1);
          }
        }
        catch (Exception ex)
        {
          Log.AddException("OnOBDELIXLeave: " + ex.Message, ex.StackTrace + " " + ex.Source);
        }
      }
    }
    #endregion

    #region _OnOBDELIXPostMessageReceivedEvent

    /// <summary>
    /// wParam and lParam reach the handlers exactly as received, wrapped in a fresh args instance
    /// that is disposed afterwards.
    /// </summary>
    internal override void OnOBDELIXPostMessageReceived(IntPtr wParam, IntPtr lParam)
    {
      OBDELIXPostMessageReceivedEventHandler fe = this._OBDELIXPostMessageReceived; 
      if (fe != null) 
      {
        try
        {
          using (OBDELIXPostMessageReceivedEventArgs evtArgs1 = new OBDELIXPostMessageReceivedEventArgs(wParam, lParam))
          {
            using (new LogIndent("raise OBDELIXPostMessageReceived", true))
              fe(this, evtArgs1);
          }
        }
        catch (Exception ex)
        {
          Log.AddException("OnOBDELIXPostMessageEvent: " + ex.Message, ex.StackTrace + " " + ex.Source);
        }
      }
    }
    #endregion

    #region non-browsable properties and methods

    /// <summary>
    /// This method overrides the method inherited from the System.Windows.Forms.Form class.
	  /// </summary>
	  public override void Show()
	  {
        // While LockVisible is set, this only flags the pane visible, so a before-show handler
        // that calls Show keeps the show going. Otherwise the manager decides through TryShow;
        // without a manager nothing happens.
        try
        {
          Log.AddMessage("OBDELIXExcelTaskPane.Show");
          if (LockVisible)
          {
            this.Visible = true;
          }
          else if (ExcelTaskPanesManager != null)
          {
            ExcelTaskPanesManager.TryShow(this);
          }
		    }
		    catch (Exception ex)
		    {
          ExcelTaskPanesManager.ProcessError(ex, this, this.GetType().Name + "." + MethodBase.GetCurrentMethod().Name);
		    }
	  }

	/// <summary>
	/// This method overrides the method inherited from the System.Windows.Forms.Form class.
	/// </summary>
    public override void Hide()
    {
      // Hiding always goes through ObdelixXlHide with events raised, so OBDELIXAfterTaskPaneHide follows a
      // user-called Hide.
      this.ObdelixXlHide(true);
    }

    /// <summary>
    /// Public entry point that forwards both values unchanged to the base form's posting method.
    /// </summary>
    public void OBDELIXPostMessage(IntPtr wParam, IntPtr lParam)
    {
      base.OBDELIXPostMessage(wParam, lParam);
    }
    #endregion

    #region properties

    [Browsable(false)]
    [Description("Returns a reference to the Excel.Application in the context of which the add-in works.")]
    public object ExcelAppObj
    {
      // Passes through the manager's application object, or returns null before Initialize and
      // after Dispose.
      get
      {
        if (manager != null)
          return manager.ExcelAppObj;
        else
          return null;
      }
    }

    [Browsable(false)]
    [Description("Returns a reference to the Excel Forms Manager")]
    public OBDELIXExcelTaskPanesManager ExcelTaskPanesManager
    {
      get { return manager; }
    }

    [Browsable(false)]
    [Description("Returns a reference to the item of the OBDELIXExcelTaskPanesManager.Items collection that controls the form.")]
    public OBDELIXExcelTaskPanesCollectionItem Item
    {
      get { return item; }
    }

    [Browsable(false)]
    [Description("Returns the add-in module.")]
    public object AddinModule
    {
      get
      {
        if (manager == null) return null;
        return manager.AddinModule;
      }
    }

    #endregion

    #region OBDELIXBeforeTaskPaneShow

    /// <summary>
    /// MethodImplOptions.Synchronized serializes add and remove on this instance. The raisers read
    /// the field without that lock but work on a local copy.
    /// </summary>
    [Category("Add-in Express")]
    [Description("Occurs before the OBDELIXExcelTaskPane is displayed.")]
    public event OBDELIXBeforeTaskPaneShowEventHandler OBDELIXBeforeTaskPaneShow
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXBeforeTaskPaneShow += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXBeforeTaskPaneShow -= value; }
    }
    #endregion

    #region OBDELIXAfterTaskPaneShow

    [Category("Add-in Express")]
    [Description("Occurs after the OBDELIXExcelTaskPane is displayed.")]
    public event OBDELIXAfterTaskPaneShowEventHandler OBDELIXAfterTaskPaneShow
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXAfterTaskPaneShow += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXAfterTaskPaneShow -= value; }
    }
    #endregion

    #region OBDELIXAfterTaskPaneHide

    [Category("Add-in Express")]
    [Description("Occurs just after the OBDELIXExcelTaskPane is hidded.")]
    public event OBDELIXAfterTaskPaneHideEventHandler OBDELIXAfterTaskPaneHide
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXAfterTaskPaneHide += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXAfterTaskPaneHide -= value; }
    }
    #endregion
		
    #region OBDELIXBeforeCellEdit

    [Category("Add-in Express")]
    [Description("Occurs when the user starts editing an Excel cell.")]
    public event OBDELIXBeforeCellEditEventHandler OBDELIXBeforeCellEdit
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXBeforeCellEdit += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXBeforeCellEdit -= value; }
    }
    #endregion
		
    #region OBDELIXAfterCellEdit

    [Category("Add-in Express")]
    [Description("Occurs when the user finishes editing an Excel cell.")]
    public event OBDELIXAfterCellEditEventHandler OBDELIXAfterCellEdit
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXAfterCellEdit += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXAfterCellEdit -= value; }
    }

    #endregion
		
    #region OBDELIXKeyFilter
    [Category("Add-in Express")]
    [Description("If the focus is on the OBDELIXExcelTaskPane, occurs whenever the user presses a keyboard button. Allows determinig whether the button press should be dispatched to the OBDELIXExcelTaskPane or to Excel.")]
    public event OBDELIXKeyFilterEventHandler OBDELIXKeyFilter
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXKeyFilter += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXKeyFilter -= value; }
    }
    #endregion

    #region OBDELIXEnter
	
    [Category("Add-in Express"),Description("Occurs when the task pane is entered.")]
    public event OBDELIXEnterEventHandler OBDELIXEnter
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXEnter += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXEnter -= value; }
    }
    #endregion
		
    #region OBDELIXLeave
	
    [Category("Add-in Express"),Description("Occurs when the input focus leaves the task pane.")]
    public event OBDELIXLeaveEventHandler OBDELIXLeave
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXLeave += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXLeave -= value; }
    }
    #endregion
	
    #region OBDELIXPostMessageReceived
	
    [Category("Add-in Express")]
    [Description("Occurs after the OBDELIXPostMessage method is called.")]
    public event OBDELIXPostMessageReceivedEventHandler OBDELIXPostMessageReceived
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { this._OBDELIXPostMessageReceived += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { this._OBDELIXPostMessageReceived -= value; }
    }
    #endregion
	
    #region OBDELIXCloseButtonClick
	
    [Category("Add-in Express")]
    [Description("Occurs when the user clicks on the Close button.")]
    public event OBDELIXCloseButtonClickEventHandler OBDELIXCloseButtonClick
    {
        [MethodImpl(MethodImplOptions.Synchronized)]
        add { this.fOBDELIXCloseButtonClick += value; }
        [MethodImpl(MethodImplOptions.Synchronized)]
        remove { this.fOBDELIXCloseButtonClick -= value; }
    }
    
    #endregion
  }
}
