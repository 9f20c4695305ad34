// Stand-in for the ribbon interfaces of office.dll (Microsoft.Office.Core): an add-in gives its ribbon XML, the host answers with IRibbonUI and IRibbonControl.
namespace Microsoft.Office.Core
{
    /// <summary>Implemented by an add-in: the host asks it for the ribbon XML of one of its windows (e.g. "Microsoft.Outlook.Explorer").</summary>
    public interface IRibbonExtensibility
    {
        string GetCustomUI(string RibbonID);
    }

    /// <summary>Implemented by the host and handed to the add-in's onLoad callback: asks the host to query the callbacks again.</summary>
    public interface IRibbonUI
    {
        void Invalidate();
        void InvalidateControl(string ControlID);
    }

    /// <summary>Implemented by the host: the control whose callback runs.</summary>
    public interface IRibbonControl
    {
        string Id { get; }
        object Context { get; }
        string Tag { get; }
    }
}
