namespace ObroVik.Extensions
{

    /// <summary>
    /// Adds no overrides, so every size, offset and drawing rule comes from the base pane.
    /// </summary>
    internal class ObdelixContainerPaneOL : ObdelixContainerPane
    {
        public ObdelixContainerPaneOL(ObdelixContainer owner)
            : base(owner)
        {

        }
    }
}
