/*
 * A container pane with a fixed Z-order position of 1. Its vertical offset depends on the
 * toDraw2007 option: 0 when set, 2 when not, and the horizontal offset stays 0.
 */
namespace ObroVik.Extensions
{
    internal class ObdelixContainerPaneXL : ObdelixContainerPane
    {
        public ObdelixContainerPaneXL(ObdelixContainer owner)
            : base(owner)
        {
        }

        #region Properties

        internal override System.Drawing.Size PaneOffset
        {
            get
            {
                System.Drawing.Size os = new System.Drawing.Size(0, 0);

                if ((fOptions & ObdelixTaskPaneOption.toDraw2007) == ObdelixTaskPaneOption.toDraw2007) os.Height = 0; else os.Height = 2;
                return os;
            }
        }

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
            // After the base setup, only version 12 replaces the options with toDraw2007 and the
            // preset with XP. That shrinks the vertical pane offset from 2 to 0, and every other
            // version returns with the base values.
            base.Initialize(AppVersion, ItemType, AHostHandle);
            int st = AppVersion;
            if (st != 12) // Excel 2007
                return;

            Options = ObdelixTaskPaneOption.toDraw2007;
            Preset = ObdelixTaskPanePreset.tpsXP;
        }

        #endregion
    }
}
