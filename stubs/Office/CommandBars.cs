// Stand-in for the command bars of office.dll (Microsoft.Office.Core): the bars and buttons an Office window offers, kept as objects the host draws.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;

namespace Microsoft.Office.Core
{
    /// <summary>
    /// Only the button type, while the Office enumeration also has others such as msoControlPopup
    /// and msoControlEdit.
    /// </summary>
    public enum MsoControlType
    {
        msoControlButton = 1
    }

    public enum MsoButtonStyle
    {
        msoButtonAutomatic = 0,
        msoButtonIcon = 1,
        msoButtonCaption = 2,
        msoButtonIconAndCaption = 3
    }

    /// <summary>
    /// The Office enumeration also has msoBarPopup and msoBarMenuBar.
    /// </summary>
    public enum MsoBarPosition
    {
        msoBarLeft = 0,
        msoBarTop = 1,
        msoBarRight = 2,
        msoBarBottom = 3,
        msoBarFloating = 4
    }

    public delegate void _CommandBarsEvents_OnUpdateEventHandler();
    public delegate void _CommandBarButtonEvents_ClickEventHandler(CommandBarButton Ctrl, ref bool CancelDefault);

    /// <summary>The command bars of one window. OnUpdate is raised whenever a bar or a control changes, so the host redraws.</summary>
    public class CommandBars : IEnumerable
    {
        private readonly List<CommandBar> bars = new List<CommandBar>();

        public event _CommandBarsEvents_OnUpdateEventHandler OnUpdate;

        public int Count { get { return bars.Count; } }

        /// <summary>By 1-based position or by name.</summary>
        public CommandBar this[object Index]
        {
            get
            {
                string name = Index as string;
                if (name == null) return bars[Convert.ToInt32(Index) - 1];
                CommandBar bar = bars.Find(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase));
                if (bar == null) throw new ArgumentException("No command bar named " + name);
                return bar;
            }
        }

        /// <summary>
        /// MenuBar and Temporary are never read here. In Office, a true MenuBar makes the new bar
        /// replace the active menu bar, and a true Temporary deletes the bar when its container
        /// closes.
        /// </summary>
        public CommandBar Add(object Name = null, object Position = null, object MenuBar = null, object Temporary = null)
        {
            CommandBar bar = new CommandBar(this, Given(Name) ? Name.ToString() : "Custom " + (bars.Count + 1),
                Given(Position) ? (MsoBarPosition)Convert.ToInt32(Position) : MsoBarPosition.msoBarFloating);
            bars.Add(bar);
            RaiseUpdate();
            return bar;
        }

