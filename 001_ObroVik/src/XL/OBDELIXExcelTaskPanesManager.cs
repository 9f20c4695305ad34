/*
 * Embeds task-pane forms into the Excel main window for an add-in module and reports their events
 * and errors. SetOwner must run first: it stores the module, records the calling assembly and
 * connects the module's COM event sink. DoAddinInitialize then works out the Excel version, finds
 * the main window, installs a cell-edit hook, connects Excel application events and shows each
 * eligible pane. DoAddinBeginShutdown deletes the forms and disposes the manager, and
 * FinalizeClass undoes these steps. Failures go through ProcessError, which raises OBDELIXError
 * and falls back to the exception manager when no subscriber sets Handled.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;
using System.Drawing;

using Microsoft.Win32;

using ObroVik.Extensions;

namespace ObroVik.XL
{
  [ToolboxBitmapAttribute(typeof(OBDELIXExcelTaskPanesManager), "OBDELIXExcelTaskPanesManager.ico")]
  [GuidAttribute("ADE6F0D5-1005-406d-B1BF-F9879F000001")]
  [DesignTimeVisibleAttribute(true)]
  [DesignerAttribute("ObroVik.XL.Design.OBDELIXExcelTaskPanesManagerDesigner, ObroVik.XL.2005.Design")]
  [ToolboxItemAttribute(false)]
  [ComVisibleAttribute(true)]
  public sealed class OBDELIXExcelTaskPanesManager : System.ComponentModel.Component
  {
    /// <summary>
    /// Static flags shared by every manager in the process. DoAddinInitialize clears them through
    /// Restore and keeps isAddinInitialize true only while it runs, then sets WasAddinInitialize.
    /// DoAddinBeginShutdown keeps isShutdown true only while forms are being deleted.
    /// </summary>
    internal class State
    {
      public static bool isShutdown = false;
      public static bool WasAddinInitialize = false;
      public static bool isAddinInitialize = false;

      public static void Restore()
      {
        isShutdown = false;
        WasAddinInitialize = false;
        isAddinInitialize = false;
      }
    }
    

    /// <summary>
    /// Caption given to the receiver window that DoAddinInitialize creates.
    /// </summary>
    private const string regMessageID = "OBDELIXXlReceiverWindowCaption";

    #region Constructor / Destructor
    /// <summary>
    /// Set once by SetOwner; a second SetOwner while this is non-null throws, and ProcessError
    /// reports it. ExcelApplication reads the module through reflection, and ReleaseOwner clears it
    /// during FinalizeClass.
    /// </summary>
    private object owner = null; // add-in module

    /// <summary>
    /// Runs from both constructors. Items is created in design mode and at run time, but the
    /// exception manager and the two event sinks are created only at run time. The container
    /// constructor adds the component before calling this, so any designer site already exists when
    /// DesignMode is read.
    /// </summary>
    private void InitializeClass()
    {
      using (new LogIndent("InitializeClass"))
      {
        // Initialize Module Collections
        items = new OBDELIXExcelTaskPanesCollection(this);
        if (!DesignMode)
        {
          //Application globals
          if (ExceptionManager.Instance == null)
            ExceptionManager.Instance = new ADXXXlExceptionManager(this);
          else
            Log.AddWarning("ExceptionManager.Instance != null");

          // Event Handlers
          addinModuleEvents = new AddinEvents(this);
          // excel application events handler
          excelApplicationEvents = new ExcelApplicationEvents(this);

        }
      }
    }

    /// <summary>
    /// Tears down in a fixed order. The receiver window and hook go first, then the owner is
    /// released. Each connector is disposed before its sink, so Unadvise runs while the sink still
    /// exists. The calling assembly is released last in the run-time block. Items and the shared
    /// exception manager are released in either mode. An exception skips every later step and goes
    /// to ProcessError.
    /// </summary>
    private void FinalizeClass()
    {
      try
      {
        if (!DesignMode)
        {
          if (this._receiverWindow != null)
          {
            _receiverWindow.Dispose();
            _receiverWindow = null;
          }

          if (this._excelHook != null)
          {
            // Handlers are removed before the hook is disposed so that the hook no longer holds
            // references back to this manager.
            _excelHook.BeforeCellEdit -= new ObdelixXLCellEventHandler(DoBeforeCellEdit);
            _excelHook.AfterCellEdit -= new ObdelixXLCellEventHandler(DoAfterCellEdit);
            _excelHook.Dispose();
            _excelHook = null;
          }

          ReleaseOwner();

          if (excelApplicationConnector != null)
          {
            Log.AddMessage("excelApplicationConnector.Dispose();");
            excelApplicationConnector.Dispose();
            excelApplicationConnector = null;
          }
          if (excelApplicationEvents != null)
          {
            Log.AddMessage("excelApplicationEvents.Dispose();");
            excelApplicationEvents.Dispose();
            excelApplicationEvents = null;
          }

          if (addinModuleConnector != null)
          {
            Log.AddMessage("addinModuleConnector.Dispose();");
            addinModuleConnector.Dispose();
            addinModuleConnector = null;
          }
          if (addinModuleEvents != null)
          {
            addinModuleEvents.Dispose();
            addinModuleEvents = null;
          }
          ReleaseCallingAssembly();
        }

        if (this.items != null)
        {
          items.Dispose();
          items = null;
        }

        // Clearing the slot lets the InitializeClass of a later manager create a new exception
        // manager instead of only logging a warning.
        if (ObroVik.Extensions.ExceptionManager.Instance != null)
        {
          ObroVik.Extensions.ExceptionManager.Instance.Dispose();
          ObroVik.Extensions.ExceptionManager.Instance = null;
        }
      }
      catch (Exception ex)
      {
        this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
    }
    #endregion Constructor / Destructor

    private IContainer components = null;

    private ConnectionPointConnector addinModuleConnector = null;
    private AddinEvents addinModuleEvents = null;
    private ConnectionPointConnector excelApplicationConnector = null;
    private ExcelApplicationEvents excelApplicationEvents = null;

    /// <summary>
    /// Created in DoAddinInitialize from the Excel version and the host window. Its BeforeCellEdit
    /// and AfterCellEdit events are forwarded to every live pane.
    /// </summary>
    private ADXXLHook _excelHook = null;

    /// <summary>
    /// Excel main window handle. It stays zero until DoAddinInitialize sets it, and both
    /// CheckHostVisible and ExcelContextArgs read it.
    /// </summary>
    private IntPtr _hostHandle = System.IntPtr.Zero;

    /// <summary>
    /// Lets Dispose(bool) run its body only once.
    /// </summary>
    private bool disposed = false;

    #region Internal hidden members VS 2008 Only

    internal IntPtr HostHandle
    {
      get
      {
        return _hostHandle;
      }
    }

    /// <summary>
    /// Returns null when there is no owner or when the owner's HostType is not 1; otherwise it
    /// returns the owner's HostApplication. Both properties are late-bound, so each read queries
    /// the owner again, and SetExcelVersion reads this several times. Reflection errors are logged
    /// and rethrown.
    /// </summary>
    internal Object ExcelApplication
    {
      get
      {
        Log.AddMessage("ExcelApplication");
        if (this.AddinModule == null)
        {
          Log.AddWarning("AddinModule == null");
          return null;
        }
        try
        {
          // Convert.ToInt32 accepts HostType whether it is boxed as an integer or as an enum
          // value.
          int hostType = Convert.ToInt32(this.owner.GetType().InvokeMember(
            "HostType",
            BindingFlags.GetProperty,
            null,
            owner,
            new object[] { }));
          if (hostType == 1) // OBDELIXHostApplication
            return this.owner.GetType().InvokeMember("HostApplication", BindingFlags.GetProperty, null, this.owner, new object[] { });
          else
            return null;
        }
        catch (Exception ex)
        {
          Log.AddException(ex.Message, "ExcelApplication: " + ex.Source + " " + ex.StackTrace);
          throw ex;
        }
      }
    }

    /// <summary>
    /// Raw version text, taken from Excel's Version property or from the CurVer registry value. It
    /// stays empty until SetExcelVersion runs.
    /// </summary>
    private string hostVersion = string.Empty;
    /// <summary>
    /// Remains vUnknown until a version is matched; SetExcelVersion returns at once when this is
    /// already set.
    /// </summary>
    private OBDELIXExcelVersion _excelVersion = OBDELIXExcelVersion.vUnknown;

    /// <summary>
    /// Shows one item's pane. The item needs a known position, a non-empty class name and Enabled;
    /// otherwise the method returns without a message. The item fills the window properties, and
    /// the receiver handle is added. The pane is created only if no instance exists and no
    /// BeforeTaskPaneInstanceCreate subscriber cancels. Only a hidden pane is initialized and
    /// shown. Every exception goes to ProcessError.
    /// </summary>
    private void DoShowForm(OBDELIXExcelTaskPanesCollectionItem Item, ExcelContextArgs ContextArgs)
    {
      Log.AddMessage("DoShowForm");
      // For example, an enabled item with Position Unknown gives false, and nothing is shown.
      bool PropertiesIsSetToShowUpForm = ((Item.Position != OBDELIXExcelTaskPanePosition.Unknown)
        && !(Item.TaskPaneClassName.Length == 0)
        && Item.Enabled);

      if (!PropertiesIsSetToShowUpForm)
      {
        Log.AddMessage("!PropertiesIsSetToShowUpForm");
        return;
      }

      try
      {
        AppWindowProperty appWindowProperty = new AppWindowProperty();
        Item.SetAppWindowProperty(ContextArgs, ref appWindowProperty);
        // This is zero when DoAddinInitialize has not yet created the receiver window.
        appWindowProperty.ReceiverHandle = ReceiverWindowHandle;
        // A zero handle means there is no target window, so the pane is neither created nor shown.
        if ((int)appWindowProperty.WindowHandle > 0)
        {
          if ((int)appWindowProperty.WindowHandle > 0)
          {
            OBDELIXExcelTaskPane form = Item.FindForm();
            if (form == null)
            {
              // The using block disposes the args after the event, which clears their Item, so
              // subscribers cannot rely on it afterward.
              using (OBDELIXBeforeTaskPaneInstanceCreateEventArgs ev = new OBDELIXBeforeTaskPaneInstanceCreateEventArgs(Item))
              {
                // A subscriber that sets Cancel leaves form null, so the pane is neither created
                // nor shown.
                OnOBDELIXBeforeFormInstanceCreate(ev);
                if (!ev.Cancel)
                {
                  form = Item.CreateTaskPane();

                  // The thrown exception is caught below and reported through ProcessError.
                  if (form == null)
                  {
                    Log.AddWarning(string.Format("A {0} form has not been created.", Item.AssemblyTaskPaneClassName));
                    throw new Exception(string.Format("A {0} form has not been created.", Item.TaskPaneClassName));
                  }
                }
              }
            }

            // A pane that is already visible is left as it is and is not reinitialized.
            if ((form != null) && !form.Visible)
            {
              form.InitializeForm(ContextArgs);
              form.ObdelixXlShow(appWindowProperty, true);
            }
          }
        }
      }
      catch (Exception e)
      {
        this.ProcessError(e, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Linear search over the items' live instances. It returns null when no instance has that
    /// handle, for example after the panes were deleted.
    /// </summary>
    internal OBDELIXExcelTaskPane FindFormByHandle(IntPtr formHandle)
    {
      for (int FormCount = 0; FormCount < this.Items.Count; FormCount++)
      {
        if ((Items[FormCount].TaskPaneInstance != null) && (Items[FormCount].TaskPaneInstance.Handle == formHandle))
          return Items[FormCount].TaskPaneInstance;
      }
      return null;
    }

    internal void DoRegionCloseButtonClick(IntPtr formHandle)
    {
      OBDELIXExcelTaskPane frm = this.FindFormByHandle(formHandle);
      this.DoRegionCloseButtonClick(frm);
    }

    /// <summary>
    /// Gives the pane a chance to set CloseForm and DisableItem, and both may apply together. A
    /// disabled item fails the Enabled check in DoShowForm, so TryShow will not show it again. A
    /// null frm, such as a handle FindFormByHandle did not match, throws inside the try and is
    /// reported through ProcessError.
    /// </summary>
    internal void DoRegionCloseButtonClick(OBDELIXExcelTaskPane frm)
    {
      OBDELIXCloseButtonClickEventArgs ev = null;
      try
      {
        ev = new OBDELIXCloseButtonClickEventArgs();

        frm.OnOBDELIXCloseButtonClick(ev);

        if (ev.CloseForm)
        {
          frm.Hide();
        } 
        if (ev.DisableItem)
        {
          OBDELIXExcelTaskPanesCollectionItem item = frm.Item;
          item.Enabled = false;
        } 
      }
      catch (Exception ex)
      {
        this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
      finally
      {
        // The args are disposed in finally, so they are released even when the pane's handler
        // throws.
        if (ev != null)
          ((IDisposable)ev).Dispose();
      }
    }
    #endregion
    #region Excel Application Events Handlers VS 2005 only
    /// <summary>
    /// Fallback used when the Version property gives no match. It reads the default value of
    /// HKCR\Excel.Application\CurVer and compares it with four ProgIDs. For example,
    /// "Excel.Application.11" matches the third test and gives v2003. Failures to open or read are
    /// logged. The final exception for an unmatched version is thrown outside the catch, so it
    /// reaches the caller.
    /// </summary>
    private void SetExcelVersionFromRegistry()
    {
      Log.AddMessage("SetExcelVersionFromRegistry");
      RegistryKey key;
      Exception ex;
      try
      {
        key = null;
        RegistryKey appKey = null;
        try
        {
          // OpenSubKey returns null for a missing Excel.Application key, so the next call
          // throws NullReferenceException and is logged like any other failure to open.
          appKey = Registry.ClassesRoot.OpenSubKey("Excel.Application", false);
          key = appKey.OpenSubKey("CurVer", false);
        }
        catch (Exception exc)
        {
          ex = exc;
          Log.AddException("Could not open the ClassesRoot.[Excel.Application].CurrVer key" + ex.Message, ex.StackTrace);
        }
        finally
        {
          // Closing the parent key does not close the CurVer subkey opened from it, so key can
          // still be read below.
          if (appKey != null)
            appKey.Close();
        }

        if (key != null)
        {
          try
          {
            // An empty value name reads the key's default value. The key is closed even if the
            // read throws.
            hostVersion = Convert.ToString(key.GetValue(string.Empty));
          }
          finally
          {
            key.Close();
          }
          if (hostVersion.Length > 0)
          {
            if (Globals.CompareOBDELIXStrings(hostVersion, "Excel.Application.9"))
              _excelVersion = OBDELIXExcelVersion.v2000;
            if (Globals.CompareOBDELIXStrings(hostVersion, "Excel.Application.10"))
              _excelVersion = OBDELIXExcelVersion.v2002;
            if (Globals.CompareOBDELIXStrings(hostVersion, "Excel.Application.11"))
              _excelVersion = OBDELIXExcelVersion.v2003;
            if (Globals.CompareOBDELIXStrings(hostVersion, "Excel.Application.12"))
              _excelVersion = OBDELIXExcelVersion.v2007;
          }
        }
        else
        {
          Log.AddWarning("ClassesRoot.[Excel.Application].CurrVer is null");
        }
      }
      catch (Exception ex1)
      {
        ex = ex1;
        Log.AddException("SetExcelVersionFromRegistry: " + ex.Message, ex.StackTrace);
      }

      if (_excelVersion == OBDELIXExcelVersion.vUnknown)
      {
        throw new Exception("Excel version has not defined. SetExcelVersionFromRegistry.");
      }
    }
    /// <summary>
    /// Does nothing when the version is already known. Otherwise it reads Excel's Version property
    /// and looks for "9.0", "10.0", "11.0" and "12.0", and a later match overrides an earlier one.
    /// For example, "11.0" matches only the third test and gives v2003. An unmatched version, or
    /// any other failure in the read, falls back to the registry. Empty text throws nothing and
    /// leaves vUnknown. When ExcelApplication is null, the method throws with no fallback. The
    /// finally block logs hostVersion on every path.
    /// </summary>
    private void SetExcelVersion()
    {
      Log.AddMessage("SetExcelVersion");
      try
      {
        if (_excelVersion != OBDELIXExcelVersion.vUnknown)
        {
          Log.AddWarning("_excelVersion != OBDELIXExcelVersion.vUnknown: " + _excelVersion);
          return;
        }
        if (ExcelApplication != null)
        {
          try
          {
            hostVersion = Convert.ToString(ExcelApplication.GetType().InvokeMember(
              "Version",
              BindingFlags.GetProperty,
              null,
              ExcelApplication,
              new object[] { },
              System.Globalization.CultureInfo.CurrentUICulture));

            if (hostVersion.Length > 0)
            {
              if (Globals.IndexOfOBDELIXString(hostVersion, "9.0") >= 0)
                _excelVersion = OBDELIXExcelVersion.v2000;
              if (Globals.IndexOfOBDELIXString(hostVersion, "10.0") >= 0)
                _excelVersion = OBDELIXExcelVersion.v2002;
              if (Globals.IndexOfOBDELIXString(hostVersion, "11.0") >= 0)
                _excelVersion = OBDELIXExcelVersion.v2003;
              if (Globals.IndexOfOBDELIXString(hostVersion, "12.0") >= 0)
                _excelVersion = OBDELIXExcelVersion.v2007;
              if (_excelVersion == OBDELIXExcelVersion.vUnknown)
              {
                throw new Exception("Excel version has not defined. SetExcelVersion.");
              }
            }
          }
          catch (Exception ex)
          {
            Log.AddException("SetExcelVersion 1: " + ex.Message, ex.StackTrace);

            SetExcelVersionFromRegistry();
            return;
          }
        }
        else
        {
          throw new Exception("Unable get ExcelHost. ExcelApplication = null.");
        }
      }
      finally
      {
        Log.AddSystemInfo("Excel version: " + hostVersion);
      }
    }

    #endregion Excel Application Events Handlers VS 2005 only

    #region Taskpanes Stuff

    /// <summary>
    /// Returns XLSheet for every item.
    /// </summary>
    internal ObdelixItemType GetObdelixItemType(OBDELIXExcelTaskPanesCollectionItem Item)
    {
      return ObdelixItemType.XLSheet;
    }

    /// <summary>
    /// Maps each of the four positions to the matching layout. Unknown, or any other value, throws.
    /// ItemType does not affect the result.
    /// </summary>
    internal OBDELIXWindowLayout GetObdelixLayout(OBDELIXExcelTaskPanesCollectionItem Item, ObdelixItemType ItemType)
    {
      switch (Item.Position)
      {
        case OBDELIXExcelTaskPanePosition.excelTaskPanePositionTop:
          return OBDELIXWindowLayout.Top;
        case OBDELIXExcelTaskPanePosition.excelTaskPanePositionBottom:
          return OBDELIXWindowLayout.Bottom;
        case OBDELIXExcelTaskPanePosition.excelTaskPanePositionRight:
          return OBDELIXWindowLayout.Right;
        case OBDELIXExcelTaskPanePosition.excelTaskPanePositionLeft:
          return OBDELIXWindowLayout.Left;
        default:
          throw new Exception("GetObdelixLayout: The accordance not found.");
      }
    }

    /// <summary>
    /// DoAddinInitialize shows panes only when this returns true for the Excel main window.
    /// </summary>
    private bool CheckHostVisible()
    {
      return WindowsAPI.IsWindowVisible(HostHandle);
    }

    #endregion Taskpanes Stuff

    /// <summary>
    /// Loads the embedded theme bitmap from the manifest resources and shows any error in a message
    /// box. A missing resource gives a null stream, which makes the Bitmap constructor throw.
    /// </summary>
    private void test()
    {
      try
      {
        Bitmap bmp = null;
        string ImageLocation = "ObroVik.XL.Resources.OBDELIXThemeBitmap.bmp";
        Assembly a = Assembly.GetExecutingAssembly();
        System.IO.Stream s = a.GetManifestResourceStream(ImageLocation);
        bmp = new Bitmap(s);
      }
      catch (Exception ex)
      {
        System.Windows.Forms.MessageBox.Show(ex.Message);
      }
    }

    /// <summary>
    /// Matches the parameterless hook handler. Each item with a live pane gets its own args object,
    /// which is disposed right after that pane's handler returns.
    /// </summary>
    internal void DoBeforeCellEdit()
    {
      for (int FormCount = 0; FormCount < this.Items.Count; FormCount++)
      {
        if (this.Items[FormCount].TaskPaneInstance != null)
        {
          using (OBDELIXBeforeCellEditEventArgs ev = new OBDELIXBeforeCellEditEventArgs())
          {
            this.Items[FormCount].TaskPaneInstance.OnOBDELIXBeforeCellEdit(ev);
          }
        }
      }
    }

    /// <summary>
    /// Same forwarding as DoBeforeCellEdit, but for the hook's AfterCellEdit event.
    /// </summary>
    internal void DoAfterCellEdit()
    {
      for (int FormCount = 0; FormCount < this.Items.Count; FormCount++)
      {
        if (this.Items[FormCount].TaskPaneInstance != null)
        {
          using (OBDELIXAfterCellEditEventArgs ev = new OBDELIXAfterCellEditEventArgs())
          {
            this.Items[FormCount].TaskPaneInstance.OnOBDELIXAfrerCellEdit(ev);
          }
        }
      }
    }

    /// <summary>
    /// Zero until DoAddinInitialize creates the receiver window, and zero again after FinalizeClass
    /// disposes it.
    /// </summary>
    internal IntPtr ReceiverWindowHandle
    {
      get
      {
        if (_receiverWindow == null)
        {
          return IntPtr.Zero;
        }
        else
        {
          return _receiverWindow.Handle;
        }
      }
    }

    #region AddinModule Events

    #region OBDELIXInitialize

    /// <summary>
    /// Startup sequence for the add-in. It returns early, and sets up nothing, when
    /// ExcelApplication is null. The receiver window is created before panes are shown so
    /// DoShowForm gets a non-zero receiver handle. The version must be known before the window
    /// lookup and the hook, since both take (int)ExcelVersion. Errors from OBDELIXInitialize
    /// subscribers are reported but initialization continues. Any other exception stops the
    /// remaining steps and goes to ProcessError. The finally block always updates the State flags.
    /// </summary>
    internal void DoAddinInitialize(object sender, EventArgs ea)
    {
      Log.AddMessage("DoAddinInitialize");
      try
      {
        OBDELIXExcelTaskPanesManager.State.Restore();
        OBDELIXExcelTaskPanesManager.State.isAddinInitialize = true;
        if (ExcelApplication == null)
        {
          Log.AddMessage("DoAddinInitialize.ExcelApplication == null");
          return;
        }
        _receiverWindow = new ObroVik.Extensions.ADXXReceiverWindow(regMessageID);
        RegionCloseButtonClickMessage receivedMsg = new RegionCloseButtonClickMessage(this.ReceiverWindowHandle, this);
        _receiverWindow.AddReceiverCustomMessage(receivedMsg);


        using (OBDELIXInitializeEventArgs ev = new OBDELIXInitializeEventArgs())
        {
          try
          {
            this.OnOBDELIXInitialize(ev);
          }
          catch (Exception e)
          {
            this.ProcessError(e, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
        }

        SetExcelVersion();

        // The search for the Excel main window starts from the desktop window.
        _hostHandle = ObroVik.Extensions.Utils.GetAppWindowHandle((int)this.ExcelVersion, ObroVik.Extensions.ObdelixItemType.XLMain, WindowsAPI.GetDesktopWindow());
        _excelHook = new ObroVik.Extensions.ADXXLHook((int)this.ExcelVersion, this.HostHandle);

        _excelHook.BeforeCellEdit += new ObdelixXLCellEventHandler(DoBeforeCellEdit);
        _excelHook.AfterCellEdit += new ObdelixXLCellEventHandler(DoAfterCellEdit);

        // excel application events connector
        excelApplicationConnector = new ConnectionPointConnector(excelApplicationEvents, ExcelApplication, new Guid(RequestedInterfaces.ExcelAppEventsID));

        using (ExcelContextArgs ContextArgs = new ExcelContextArgs(this))
        {
          // Returning here still disposes ContextArgs and runs the outer finally that updates
          // State.
          if (!this.CheckHostVisible())
          {
            return;
          }
          try
          {
            // Window updates are locked on the host while the panes are placed. They are unlocked
            // with IntPtr.Zero in finally, even if a step throws.
            WindowsAPI.APILockWindowUpdate(ContextArgs.HostHandle);
            for (int FormCount = 0; FormCount < this.Items.Count; FormCount++)
            {
              DoShowForm(Items[FormCount], ContextArgs);
            }
          }
          finally
          {
            WindowsAPI.APILockWindowUpdate(IntPtr.Zero);
          }
        }
      }
      catch (Exception ex)
      {
        this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
      finally
      {
        OBDELIXExcelTaskPanesManager.State.isAddinInitialize = false;
        OBDELIXExcelTaskPanesManager.State.WasAddinInitialize = true;
      }
    }

    /// <summary>
    /// The form is never shown; only its construction and disposal run, once per call.
    /// </summary>
    internal void DoAddinStartupComplete(object sender, EventArgs ea)
    {
      Log.AddMessage("DoAddinStartupComplete");
      // JIT optimization
      Form f = new Form();
      f.Dispose();
    }

    /// <summary>
    /// isShutdown is true only while the forms are being deleted. Dispose runs in finally even if
    /// deleting throws; that exception is not caught here and goes to the caller.
    /// </summary>
    internal void DoAddinBeginShutdown(object sender, EventArgs e)
    {
      Log.AddMessage("DoAddinBeginShutdown");
      try
      {
        OBDELIXExcelTaskPanesManager.State.isShutdown = true;
        this.DeleteAllForms();
      }
      finally
      {
        OBDELIXExcelTaskPanesManager.State.isShutdown = false;
        Dispose();
      }
    }

    /// <summary>
    /// Only logs. All teardown happens earlier, in DoAddinBeginShutdown through Dispose.
    /// </summary>
    internal void DoAddinFinalize(object sender, EventArgs e)
    {
      Log.AddMessage("DoAddinFinalize");
    }
    #endregion
    #endregion

    #region IDisposable Members

    /// <summary>
    /// disposed is set before any work, so repeated or reentrant calls do nothing. FinalizeClass
    /// runs only when disposing outside design mode, and the base Dispose runs in every first call.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      if (!this.disposed)
      {
        this.disposed = true;
        if (disposing && !DesignMode)
        {
          this.FinalizeClass();
        }
        if (disposing)
        {
          if (components != null)
          {
            components.Dispose();
          }
        }
        base.Dispose(disposing);
      }
    }

    #endregion
    /// <summary>
    /// Created in InitializeClass, replaceable through the Items setter, and disposed and set to
    /// null by FinalizeClass. After that, the loops over Items.Count would throw.
    /// </summary>
    OBDELIXExcelTaskPanesCollection items = null;

    ObroVik.Extensions.ADXXReceiverWindow _receiverWindow = null;

    #region hidden members VS 2005 only
    /// <summary>
    /// Set by SetOwner to the assembly that called it. CreateForm looks up pane classes by name in
    /// this assembly.
    /// </summary>
    private Assembly callingAssembly = null;

    public OBDELIXExcelTaskPanesManager()
      : base()
    {
      this.InitializeClass();
    }

    public OBDELIXExcelTaskPanesManager(IContainer container)
    {
      if (container != null)
        container.Add(this);
      this.InitializeClass();
    }

    /// <summary>
    /// Central error path used by almost every method here. It raises OBDELIXError, and when no
    /// subscriber sets Handled, including when there are no subscribers, it passes the exception to
    /// OBDELIXExceptionManager.DoError.
    /// </summary>
    internal void ProcessError(Exception e, Object sender, string whereHappened)
    {
      Log.AddWarning(string.Format("ProcessError {0}", whereHappened));
      using (OBDELIXErrorEventArgs ev = new OBDELIXErrorEventArgs(e))
      {
        this.OnOBDELIXError(ev);

        if (!ev.Handled)
        {
          OBDELIXExceptionManager.DoError(e, this, whereHappened);
        }
      }
    }

    /// <summary>
    /// The empty lock body waits until any thread holding WatchEngine.LockObject releases it, then
    /// returns.
    /// </summary>
    private void StopWatchEngine()
    {
      lock (WatchEngine.LockObject)
      {
      }
    }

    internal string HostVersion
    {
      get
      {
        return hostVersion;
      }
    }

    internal OBDELIXExcelVersion ExcelVersion
    {
      get
      {
        return _excelVersion;
      }
    }

    /// <summary>
    /// Afterward, AddinModule and ExcelApplication return null, and SetOwner may assign a new
    /// owner.
    /// </summary>
    internal void ReleaseOwner()
    {
      owner = null;
    }
    #endregion

    #region Public hidden members

    /// <summary>
    /// Does nothing for a visible pane. For a hidden pane, it builds a context from the current
    /// host handle and runs the full DoShowForm checks, so a disabled item stays hidden.
    /// </summary>
    internal void TryShow(OBDELIXExcelTaskPane form)
    {
      if (!form.Visible)
      {
        using (ExcelContextArgs ContextArgs = new ExcelContextArgs(this))
        {
          DoShowForm(form.Item, ContextArgs);
        }
      }
    }
    #endregion
    #region Add-in Express events

    /// <summary>
    /// Reads the delegate for the key from the component's event list. A subscriber's exception is
    /// reported through ProcessError, and creation then goes on with whatever Cancel value was set
    /// before the throw.
    /// </summary>
    private void OnOBDELIXBeforeFormInstanceCreate(OBDELIXBeforeTaskPaneInstanceCreateEventArgs e)
    {
      OBDELIXBeforeTaskPaneInstanceCreateEventHandler OBDELIXBeforeTaskPaneInstanceCreateEvent = (OBDELIXBeforeTaskPaneInstanceCreateEventHandler)this.Events[OBDELIXBeforeTaskPaneInstanceCreateEventKey];
      if (OBDELIXBeforeTaskPaneInstanceCreateEvent != null)
      {
        try
        {
          Log.AddMessage("Before OBDELIXBeforeTaskPaneInstanceCreate");
          OBDELIXBeforeTaskPaneInstanceCreateEvent(this, e);
          Log.AddMessage("After OBDELIXBeforeTaskPaneInstanceCreate");
        }
        catch (Exception ex)
        {
          this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
        }
      }
    }


    /// <summary>
    /// Exceptions from subscribers are reported here, so they do not reach the outer catch in
    /// DoAddinInitialize or stop initialization.
    /// </summary>
    private void OnOBDELIXInitialize(OBDELIXInitializeEventArgs e)
    {
      OBDELIXInitializeEventHandler OBDELIXInitializeEvent = (OBDELIXInitializeEventHandler)this.Events[OBDELIXInitializeEventKey];
      if (OBDELIXInitializeEvent != null)
      {
        try
        {
          Log.AddMessage("Before OBDELIXInitialize");
          OBDELIXInitializeEvent(this, e);
          Log.AddMessage("After OBDELIXInitialize");
        }
        catch (Exception ex)
        {
          this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
        }
      }
    }

    #endregion

    #region Events' stuff
    /// <summary>
    /// Unique key objects. The event list matches keys by reference, so each event keeps its own
    /// delegates.
    /// </summary>
    private static readonly object OBDELIXBeforeTaskPaneInstanceCreateEventKey = new object();
    private static readonly object OBDELIXInitializeEventKey = new object();
    #endregion

    /// <summary>
    /// Raises OBDELIXError. A subscriber's exception goes straight to the default handler.
    /// </summary>
    private void OnOBDELIXError(OBDELIXErrorEventArgs e)
    {
      OBDELIXErrorEventHandler OBDELIXErrorEvent = (OBDELIXErrorEventHandler)this.Events[OBDELIXErrorEventKey];
      if (OBDELIXErrorEvent != null)
      {
        try
        {
          Log.AddMessage("Before Error");
          OBDELIXErrorEvent(this, e);
          Log.AddMessage("After Error");
        }
        catch (Exception ex)
        {
          // An exception from an Error subscriber goes straight to the default handler and does
          // not raise Error again.
          OBDELIXExceptionManager.DoError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
        }
      }
    }

    private static readonly object OBDELIXErrorEventKey = new object();

    #region Get; Release Calling assembly
    /// <summary>
    /// Called only from SetOwner, before the owner checks. A rejected second call therefore still
    /// replaces the stored assembly.
    /// </summary>
    private void SetCallingAssembly(Assembly assembly)
    {
      callingAssembly = assembly;
    }

    private void ReleaseCallingAssembly()
    {
      Log.AddMessage("ReleaseCallingAssembly");
      callingAssembly = null;
    }

    internal Assembly CallingAssembly
    {
      get
      {
        return callingAssembly;
      }
      set
      {
        callingAssembly = value;
      }
    }
    #endregion Get; Release Calling assembly

    /// <summary>
    /// Returns null when the item or assembly is null, when Assembly.CreateInstance finds no type
    /// with that full name, or when the object is not an OBDELIXExcelTaskPane. Exceptions from the
    /// pane's constructor propagate to the caller.
    /// </summary>
    private OBDELIXExcelTaskPane CreateForm(OBDELIXExcelTaskPanesCollectionItem Item)
    {
      if ((Item == null) || (this.CallingAssembly == null))
        return null;

      Object o = null;
      o = this.CallingAssembly.CreateInstance(Item.AssemblyTaskPaneClassName);
      if (o == null)
        return null;

      if (o is OBDELIXExcelTaskPane)
      {
        return (OBDELIXExcelTaskPane)o;
      }

      return null;
    }

    /// <summary>
    /// Two passes: every item first hides its non-active forms, and then every item hides all of
    /// its forms. All non-active forms across all items are hidden before any active one.
    /// </summary>
    private void HideAllForms()
    {
      int i = 0;
      for (; i < this.Items.Count; i++)
        this.Items[i].HideAllNotActiveForms();
      i = 0;
      for (; i < this.Items.Count; i++)
        this.Items[i].HideAllForms();
    }

    /// <summary>
    /// Hides everything first, then asks each item to delete its forms.
    /// </summary>
    private void DeleteAllForms()
    {
      HideAllForms();
      for (int FormCount = 0; FormCount < this.Items.Count; FormCount++)
      {
        this.Items[FormCount].DeleteAllForms();
      }
    }

    #region Properties

    [Browsable(false)]
    [Description("Returns the add-in module the component is located on.")]
    public Object AddinModule
    {
      get
      {
        return this.owner;
      }
    }

    /// <summary>
    /// Works only at run time. The module's direct base type must have one of the four names;
    /// otherwise the method logs a warning and returns with no owner set. A class deriving two
    /// levels below one of those types is rejected. A successful call connects the module's event
    /// sink. Every exception is reported through ProcessError rather than thrown.
    /// </summary>
    [Description("This member supports the Add-in Express infrastructure and is not intended to be used directly from your code.")]
    public void SetOwner(Object AddinModule)
    {
      try
      {
        if (!DesignMode)
        {
          Log.AddSystemInfo("Start Time: " + DateTime.Now);
          Log.AddSystemInfo(Globals.ProductVersionAndPackage());

          Log.AddMessage("SetOwner");

          string moduleType = string.Empty;
          try
          {
            // A null AddinModule throws here and leaves moduleType empty. That logs the
            // unknown-type warning, so the null check on owner below is never reached.
            moduleType = AddinModule.GetType().BaseType.Name;
          }
          catch
          {
            moduleType = string.Empty;
          }

          if (!Globals.CompareOBDELIXStrings(moduleType, "OBDELIXAddinModule")
            && !Globals.CompareOBDELIXStrings(moduleType, "OBDELIXExcelModule")
            && !Globals.CompareOBDELIXStrings(moduleType, "OBDELIXExcelAddin")
            && !Globals.CompareOBDELIXStrings(moduleType, "OBDELIXAddin"))
          {
            Log.AddWarning("Unknown AddinModuleType : " + moduleType);
            return;
          }

          this.SetCallingAssembly(Assembly.GetCallingAssembly());

          if (owner == null)
          {
            owner = AddinModule;
            if (owner == null)
            {
              throw new Exception("Can not initialize owner to null");
            }
            // Event connection
            addinModuleConnector = new ConnectionPointConnector(addinModuleEvents, owner, new Guid(RequestedInterfaces.AddinEventsID));
          }
          else
          {
            throw new Exception("Effort set initialized owner");
          }
        }
      }
      catch (Exception ex)
      {
        this.ProcessError(ex, this, this.GetType().Name + "." + System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Same value as ExcelApplication: null without an owner or when HostType is not 1.
    /// </summary>
    [Description("Returns a reference to Excel.Application (a COM object).")]
    [Browsable(false)]
    public Object ExcelAppObj
    {
      get
      {
        return ExcelApplication;
      }
    }

    [Description("A collection of items that manage form embedding. Every item (of the OBDELIXExcelTaskPanesCollectionItem type) specifies the form to be embedded as well as the position and other aspects of form embedding.")]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
    public OBDELIXExcelTaskPanesCollection Items
    {
      // May return null after FinalizeClass has disposed the collection.
      get
      {
        return this.items;
      }
      set
      {
        this.items = value;
      }
    }
    #endregion

    #region Public Events
    [Category("Add-in Express")]
    [Description("Occurs when the OBDELIXExcelTaskPanesManager generates an exception.")]
    public event ObroVik.Extensions.OBDELIXErrorEventHandler OBDELIXError
    {
      add
      {
        this.Events.AddHandler(OBDELIXErrorEventKey, value);
      }
      remove
      {
        this.Events.RemoveHandler(OBDELIXErrorEventKey, value);
      }
    }

    [Description("Occurs before the Excel Forms Manager is initialized.")]
    [Category("Add-in Express")]
    public event OBDELIXInitializeEventHandler OBDELIXInitialize
    {
      add
      {
        this.Events.AddHandler(OBDELIXInitializeEventKey, value);
      }
      remove
      {
        this.Events.RemoveHandler(OBDELIXInitializeEventKey, value);
      }
    }

    [Category("Add-in Express")]
    [Description("Occurs before a form instance (of the OBDELIXExcelTaskPane Type) is created. Allows preventing the creation of the instance. ")]
    public event OBDELIXBeforeTaskPaneInstanceCreateEventHandler OBDELIXBeforeTaskPaneInstanceCreate
    {
      add
      {
        this.Events.AddHandler(OBDELIXBeforeTaskPaneInstanceCreateEventKey, value);
      }
      remove
      {
        this.Events.RemoveHandler(OBDELIXBeforeTaskPaneInstanceCreateEventKey, value);
      }
    }
    #endregion
  }
  #region Public nested classes

  /// <summary>
  /// Handled starts false. ProcessError disposes the args once the event has been raised, which
  /// clears Exception.
  /// </summary>
  public class OBDELIXErrorEventArgs : System.EventArgs, System.IDisposable
  {
    private Exception _exception = null;

    internal OBDELIXErrorEventArgs(Exception exception)
    {
      _exception = exception;
    }

    void IDisposable.Dispose()
    {
      _exception = null;
    }

    public Exception Exception
    {
      get
      {
        return _exception;
      }
    }

    private bool _handled = false;

    public bool Handled
    {
      get
      {
        return _handled;
      }
      set
      {
        _handled = value;
      }
    }
  }

  /// <summary>
  /// Cancel starts false, and DoShowForm reads it after the event. Disposal clears Item.
  /// </summary>
  public class OBDELIXBeforeTaskPaneInstanceCreateEventArgs : System.EventArgs, System.IDisposable
  {
    private bool cancel = false;
    private OBDELIXExcelTaskPanesCollectionItem item = null;

    internal OBDELIXBeforeTaskPaneInstanceCreateEventArgs(OBDELIXExcelTaskPanesCollectionItem item)
    {
      this.item = item;
    }

    void IDisposable.Dispose()
    {
      item = null;
    }

    public bool Cancel
    {
      get
      {
        return cancel;
      }
      set
      {
        cancel = value;
      }
    }

    public OBDELIXExcelTaskPanesCollectionItem Item
    {
      get
      {
        return item;
      }
    }
  }

  /// <summary>
  /// Carries no data, and Dispose does nothing.
  /// </summary>
  public class OBDELIXInitializeEventArgs : System.EventArgs, System.IDisposable
  {
    internal OBDELIXInitializeEventArgs()
    {
    }

    void IDisposable.Dispose()
    {
    }
  }
  #endregion
  #region Hidden classes

  #region ConnectionPointConnector
  /// <summary>
  /// Subscribes a sink to a COM connection point in its constructor. The container must implement
  /// IConnectionPointContainer, or the cast throws. A failed lookup or Advise surfaces as an
  /// exception from the interop call. Disconnect calls Unadvise only when a cookie was issued.
  /// Dispose zeroes the cookie, so a second Dispose does nothing.
  /// </summary>
  internal class ConnectionPointConnector : IDisposable
  {
    System.Runtime.InteropServices.ComTypes.IConnectionPoint m_oConnectionPoint;
    int m_Cookie = 0;
    private object _sinkObject;
    private object _connectionPointContainer;
    private Guid _requestedInterface;

    private void Connect()
    {
      System.Runtime.InteropServices.ComTypes.IConnectionPointContainer cpc =
          (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)_connectionPointContainer;
      cpc.FindConnectionPoint(ref _requestedInterface, out m_oConnectionPoint);
      if (m_oConnectionPoint != null)
      {
        m_oConnectionPoint.Advise(_sinkObject, out m_Cookie);
      }
    }

    public ConnectionPointConnector(
      object sinkObject, object connectionPointContainer, Guid requestedInterface)
    {
      this._sinkObject = sinkObject;
      this._connectionPointContainer = connectionPointContainer;
      this._requestedInterface = requestedInterface;
      this.Connect();
    }

    private void Disconnect()
    {
      if (m_Cookie != 0)
      {
        m_oConnectionPoint.Unadvise(m_Cookie);
        m_Cookie = 0;
      }
    }

    public void Dispose()
    {
      this.Disconnect();
      this._sinkObject = null;
      this._connectionPointContainer = null;
      this._requestedInterface = Guid.Empty;
    }
  }
  #endregion

  #region RequestedInterfaces
  /// <summary>
  /// Interface ids for the two connection points: ExcelAppEventsID is used against Excel and
  /// AddinEventsID against the owner module.
  /// </summary>
  internal class RequestedInterfaces
  {
    public const string ExcelAppEventsID = "00024413-0000-0000-C000-000000000046";
    public const string AddinEventsID = "441D6D15-71C6-43f7-89AF-B56EA1516DAE";
  }
  #endregion

  #region ExcelContextArgs
  /// <summary>
  /// Copies the manager's host handle when it is built, so later changes to HostHandle are not
  /// seen. Dispose resets the copy to zero.
  /// </summary>
  internal class ExcelContextArgs : IDisposable
  {
    private IntPtr hostHandle = System.IntPtr.Zero;

    internal ExcelContextArgs(OBDELIXExcelTaskPanesManager FormsManager)
    {
      Log.AddMessage("ExcelContextArgs");
      hostHandle = FormsManager.HostHandle;
    }

    public IntPtr HostHandle
    {
      get
      {
        return hostHandle;
      }
    }

    void IDisposable.Dispose()
    {
      hostHandle = System.IntPtr.Zero;
    }
  }
  #endregion
  #endregion
}
