using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using System.Xml.Linq;
using Extensibility;
using Microsoft.Win32;
using Office = Microsoft.Office.Core;
using Outlook = Microsoft.Office.Interop.Outlook;

using ObroVik.XL;

namespace ObroVik.MSO
{
  [Flags]
  public enum OBDELIXOfficeHostApp
  {
    ohaOutlook = 1
  }

  /// <summary>
  /// A component of the module that takes part in the connection to the host: the module hands
  /// itself on at OnConnection and takes it back at OnDisconnection.
  /// </summary>
  internal interface IOBDELIXHostComponent
  {
    void Connect(OBDELIXAddinModule module);
    void Disconnect();
  }

  /// <summary>
  /// The add-in module: the COM add-in the host creates by its ProgId and connects through
  /// IDTExtensibility2. It builds the command bars of its components in the host's explorer, gives
  /// the host its ribbon XML and answers the ribbon's callbacks, relays the host's events to its
  /// components and raises its own events on every sink advised on its connection point
  /// (IOBDELIXAddinModuleEvents), which the forms managers use.
  /// </summary>
  [ComVisible(true)]
  public class OBDELIXAddinModule : Component, IDTExtensibility2, Office.IRibbonExtensibility, IConnectionPointContainer, IConnectionPoint
  {
    private const string AddinsKey = @"Software\Microsoft\Office\Outlook\Addins\";

    private readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
    private int nextCookie = 1;
    private Office.IRibbonUI ribbonUI;

    public OBDELIXAddinModule()
    {
      CurrentInstance = this;
    }

    #region Properties
    /// <summary>The module created last: the one the host runs.</summary>
    public static OBDELIXAddinModule CurrentInstance { get; private set; }

    /// <summary>The host's Application object while connected, else null.</summary>
    public object HostApplication { get; private set; }

    /// <summary>1 while the module runs in its host (the forms managers read it late-bound).</summary>
    public int HostType
    {
      get { return HostApplication != null ? 1 : 0; }
    }

    public string AddinName { get; set; }
    public string PageTitle { get; set; }
    /// <summary>The ProgId of the options page (an OBDELIXOlPropertyPage) the host shows in its Options dialog.</summary>
    public string PageType { get; set; }
    public bool RegisterForAllUsers { get; set; }
    public OBDELIXOfficeHostApp SupportedApps { get; set; }

    /// <summary>True when the host draws a ribbon (Office 2010 and later), false when it has command bars only.</summary>
    internal bool HostHasRibbon
    {
      get
      {
        string version = ((Outlook._Application)HostApplication).Version;
        return int.Parse(version.Split('.')[0]) >= 14;
      }
    }

    internal Outlook.Explorer Explorer
    {
      get { return ((Outlook._Application)HostApplication).ActiveExplorer(); }
    }
    #endregion

    public event EventHandler AddinStartupComplete;

    /// <summary>The container that holds the module's components (the designer's "components").</summary>
    public virtual IContainer GetContainer()
    {
      return null;
    }

    /// <summary>Removes the module's controls (its command bars) from the host.</summary>
    public virtual void UninstallControls()
    {
      foreach (OBDELIXOlExplorerCommandBar bar in Components<OBDELIXOlExplorerCommandBar>())
        bar.Uninstall();
    }

    private IEnumerable<T> Components<T>()
    {
      IContainer container = GetContainer();
      if (container == null) return new T[0];
      return container.Components.OfType<T>().ToArray();
    }

    #region IDTExtensibility2
    public void OnConnection(object Application, ext_ConnectMode ConnectMode, object AddInInst, ref Array custom)
    {
      CurrentInstance = this;
      HostApplication = Application;
      Outlook.Application outlook = Application as Outlook.Application;
      if (outlook != null) outlook.OptionsPagesAdd += AddOptionsPage;
      foreach (IOBDELIXHostComponent c in Components<IOBDELIXHostComponent>())
        c.Connect(this);
      Fire(sink => sink.AddinInitialize(this, EventArgs.Empty));
    }

