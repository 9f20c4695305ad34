using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Office = Microsoft.Office.Core;

namespace ObroVik.MSO
{
  /// <summary>The host ribbons a control appears on.</summary>
  public enum OBDELIXRibbons
  {
    msrOutlookExplorer = 1
  }

  public enum OBDELIXRibbonXControlSize
  {
    Regular = 0,
    Large = 1
  }

  /// <summary>The ribbon control whose callback runs (handed to OnClick and OnAction).</summary>
  public interface IRibbonControl
  {
    string Id { get; }
    object Context { get; }
    string Tag { get; }
  }

  /// <summary>The host's ribbon control, as the module's events hand it on.</summary>
  internal class OBDELIXRibbonControl : IRibbonControl
  {
    private readonly Office.IRibbonControl control;

    internal OBDELIXRibbonControl(Office.IRibbonControl control)
    {
      this.control = control;
    }

    public string Id { get { return control.Id; } }
    public object Context { get { return control.Context; } }
    public string Tag { get { return control.Tag; } }
  }

  public delegate void OBDELIXRibbonOnAction_EventHandler(object sender, IRibbonControl control, bool pressed);

  /// <summary>
  /// A control of the module's ribbon. It is written into the ribbon XML by its Id; the host
  /// asks the module's callbacks for its label, image, tips and visibility, and Invalidate makes
  /// the host ask again.
  /// </summary>
  public abstract class OBDELIXRibbonControlBase : Component, IOBDELIXHostComponent
  {
    private OBDELIXAddinModule module;

    protected OBDELIXRibbonControlBase()
    {
      Controls = new List<OBDELIXRibbonControlBase>();
      Visible = true;
    }

    public string Id { get; set; }
    public string Caption { get; set; }
    public bool Visible { get; set; }
    public OBDELIXRibbons Ribbons { get; set; }
    public Color ImageTransparentColor { get; set; }
    /// <summary>The controls inside (a tab's groups, a group's buttons and dialog box launcher).</summary>
    public List<OBDELIXRibbonControlBase> Controls { get; private set; }

    internal string RibbonID
    {
      get { return Ribbons == OBDELIXRibbons.msrOutlookExplorer ? "Microsoft.Outlook.Explorer" : null; }
    }

    /// <summary>Makes the host ask the callbacks for this control (and those inside) again.</summary>
    public void Invalidate()
    {
      if (module != null) module.InvalidateRibbon(this is OBDELIXRibbonTab ? null : Id);
    }

    void IOBDELIXHostComponent.Connect(OBDELIXAddinModule module)
    {
      this.module = module;
    }

    void IOBDELIXHostComponent.Disconnect()
    {
      module = null;
    }

    internal abstract XElement ToXml(XNamespace ns);

    internal virtual void DoAction(IRibbonControl control, bool pressed)
    {
    }

    protected XElement Element(XNamespace ns, string name, params object[] content)
    {
      return new XElement(ns + name, new XAttribute("id", Id), content);
    }

    protected static readonly object[] LabelAndVisible =
    {
      new XAttribute("getLabel", "OBDELIXRibbon_GetLabel"),
      new XAttribute("getVisible", "OBDELIXRibbon_GetVisible")
    };
  }

  /// <summary>A tab of the ribbon; with IdMso it is the host's built-in tab of that id (e.g. "TabMail") and adds its groups there.</summary>
  public class OBDELIXRibbonTab : OBDELIXRibbonControlBase
  {
    public OBDELIXRibbonTab()
    {
    }

    public OBDELIXRibbonTab(IContainer container) : this()
    {
      container.Add(this);
    }

    public string IdMso { get; set; }

    internal override XElement ToXml(XNamespace ns)
    {
      XElement tab = string.IsNullOrEmpty(IdMso)
        ? Element(ns, "tab", LabelAndVisible)
        : new XElement(ns + "tab", new XAttribute("idMso", IdMso), new XAttribute("getVisible", "OBDELIXRibbon_GetVisible"));
      tab.Add(Controls.Select(c => c.ToXml(ns)));
      return tab;
    }
  }

  public class OBDELIXRibbonGroup : OBDELIXRibbonControlBase
  {
    public OBDELIXRibbonGroup()
    {
    }

    public OBDELIXRibbonGroup(IContainer container) : this()
    {
      container.Add(this);
    }

    /// <summary>The buttons, then the dialog box launcher (the ribbon wants it last).</summary>
    internal override XElement ToXml(XNamespace ns)
    {
      return Element(ns, "group", LabelAndVisible,
        Controls.OrderBy(c => c is OBDELIXRibbonDialogBoxLauncher).Select(c => c.ToXml(ns)));
    }
  }

  public class OBDELIXRibbonButton : OBDELIXRibbonControlBase
  {
    public OBDELIXRibbonButton()
    {
      Image = -1;
    }

    public OBDELIXRibbonButton(IContainer container) : this()
    {
      container.Add(this);
    }

    public event OBDELIXRibbonOnAction_EventHandler OnClick;

    /// <summary>The index of the button's image in ImageList.</summary>
    public int Image { get; set; }
    public ImageList ImageList { get; set; }
    public OBDELIXRibbonXControlSize Size { get; set; }
    public string ScreenTip { get; set; }
    public string SuperTip { get; set; }

    internal override XElement ToXml(XNamespace ns)
    {
      return Element(ns, "button", LabelAndVisible,
        new XAttribute("size", Size == OBDELIXRibbonXControlSize.Large ? "large" : "normal"),
        new XAttribute("getImage", "OBDELIXRibbon_GetImage"),
        new XAttribute("getScreentip", "OBDELIXRibbon_GetScreentip"),
        new XAttribute("getSupertip", "OBDELIXRibbon_GetSupertip"),
        new XAttribute("onAction", "OBDELIXRibbon_OnAction"));
    }

    internal override void DoAction(IRibbonControl control, bool pressed)
    {
      OBDELIXRibbonOnAction_EventHandler h = OnClick;
      if (h != null) h(this, control, pressed);
    }
  }

  /// <summary>The small button in the corner of a group.</summary>
  public class OBDELIXRibbonDialogBoxLauncher : OBDELIXRibbonControlBase
  {
    public OBDELIXRibbonDialogBoxLauncher()
    {
    }

    public OBDELIXRibbonDialogBoxLauncher(IContainer container) : this()
    {
      container.Add(this);
    }

    public event OBDELIXRibbonOnAction_EventHandler OnAction;

    internal override XElement ToXml(XNamespace ns)
    {
      return new XElement(ns + "dialogBoxLauncher", Element(ns, "button", new XAttribute("onAction", "OBDELIXRibbon_OnAction")));
    }

    internal override void DoAction(IRibbonControl control, bool pressed)
    {
      OBDELIXRibbonOnAction_EventHandler h = OnAction;
      if (h != null) h(this, control, pressed);
    }
  }
}
