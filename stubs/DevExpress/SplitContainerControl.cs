// Stand-in for DevExpress.XtraEditors.SplitContainerControl: two panels with a movable splitter and a collapse button.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public enum SplitPanelVisibility { Both, Panel1, Panel2 }
    public enum SplitCollapsePanel { None, Panel1, Panel2 }
    /// <summary>
    /// Has no Panel2 member, which the DevExpress SplitFixedPanel enumeration also offers.
    /// </summary>
    public enum SplitFixedPanel { Panel1, None }

    public class SplitGroupPanel : Panel { }

    public class SplitGroupPanelCollapsingEventArgs : CancelEventArgs { }

    /// <summary>
    /// Panel1 and Panel2 side by side (Horizontal) or one above the other, split by a bar that the mouse drags.
    /// SplitterPosition is the size of Panel1 and is kept as set, also while a panel is hidden; layout only clamps
    /// it to the room there is. With CollapsePanel set, the bar carries a button that asks to collapse that panel.
    /// </summary>
    public class SplitContainerControl : Control, ISupportInitialize
    {
        private const int BarSize = 6, ButtonLength = 40;
        private SplitPanelVisibility _visibility;
        private bool _horizontal = true;
        private int _position = 100, _dragStart = -1;

        public SplitContainerControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
            Controls.Add(Panel1);
            Controls.Add(Panel2);
        }

        public SplitGroupPanel Panel1 { get; } = new SplitGroupPanel();
        public SplitGroupPanel Panel2 { get; } = new SplitGroupPanel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public SplitCollapsePanel CollapsePanel { get; set; }
        /// <summary>
        /// Only stored: on a resize, layout keeps SplitterPosition as Panel1's size whatever is set
        /// here. In DevExpress, None resizes both panels in proportion and Panel2 keeps Panel2's
        /// size.
        /// </summary>
        public SplitFixedPanel FixedPanel { get; set; }

        public event EventHandler SplitterMoved;
        public event EventHandler<SplitGroupPanelCollapsingEventArgs> SplitGroupPanelCollapsing;

        public bool Horizontal { get { return _horizontal; } set { _horizontal = value; PerformLayout(); Invalidate(); } }
        public SplitPanelVisibility PanelVisibility { get { return _visibility; } set { _visibility = value; Arrange(); PerformLayout(); Invalidate(); } }
        public int SplitterPosition { get { return _position; } set { _position = value; Arrange(); PerformLayout(); Invalidate(); } }

        public override Color BackColor
        {
            get { return Appearance.Options.UseBackColor && !Appearance.BackColor.IsEmpty ? Appearance.BackColor : base.BackColor; }
            set { base.BackColor = value; }
        }

        public void BeginInit() { }
        public void EndInit() { PerformLayout(); }

        private int Length { get { return _horizontal ? ClientSize.Width : ClientSize.Height; } }
        private int Breadth { get { return _horizontal ? ClientSize.Height : ClientSize.Width; } }
        private int BarOffset { get { return Math.Max(0, Math.Min(_position, Length - BarSize)); } }

        private Rectangle Along(int offset, int length, int from, int breadth)
        {
            return _horizontal ? new Rectangle(offset, from, length, breadth) : new Rectangle(from, offset, breadth, length);
        }

        private Rectangle BarRectangle { get { return Along(BarOffset, BarSize, 0, Breadth); } }
        private Rectangle ButtonRectangle { get { return Along(BarOffset, BarSize, (Breadth - ButtonLength) / 2, ButtonLength); } }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            Arrange();
            base.OnLayout(levent);
        }

        /// <summary>The panels follow a new size (as a new position or visibility) at once, also while layout is suspended (as in
        /// InitializeComponent), so that the controls placed in them afterwards are anchored to the panel's real size.</summary>
        protected override void OnSizeChanged(EventArgs e)
        {
            Arrange();
            base.OnSizeChanged(e);
        }

        private void Arrange()
        {
            Panel1.Visible = _visibility != SplitPanelVisibility.Panel2;
            Panel2.Visible = _visibility != SplitPanelVisibility.Panel1;
            if (_visibility == SplitPanelVisibility.Panel1) Panel1.Bounds = ClientRectangle;
            else if (_visibility == SplitPanelVisibility.Panel2) Panel2.Bounds = ClientRectangle;
            else
            {
                int bar = BarOffset;
                Panel1.Bounds = Along(0, bar, 0, Breadth);
                Panel2.Bounds = Along(bar + BarSize, Math.Max(0, Length - bar - BarSize), 0, Breadth);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (_visibility != SplitPanelVisibility.Both) return;
            using (var brush = new SolidBrush(ControlPaint.Dark(BackColor, 0.05f))) e.Graphics.FillRectangle(brush, BarRectangle);
            if (CollapsePanel == SplitCollapsePanel.None) return;
            var r = ButtonRectangle;
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, r);
            bool towardsStart = CollapsePanel == SplitCollapsePanel.Panel1;
            int mid = _horizontal ? r.Top + r.Height / 2 : r.Left + r.Width / 2;
            Point tip = _horizontal ? new Point(towardsStart ? r.Left : r.Right, mid) : new Point(mid, towardsStart ? r.Top : r.Bottom);
            Point a = _horizontal ? new Point(towardsStart ? r.Right : r.Left, mid - 4) : new Point(mid - 4, towardsStart ? r.Bottom : r.Top);
            Point b = _horizontal ? new Point(a.X, mid + 4) : new Point(mid + 4, a.Y);
            e.Graphics.FillPolygon(SystemBrushes.ControlLightLight, new[] { tip, a, b });
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (_visibility != SplitPanelVisibility.Both || e.Button != MouseButtons.Left) return;
            if (CollapsePanel != SplitCollapsePanel.None && ButtonRectangle.Contains(e.Location))
            {
                var args = new SplitGroupPanelCollapsingEventArgs();
                SplitGroupPanelCollapsing?.Invoke(this, args);
                if (!args.Cancel)
                    PanelVisibility = CollapsePanel == SplitCollapsePanel.Panel1 ? SplitPanelVisibility.Panel2 : SplitPanelVisibility.Panel1;
            }
            else if (BarRectangle.Contains(e.Location)) { _dragStart = _position; Capture = true; }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (_dragStart >= 0) SplitterPosition = Math.Max(0, Math.Min((_horizontal ? e.X : e.Y) - BarSize / 2, Length - BarSize));
            else if (_visibility == SplitPanelVisibility.Both && BarRectangle.Contains(e.Location))
                Cursor = _horizontal ? Cursors.VSplit : Cursors.HSplit;
            else Cursor = Cursors.Default;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (_dragStart < 0) return;
            bool moved = _dragStart != _position;
            _dragStart = -1;
            Capture = false;
            if (moved) SplitterMoved?.Invoke(this, EventArgs.Empty);
        }
    }
}