    public void OnStartupComplete(ref Array custom)
    {
      EventHandler h = AddinStartupComplete;
      if (h != null) h(this, EventArgs.Empty);
      Fire(sink => sink.AddinStartupComplete(this, EventArgs.Empty));
    }

    public void OnBeginShutdown(ref Array custom)
    {
      Fire(sink => sink.AddinBeginShutdown(this, EventArgs.Empty));
    }

    public void OnDisconnection(ext_DisconnectMode RemoveMode, ref Array custom)
    {
      if (HostApplication == null) return;
      UninstallControls();
      foreach (IOBDELIXHostComponent c in Components<IOBDELIXHostComponent>())
        c.Disconnect();
      Outlook.Application outlook = HostApplication as Outlook.Application;
      if (outlook != null) outlook.OptionsPagesAdd -= AddOptionsPage;
      Fire(sink => sink.AddinFinalize(this, EventArgs.Empty));
      ribbonUI = null;
      HostApplication = null;
    }

    public void OnAddInsUpdate(ref Array custom)
    {
    }

    private void AddOptionsPage(Outlook.PropertyPages Pages)
    {
      if (!string.IsNullOrEmpty(PageType))
        Pages.Add(PageType, PageTitle);
    }
    #endregion

    #region Ribbon
    private const string CustomUINamespace = "http://schemas.microsoft.com/office/2009/07/customui";

    /// <summary>
    /// The ribbon XML of the module's tabs for the host's ribbon RibbonID; every label, image, tip
    /// and visibility is asked for through the callbacks below, so Invalidate shows changes.
    /// </summary>
    public string GetCustomUI(string RibbonID)
    {
      XNamespace ns = CustomUINamespace;
      XElement tabs = new XElement(ns + "tabs");
      foreach (OBDELIXRibbonTab tab in Components<OBDELIXRibbonTab>())
        if (tab.RibbonID == RibbonID)
          tabs.Add(tab.ToXml(ns));
      if (!tabs.HasElements) return null;
      return new XElement(ns + "customUI", new XAttribute("onLoad", "OBDELIXRibbon_OnLoad"),
        new XElement(ns + "ribbon", tabs)).ToString();
    }

    /// <summary>Asks the host to query the callbacks again (the whole ribbon, or one control).</summary>
    internal void InvalidateRibbon(string controlId)
    {
      if (ribbonUI == null) return;
      if (controlId == null) ribbonUI.Invalidate();
      else ribbonUI.InvalidateControl(controlId);
    }

    private OBDELIXRibbonControlBase RibbonControl(Office.IRibbonControl control)
    {
      foreach (OBDELIXRibbonControlBase c in Components<OBDELIXRibbonControlBase>())
      {
        OBDELIXRibbonTab tab = c as OBDELIXRibbonTab;
        if (c.Id == control.Id || tab != null && !string.IsNullOrEmpty(tab.IdMso) && tab.IdMso == control.Id) return c;
      }
      return null;
    }

    public void OBDELIXRibbon_OnLoad(Office.IRibbonUI ribbon)
    {
      ribbonUI = ribbon;
    }

    public void OBDELIXRibbon_OnAction(Office.IRibbonControl control)
    {
      OBDELIXRibbonControlBase c = RibbonControl(control);
      if (c != null) c.DoAction(new OBDELIXRibbonControl(control), false);
    }

    public bool OBDELIXRibbon_GetVisible(Office.IRibbonControl control)
    {
      OBDELIXRibbonControlBase c = RibbonControl(control);
      return c != null && c.Visible;
    }

    public string OBDELIXRibbon_GetLabel(Office.IRibbonControl control)
    {
      OBDELIXRibbonControlBase c = RibbonControl(control);
      return c != null ? c.Caption : null;
    }

    public string OBDELIXRibbon_GetScreentip(Office.IRibbonControl control)
    {
      OBDELIXRibbonButton c = RibbonControl(control) as OBDELIXRibbonButton;
      return c != null ? c.ScreenTip : null;
    }

    public string OBDELIXRibbon_GetSupertip(Office.IRibbonControl control)
    {
      OBDELIXRibbonButton c = RibbonControl(control) as OBDELIXRibbonButton;
      return c != null ? c.SuperTip : null;
    }