        /// <summary>The first control of any bar that fits every criterion given.</summary>
        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null)
        {
            foreach (CommandBar bar in bars)
            {
                CommandBarControl c = bar.FindControl(Type, Id, Tag, Visible);
                if (c != null) return c;
            }
            return null;
        }

        public IEnumerator GetEnumerator() { return bars.GetEnumerator(); }

        internal void Remove(CommandBar bar) { bars.Remove(bar); RaiseUpdate(); }

        internal void RaiseUpdate()
        {
            _CommandBarsEvents_OnUpdateEventHandler h = OnUpdate;
            if (h != null) h();
        }

        internal static bool Given(object o) { return o != null && !(o is Missing); }
    }

    public class CommandBar
    {
        private readonly CommandBars owner;
        private bool visible;

        internal CommandBar(CommandBars owner, string name, MsoBarPosition position)
        {
            this.owner = owner;
            Name = name;
            Position = position;
            Controls = new CommandBarControls(this);
        }

        public string Name { get; private set; }
        public MsoBarPosition Position { get; set; }
        public CommandBarControls Controls { get; private set; }
        public bool Visible { get { return visible; } set { visible = value; Changed(); } }

        /// <summary>
        /// Recursive is never read, so only this bar's own controls are searched. In Office, a true
        /// Recursive also searches the controls inside pop-ups.
        /// </summary>
        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null, object Recursive = null)
        {
            foreach (CommandBarControl c in Controls)
            {
                if (CommandBars.Given(Type) && (int)c.Type != Convert.ToInt32(Type)) continue;
                if (CommandBars.Given(Id) && c.Id != Convert.ToInt32(Id)) continue;
                if (CommandBars.Given(Tag) && c.Tag != Tag.ToString()) continue;
                if (CommandBars.Given(Visible) && Convert.ToBoolean(Visible) && !c.Visible) continue;
                return c;
            }
            return null;
        }

        public void Delete() { owner.Remove(this); }

        internal void Changed() { owner.RaiseUpdate(); }
    }

    public class CommandBarControls : IEnumerable
    {
        private readonly CommandBar parent;
        private readonly List<CommandBarControl> controls = new List<CommandBarControl>();

        internal CommandBarControls(CommandBar parent) { this.parent = parent; }

        public int Count { get { return controls.Count; } }

        /// <summary>By 1-based position or by caption.</summary>
        public CommandBarControl this[object Index]
        {
            get
            {
                string caption = Index as string;
                if (caption == null) return controls[Convert.ToInt32(Index) - 1];
                return controls.Find(c => c.Caption == caption);
            }
        }

        /// <summary>Adds a button (the only control type the hosts here draw); Before is the 1-based position to insert at.</summary>
        public CommandBarControl Add(object Type = null, object Id = null, object Parameter = null, object Before = null, object Temporary = null)
        {
            if (CommandBars.Given(Type) && Convert.ToInt32(Type) != (int)MsoControlType.msoControlButton)
                throw new ArgumentException("Only buttons (msoControlButton) can be added.");
            CommandBarButton button = new CommandBarButton(parent, CommandBars.Given(Id) ? Convert.ToInt32(Id) : 1);
            int at = CommandBars.Given(Before) ? Math.Min(Convert.ToInt32(Before) - 1, controls.Count) : controls.Count;
            controls.Insert(at, button);
            parent.Changed();
            return button;
        }

        public IEnumerator GetEnumerator() { return controls.GetEnumerator(); }

        internal void Remove(CommandBarControl c) { controls.Remove(c); parent.Changed(); }
    }

    public abstract class CommandBarControl
    {
        private string caption, tag, tooltip;
        private bool visible = true;

        internal CommandBarControl(CommandBar parent, int id)
        {
            Parent = parent;
            Id = id;
        }

        public CommandBar Parent { get; private set; }
        public int Id { get; private set; }
        public abstract MsoControlType Type { get; }
        public string Caption { get { return caption; } set { caption = value; Parent.Changed(); } }
        public string Tag { get { return tag; } set { tag = value; Parent.Changed(); } }
        public string TooltipText { get { return tooltip; } set { tooltip = value; Parent.Changed(); } }
        public bool Visible { get { return visible; } set { visible = value; Parent.Changed(); } }

        /// <summary>Does what a click on the control does.</summary>
        public abstract void Execute();

        public void Delete() { Parent.Controls.Remove(this); }
    }

    public class CommandBarButton : CommandBarControl
    {
        private MsoButtonStyle style;
        private int faceId;
        private Image picture, mask;

        internal CommandBarButton(CommandBar parent, int id) : base(parent, id) { }

        public event _CommandBarButtonEvents_ClickEventHandler Click;

        public override MsoControlType Type { get { return MsoControlType.msoControlButton; } }
        public MsoButtonStyle Style { get { return style; } set { style = value; Parent.Changed(); } }
        public int FaceId { get { return faceId; } set { faceId = value; Parent.Changed(); } }
        /// <summary>The button's image; Mask marks its transparent pixels (white = transparent).</summary>
        public Image Picture { get { return picture; } set { picture = value; Parent.Changed(); } }
        public Image Mask { get { return mask; } set { mask = value; Parent.Changed(); } }

        /// <summary>Raises Click, as a click on the button does (the host calls this when the user clicks).</summary>
        public override void Execute()
        {
            bool cancelDefault = false;
            _CommandBarButtonEvents_ClickEventHandler h = Click;
            // Whatever the handlers set in cancelDefault is not looked at afterwards, so no
            // built-in action follows here. Office runs a built-in control's own action after
            // Click unless a handler sets CancelDefault.
            if (h != null) h(this, ref cancelDefault);
        }
    }
}
