// Stand-in for Outlook's ribbon: reads an add-in's ribbon XML, asks its callbacks (by name, as Office does through IDispatch) and draws tabs, groups and buttons.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using Microsoft.Office.Core;

namespace OutlookHost
{
    /// <summary>The ribbon of one add-in; it is the IRibbonUI handed to the add-in's onLoad callback.</summary>
    public class RibbonView : IRibbonUI
    {
        private readonly AddinHost host;

        internal RibbonView(AddinHost host, object addin, string xml)
        {
            this.host = host;
            Addin = addin;
            Xml = XDocument.Parse(xml);
        }

        public object Addin { get; private set; }
        public XDocument Xml { get; private set; }

        internal void Load()
        {
            string onLoad = (string)Xml.Root.Attribute("onLoad");
            if (onLoad != null) Call(onLoad, this);
        }

        public void Invalidate() { host.OnChanged(); }

        /// <summary>
        /// ControlID is ignored, so a change to one control is handled like Invalidate; Office
        /// would only ask that control's get... callbacks again.
        /// </summary>
        public void InvalidateControl(string ControlID) { host.OnChanged(); }

        /// <summary>Calls the add-in's callback of that name.</summary>
        internal object Call(string name, params object[] args)
        {
            // A missing callback throws MissingMethodException here, whereas Office does not raise
            // a callback error into the add-in and only shows it when add-in user interface errors
            // are turned on.
            MethodInfo m = Addin.GetType().GetMethod(name);
            if (m == null) throw new MissingMethodException(Addin.GetType().FullName, name);
            return AddinHost.Invoke(m, Addin, args);
        }

        /// <summary>The attribute's value: given in the XML (e.g. label), or returned by the callback named in get... (e.g. getLabel).</summary>
        private T Get<T>(XElement e, string attribute, IRibbonControl control, T fallback)
        {
            string value = (string)e.Attribute(attribute);
            if (value != null) return (T)Convert.ChangeType(value, typeof(T));
            string callback = (string)e.Attribute("get" + char.ToUpperInvariant(attribute[0]) + attribute.Substring(1));
            if (callback == null) return fallback;
            object result = Call(callback, control);
            return result == null ? fallback : (T)result;
        }

        private static IEnumerable<XElement> Children(XElement e, string name)
        {
            return e.Elements().Where(x => x.Name.LocalName == name);
        }

        /// <summary>Adds the add-in's tabs to the ribbon (a tab with idMso adds its groups to the built-in tab of that name).</summary>
        internal void Render(TabControl ribbon, object context)
        {
            XElement tabs = Xml.Root.Descendants().FirstOrDefault(x => x.Name.LocalName == "tabs");
            if (tabs == null) return;
            foreach (XElement tab in Children(tabs, "tab"))
            {
                string idMso = (string)tab.Attribute("idMso");
                RibbonControl control = new RibbonControl(tab, context);
                TabPage page = ribbon.TabPages.Cast<TabPage>().FirstOrDefault(p => p.Name == control.Id);
                if (!Get(tab, "visible", control, true))
                {
                    if (page != null) ribbon.TabPages.Remove(page);
                    continue;
                }
                if (page == null)
                {
                    page = ExplorerWindow.NewRibbonTab(control.Id, Get(tab, "label", control, control.Id));
                    ribbon.TabPages.Add(page);
                }
                foreach (XElement group in Children(tab, "group"))
                {
                    Control box = RenderGroup(group, context);
                    if (box != null) page.Controls[0].Controls.Add(box);
                }
            }
        }

        /// <summary>A group: its buttons (large ones with the image above the label), its label below and the dialog box launcher beside it.</summary>
        private Control RenderGroup(XElement group, object context)
        {
            RibbonControl control = new RibbonControl(group, context);
            if (!Get(group, "visible", control, true)) return null;
            ToolStrip buttons = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden, CanOverflow = false, ImageScalingSize = new Size(32, 32) };
            // Only button elements in a group are drawn; other kinds of control that Office shows
            // in a group, such as toggleButton, menu or checkBox, are skipped along with their
            // callbacks.
            foreach (XElement button in Children(group, "button"))
            {
                RibbonControl b = new RibbonControl(button, context);
                if (!Get(button, "visible", b, true)) continue;
                bool large = (string)button.Attribute("size") == "large";
                ToolStripButton item = new ToolStripButton(Get(button, "label", b, b.Id))
                {
                    Name = b.Id,
                    Image = Get<Image>(button, "image", b, null),
                    TextImageRelation = large ? TextImageRelation.ImageAboveText : TextImageRelation.ImageBeforeText,
                    ImageScaling = large ? ToolStripItemImageScaling.SizeToFit : ToolStripItemImageScaling.None,
                    ToolTipText = string.Join("\n", new[] { Get<string>(button, "screentip", b, null), Get<string>(button, "supertip", b, null) }.Where(t => !string.IsNullOrEmpty(t)))
                };
                item.Click += Action(button, b);
                buttons.Items.Add(item);
            }
            ToolStrip caption = new ToolStrip { Dock = DockStyle.Bottom, GripStyle = ToolStripGripStyle.Hidden, CanOverflow = false };
            caption.Items.Add(new ToolStripLabel(Get(group, "label", control, "")));
            foreach (XElement launcher in Children(group, "dialogBoxLauncher"))
                foreach (XElement button in Children(launcher, "button"))
                {
                    RibbonControl b = new RibbonControl(button, context);
                    ToolStripButton item = new ToolStripButton("\u2198") { Name = b.Id, Alignment = ToolStripItemAlignment.Right, ToolTipText = "More options" };
                    item.Click += Action(button, b);
                    caption.Items.Add(item);
                }
            Panel box = new Panel { Name = control.Id, Height = 92, Margin = new Padding(2), BorderStyle = BorderStyle.FixedSingle };
            box.Controls.Add(buttons);
            box.Controls.Add(caption);
            box.Width = Math.Max(buttons.PreferredSize.Width, caption.PreferredSize.Width) + 8;
            return box;
        }

        private EventHandler Action(XElement button, RibbonControl control)
        {
            string onAction = (string)button.Attribute("onAction");
            return (s, e) => { if (onAction != null) Call(onAction, control); };
        }

        /// <summary>The control a callback is about: its id (or idMso), the explorer as context, its tag.</summary>
        private class RibbonControl : IRibbonControl
        {
            internal RibbonControl(XElement e, object context)
            {
                Id = (string)e.Attribute("id") ?? (string)e.Attribute("idMso");
                Context = context;
                Tag = (string)e.Attribute("tag");
            }

            public string Id { get; private set; }
            public object Context { get; private set; }
            public string Tag { get; private set; }
        }
    }
}
