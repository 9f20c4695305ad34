using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using ObroVik.XL;

namespace ObroVik.Tests
{
    internal static class Win32
    {
        /// <summary>What a Win32 call throws on this machine (user32, gdi32 and uxtheme are not here).</summary>
        internal static bool IsMissing(Exception e) => e is DllNotFoundException || e is EntryPointNotFoundException;
    }

    /// <summary>The manager accepts an owner whose base class has this name.</summary>
    public class OBDELIXAddinModule
    {
    }

    /// <summary>
    /// An add-in module as the manager sees it: HostType and HostApplication read late-bound, and
    /// a connection point for the module's events.
    /// </summary>
    public class TestModule : OBDELIXAddinModule, IConnectionPointContainer, IConnectionPoint
    {
        private readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
        private int nextCookie = 1;

        public int HostType { get; set; } = 1;
        public object HostApplication { get; set; }
        public int SinkCount => sinks.Count;

        internal void Fire(Action<IOBDELIXAddinModuleEvents> raise)
        {
            foreach (object sink in sinks.Values.ToArray())
                raise((IOBDELIXAddinModuleEvents)sink);
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ppCP = riid == typeof(IOBDELIXAddinModuleEvents).GUID ? this : null;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = nextCookie++;
            sinks.Add(pdwCookie, pUnkSink);
        }

        public void Unadvise(int dwCookie) => sinks.Remove(dwCookie);
        public void GetConnectionInterface(out Guid pIID) => pIID = typeof(IOBDELIXAddinModuleEvents).GUID;
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => ppCPC = this;
        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotSupportedException();
        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotSupportedException();
    }

    /// <summary>Excel's Application as far as the manager reads it.</summary>
    public class FakeExcel
    {
        public string Version { get; set; }
    }

    public class SamplePane : OBDELIXExcelTaskPane
    {
    }

    public class NotAPane
    {
    }
}
