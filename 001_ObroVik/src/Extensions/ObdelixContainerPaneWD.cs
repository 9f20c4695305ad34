/*
 * A container pane that, for application version 12 only, sets the toDraw2007 option and the XP
 * preset after base initialization; other versions keep the base settings. Its vertical pane
 * offset is 0 when toDraw2007 is set and 2 otherwise, and the horizontal offset is always 0. Its
 * Z-order position is fixed at 1.
 */
namespace ObroVik.Extensions
{
    internal class ObdelixContainerPaneWD : ObdelixContainerPane
    {
        public ObdelixContainerPaneWD(ObdelixContainer owner)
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
            base.Initialize(AppVersion, ItemType, AHostHandle);
            int st = AppVersion;
            if (st != 12)
                return;

            Options = ObdelixTaskPaneOption.toDraw2007;
            Preset = ObdelixTaskPanePreset.tpsXP;
        }

        #endregion
    }
}
