using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Office = Microsoft.Office.Core;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace ObroVik.MSO
{
  /// <summary>The item types of the folders whose explorer shows a command bar; bit n stands for Outlook's OlItemType n.</summary>
  [Flags]
  public enum OBDELIXOlExplorerItemTypes
  {
    obdelixOlMailItem = 1,
    obdelixOlAppointmentItem = 2,
    obdelixOlContactItem = 4,
    obdelixOlTaskItem = 8,
    obdelixOlJournalItem = 16,
    obdelixOlNoteItem = 32,
    obdelixOlPostItem = 64
  }

  /// <summary>Office's button styles (MsoButtonStyle), with its numbers.</summary>
  public enum OBDELIXMsoButtonStyle
  {
    obdelixMsoButtonAutomatic = 0,
    obdelixMsoButtonIcon = 1,
    obdelixMsoButtonCaption = 2,
    obdelixMsoButtonIconAndCaption = 3
  }

  public delegate void OBDELIXClick_EventHandler(object sender);

  /// <summary>
  /// A command bar of the host's explorer. While the module is connected to a host with command
  /// bars (or with a ribbon, when UseForRibbon is set) the bar and its buttons exist in the
  /// explorer; it is shown while Visible is set and the current folder holds one of ItemTypes.
  /// </summary>
  public class OBDELIXOlExplorerCommandBar : Component, IOBDELIXHostComponent
  {
    private OBDELIXAddinModule module;
    private Outlook.Explorer explorer;
    private Office.CommandBar bar;
    private bool visible = true;
    private bool useForRibbon = true;

    public OBDELIXOlExplorerCommandBar()
    {
      Controls = new List<OBDELIXCommandBarButton>();
      ItemTypes = OBDELIXOlExplorerItemTypes.obdelixOlMailItem;
    }

    public OBDELIXOlExplorerCommandBar(IContainer container) : this()
    {
      container.Add(this);
    }

    public string CommandBarName { get; set; }
    public string CommandBarTag { get; set; }
    public List<OBDELIXCommandBarButton> Controls { get; private set; }
    public OBDELIXOlExplorerItemTypes ItemTypes { get; set; }
    public bool Temporary { get; set; }
    public int UpdateCounter { get; set; }

    public bool Visible
    {
      get { return visible; }
      set { visible = value; Sync(); }
    }

    /// <summary>Whether the bar is built in a host that has a ribbon (there it shows on the Add-Ins tab).</summary>
    public bool UseForRibbon
    {
      get { return useForRibbon; }
      set { useForRibbon = value; Sync(); }
    }

    void IOBDELIXHostComponent.Connect(OBDELIXAddinModule module)
    {
      this.module = module;
      explorer = module.Explorer;
      explorer.FolderSwitch += Sync;
      Sync();
    }

    void IOBDELIXHostComponent.Disconnect()
    {
      Uninstall();
    }

    /// <summary>Deletes the bar from the host and lets go of the host.</summary>
    internal void Uninstall()
    {
      if (explorer != null) explorer.FolderSwitch -= Sync;
      explorer = null;
      module = null;
      Sync();
    }

    /// <summary>Builds, shows, hides or deletes the bar in the host as the settings ask.</summary>
    private void Sync()
    {
      bool wanted = module != null && (useForRibbon || !module.HostHasRibbon);
      if (wanted && bar == null)
      {
        bar = explorer.CommandBars.Add(CommandBarName, Office.MsoBarPosition.msoBarTop, false, Temporary);
        foreach (OBDELIXCommandBarButton button in Controls)
          button.Install(bar);
      }
      else if (!wanted && bar != null)
      {
        foreach (OBDELIXCommandBarButton button in Controls)
          button.Install(null);
        bar.Delete();
        bar = null;
      }
      if (bar != null)
      {
        int itemType = 1 << (int)explorer.CurrentFolder.DefaultItemType;
        bool show = visible && ((int)ItemTypes & itemType) != 0;
        if (bar.Visible != show) bar.Visible = show;
      }
    }
  }

  /// <summary>A button of an OBDELIXOlExplorerCommandBar; what is set on it takes effect on the host's button at once.</summary>
  public class OBDELIXCommandBarButton : Component
  {
    private Office.CommandBarButton button;
    private string caption, controlTag, tooltipText;
    private int image = -1;
    private ImageList imageList;
    private Color imageTransparentColor = Color.Transparent;
    private OBDELIXMsoButtonStyle style;
    private bool visible = true;

    public OBDELIXCommandBarButton()
    {
    }

    public OBDELIXCommandBarButton(IContainer container) : this()
    {
      container.Add(this);
    }

    public event OBDELIXClick_EventHandler Click;

    public string Caption { get { return caption; } set { caption = value; Apply(); } }
    /// <summary>The tag of the host's control (Office finds controls by it).</summary>
    public string ControlTag { get { return controlTag; } set { controlTag = value; Apply(); } }
    public string Tag { get; set; }
    public string TooltipText { get { return tooltipText; } set { tooltipText = value; Apply(); } }
    /// <summary>The index of the button's image in ImageList.</summary>
    public int Image { get { return image; } set { image = value; ApplyImage(); } }
    public ImageList ImageList { get { return imageList; } set { imageList = value; ApplyImage(); } }
    public Color ImageTransparentColor { get { return imageTransparentColor; } set { imageTransparentColor = value; ApplyImage(); } }
    public OBDELIXMsoButtonStyle Style { get { return style; } set { style = value; Apply(); } }
    public bool Temporary { get; set; }
    public int UpdateCounter { get; set; }
    public bool Visible { get { return visible; } set { visible = value; Apply(); } }

    /// <summary>Creates the host's button on bar, or forgets it (bar null).</summary>
    internal void Install(Office.CommandBar bar)
    {
      if (button != null) button.Click -= HostClick;
      button = null;
      if (bar == null) return;
      button = (Office.CommandBarButton)bar.Controls.Add(Office.MsoControlType.msoControlButton, 1, null, null, Temporary);
      button.Click += HostClick;
      Apply();
      ApplyImage();
    }

    /// <summary>Hands what changed on to the host's button (each change there makes the host redraw).</summary>
    private void Apply()
    {
      if (button == null) return;
      if (button.Caption != caption) button.Caption = caption;
      if (button.Tag != controlTag) button.Tag = controlTag;
      if (button.TooltipText != (tooltipText ?? caption)) button.TooltipText = tooltipText ?? caption;
      if (button.Style != (Office.MsoButtonStyle)style) button.Style = (Office.MsoButtonStyle)style;
      if (button.Visible != visible) button.Visible = visible;
    }

    private void ApplyImage()
    {
      if (button == null) return;
      Bitmap picture = OBDELIXAddinModule.ImageOf(imageList, image, Color.Empty);
      button.Picture = picture;
      button.Mask = picture != null ? Mask(picture) : null;
    }

    /// <summary>Office's mask of a picture: white where the picture is transparent (its transparent colour), black elsewhere.</summary>
    private Bitmap Mask(Bitmap picture)
    {
      Bitmap mask = new Bitmap(picture.Width, picture.Height);
      for (int y = 0; y < picture.Height; y++)
        for (int x = 0; x < picture.Width; x++)
        {
          Color c = picture.GetPixel(x, y);
          bool clear = c.A == 0 || (c.ToArgb() & 0xFFFFFF) == (imageTransparentColor.ToArgb() & 0xFFFFFF) && imageTransparentColor.A != 0;
          mask.SetPixel(x, y, clear ? Color.White : Color.Black);
        }
      return mask;
    }

    private void HostClick(Office.CommandBarButton Ctrl, ref bool CancelDefault)
    {
      OBDELIXClick_EventHandler h = Click;
      if (h != null) h(this);
    }
  }
}
