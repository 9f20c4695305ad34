/*
 * A container pane variant whose layout and drawing depend on the application version given to
 * Initialize. Version 106 shows a border with the default preset. Version 107 switches to the XP
 * preset with a 23-pixel header, fixed button sizes and its own button frames. The size properties
 * and button-frame drawing below check fAppVersion and fall back to the base pane for any other
 * version, so Initialize must run before they give version-specific results. DPI scaling is damped
 * against the plain 96-DPI ratio, and in themed mode the pane frame is drawn on one side only,
 * chosen by the control's layout.
 */
using System;

namespace ObroVik.Extensions
{
    internal class ObdelixContainerPaneOE : ObdelixContainerPane
    {
        public ObdelixContainerPaneOE(ObdelixContainer owner)
            : base(owner)
        {

        }

        #region Properties

        /// <summary>
        /// Reports a fixed Z-order position of 1 instead of the base value.
        /// </summary>
        internal override System.IntPtr PositionInZOrder
        {
            get
            {
                return (System.IntPtr)1;
            }
        }

        #endregion

        #region Methods

        internal override void Initialize(int AppVersion, int ItemType, nint AHostHandle)
        {
            // Base initialization runs first, so the options, preset and header height set below
            // override what it assigned; versions other than 106 and 107 keep the base settings.
            base.Initialize(AppVersion, ItemType, AHostHandle);
            switch (AppVersion)
            {
                case 106:
                    Options = ObdelixTaskPaneOption.toShowBorder;
                    Preset = ObdelixTaskPanePreset.tpsDefault;
                    break;
                case 107:
                    Options = ObdelixTaskPaneOption.toNone;
                    Preset = ObdelixTaskPanePreset.tpsXP;
                    HeaderHeight = 23;
                    break;
            }

        }

        /// <summary>
        /// Scales less than the raw DPI ratio. At 144 DPI the ratio 1.5 becomes 1.5 × 0.93 = 1.395,
        /// or 1.5 × 0.89 = 1.335 for version 107. At 72 DPI the ratio 0.75 becomes 0.75 / 0.85 ≈
        /// 0.882, so panes shrink less on low-DPI screens.
        /// </summary>
        internal override double GetDPIratio()
        {
            double b = 0.93;
            double c = 0.85;
            double tvalue = 1;
            // Exactly 96 DPI returns 1 without applying either factor.
            if (this.PixelsPerInch == 96)
                return tvalue;

            if (fAppVersion == 107)
            {
                b = 0.89;
            }

            tvalue = (double)this.PixelsPerInch / 96;
            if (tvalue < 1)
                tvalue = tvalue / c;
            else tvalue = tvalue * b;

            return tvalue;
        }

        internal override int TaskButtonHeight
        {
            get
            {
                // Button height follows HeaderHeight, which Initialize sets to 23 for this
                // version, so a later change to the header height also changes the buttons.
                if (fAppVersion == 107)
                    return HeaderHeight;
                return base.TaskButtonHeight;
            }
        }

        internal override int TaskButtonOffset
        {
            get
            {
                if (fAppVersion == 107)
                    return 0;
                return base.TaskButtonOffset;
            }
        }

        internal override int TaskButtonWidth
        {
            get
            {
                if (fAppVersion == 107)
                    return 21;
                return base.TaskButtonWidth;
            }
        }

        internal override int ScaledButtonHeight
        {
            get
            {
                if (fAppVersion == 107)
                    return 23;
                return base.ScaledButtonHeight;
            }
        }

        #endregion

        #region Drawing

        internal override void DrawPaneButtonFrame(System.Drawing.Graphics dc, System.Drawing.Rectangle rect, ObdelixItemState state)
        {
            // For version 107 only the focused and pressed states draw anything; any other state
            // draws no frame and also skips the base frame.
            if (fAppVersion == 107)
            {
                System.Drawing.Rectangle r = new System.Drawing.Rectangle(rect.Location, rect.Size);
                switch (state)
                {
                    // Focused: one border on a rectangle extended one pixel at top and bottom.
                    case ObdelixItemState.isFocused:
                        r.Inflate(0, 1);
                        DrawFrame(dc, r, 1, fBtnColor.Border);
                        break;
                    // Pressed: a shadow border on the full rectangle, then a border inset one
                    // pixel left and right but extended one pixel vertically.
                    case ObdelixItemState.isPressed:
                        DrawFrame(dc, r, 1, fBtnColor.BorderShadow);
                        r.Inflate(-1, 1);
                        DrawFrame(dc, r, 1, fBtnColor.Border);
                        break;
                }
            }
            else base.DrawPaneButtonFrame(dc, rect, state);
        }

        internal override void DrawPaneFrame(System.Drawing.Graphics dc, System.Drawing.Rectangle rect, int width, DrawMode mode)
        {
            // With no ObdelixControl nothing is drawn at all, not even the base frame.
            if (ObdelixControl != null)
            {
                DrawMode d1 = mode;
                switch (d1)
                {
                    case DrawMode.drwThemed:
                        // Only the inner edge is drawn: a left layout gets a right border and a
                        // right layout a left border; any other layout draws no frame in themed
                        // mode.
                        switch (ObdelixControl.ObdelixLayout)
                        {
                            case OBDELIXWindowLayout.Left:
                                DrawFrame(dc, rect, width, fWndColor.Border, System.Windows.Forms.Border3DSide.Right);
                                break;
                            case OBDELIXWindowLayout.Right:
                                DrawFrame(dc, rect, width, fWndColor.Border, System.Windows.Forms.Border3DSide.Left);
                                break;
                        }
                        break;
                    default:
                        base.DrawPaneFrame(dc, rect, width, mode);
                        break;
                }
            }
        }

        #endregion
    }
}