    public Image OBDELIXRibbon_GetImage(Office.IRibbonControl control)
    {
      OBDELIXRibbonButton c = RibbonControl(control) as OBDELIXRibbonButton;
      return c != null ? ImageOf(c.ImageList, c.Image, c.ImageTransparentColor) : null;
    }

    /// <summary>A copy of the image at index in the list, the transparent colour made transparent; null without one.</summary>
    internal static Bitmap ImageOf(ImageList list, int index, Color transparent)
    {
      if (list == null || index < 0 || index >= list.Images.Count) return null;
      Bitmap image = new Bitmap(list.Images[index]);
      if (transparent.A != 0) image.MakeTransparent(transparent);
      return image;
    }
    #endregion

    #region Connection point of IOBDELIXAddinModuleEvents
    private void Fire(Action<IOBDELIXAddinModuleEvents> raise)
    {
      foreach (object sink in sinks.Values.ToArray())
        raise((IOBDELIXAddinModuleEvents)sink);
    }

    void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
    {
      ppCP = riid == typeof(IOBDELIXAddinModuleEvents).GUID ? this : null;
    }

    void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
    {
      throw new NotSupportedException();
    }

    void IConnectionPoint.Advise(object pUnkSink, out int pdwCookie)
    {
      pdwCookie = nextCookie++;
      sinks.Add(pdwCookie, pUnkSink);
    }

    void IConnectionPoint.Unadvise(int dwCookie)
    {
      sinks.Remove(dwCookie);
    }

    void IConnectionPoint.GetConnectionInterface(out Guid pIID)
    {
      pIID = typeof(IOBDELIXAddinModuleEvents).GUID;
    }

    void IConnectionPoint.GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
    {
      ppCPC = this;
    }

    void IConnectionPoint.EnumConnections(out IEnumConnections ppEnum)
    {
      throw new NotSupportedException();
    }
    #endregion

    #region Registration
    /// <summary>
    /// Registers the add-in of type t with Outlook (called from its ComRegisterFunction, after the
    /// COM keys exist): Software\Microsoft\Office\Outlook\Addins\&lt;ProgId&gt; with LoadBehavior 3
    /// (load at startup) and FriendlyName, under HKLM when the module registers for all users, else
    /// under HKCU.
    /// </summary>
    public static void OBDELIXRegister(Type t)
    {
      WithInstance(t, module =>
      {
        if ((module.SupportedApps & OBDELIXOfficeHostApp.ohaOutlook) == 0) return;
        using (RegistryKey key = Hive(module).CreateSubKey(AddinsKey + ProgIdOf(t)))
        {
          key.SetValue("LoadBehavior", 3, RegistryValueKind.DWord);
          key.SetValue("FriendlyName", module.AddinName ?? t.Name);
          key.SetValue("Description", module.AddinName ?? t.Name);
        }
      });
    }

    /// <summary>Removes what OBDELIXRegister wrote.</summary>
    public static void OBDELIXUnregister(Type t)
    {
      WithInstance(t, module => Hive(module).DeleteSubKeyTree(AddinsKey + ProgIdOf(t), false));
    }

    /// <summary>Runs use on a new instance of t (its designer settings), leaving CurrentInstance as it was.</summary>
    private static void WithInstance(Type t, Action<OBDELIXAddinModule> use)
    {
      OBDELIXAddinModule running = CurrentInstance;
      try
      {
        using (OBDELIXAddinModule module = (OBDELIXAddinModule)Activator.CreateInstance(t))
          use(module);
      }
      finally
      {
        CurrentInstance = running;
      }
    }

    private static RegistryKey Hive(OBDELIXAddinModule module)
    {
      return module.RegisterForAllUsers ? Registry.LocalMachine : Registry.CurrentUser;
    }

    private static string ProgIdOf(Type t)
    {
      ProgIdAttribute a = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute));
      return a != null ? a.Value : t.FullName;
    }
    #endregion

    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        IContainer container = GetContainer();
        if (container != null) container.Dispose();
      }
      base.Dispose(disposing);
    }
  }
}
