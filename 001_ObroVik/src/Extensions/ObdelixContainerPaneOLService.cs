/*
 * A container pane whose frame and header grow by one pixel for an inspector control whose
 * fItemType is not 13. The frame is normally drawn one pixel taller than the given rectangle.
 */
using System.Drawing;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
    internal class ObdelixContainerPaneOLService : ObdelixContainerPane
    {
        public ObdelixContainerPaneOLService(ObdelixContainer owner)
            : base(owner)
        {
        }

        #region Drawing

        internal override void DrawPaneFrame(System.Drawing.Graphics dc, System.Drawing.Rectangle rect, int width, DrawMode mode)
        {

            Rectangle r = new System.Drawing.Rectangle(rect.Location, rect.Size);
            r.Height += 1;
            // In client layout such an inspector drops that extra pixel, keeping the original
            // height; simple mode then draws a raised border on all four sides, themed mode a flat
            // one.
            if (ObdelixControl.IsClientLayout && ObdelixControl.IsInspector() && ObdelixControl.fItemType != 13)
                r.Height -= 1;
            switch (mode)
            {
                case DrawMode.drwSimple:
                    DrawFrame3D(dc, r, width, Border3DStyle.RaisedInner, Border3DSide.Left | Border3DSide.Top | Border3DSide.Right | Border3DSide.Bottom);
                    break;
                case DrawMode.drwThemed:
                    DrawFrame(dc, r, width, fWndColor.Border);
                    break;
            }
        }

        #endregion

        #region Properties

        public override int HeaderHeight
        {
            get
            {
                int tvalue = base.HeaderHeight;

                // A null control leaves the base height unchanged. The setter passes straight to
                // the base, so reading after a write can return one more than the value written.
                if (ObdelixControl != null)
                    if (ObdelixControl.IsInspector() && ObdelixControl.fItemType != 13)
                        tvalue++;

                return tvalue;

            }
            set
            {
                base.HeaderHeight = value;
            }
        }

        #endregion
    }
}
