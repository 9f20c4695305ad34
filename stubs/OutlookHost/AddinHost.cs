// Stand-in for Outlook's add-in loading: COM registration as regasm /codebase writes it, the Addins keys, CreateObject and IDTExtensibility2.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Extensibility;
using Microsoft.Office.Core;
using Microsoft.VisualBasic;
using Microsoft.Win32;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace OutlookHost
{
    /// <summary>The add-ins of one Outlook: loaded by ProgId, connected with its Application, their ribbons asked for.</summary>
    public class AddinHost
    {
        public const string AddinsKey = @"Software\Microsoft\Office\Outlook\Addins";
        public const string ExplorerRibbonID = "Microsoft.Outlook.Explorer";

        public AddinHost(Outlook.Application application)
        {
            Application = application;
            Addins = new List<object>();
            Ribbons = new List<RibbonView>();
        }

        public Outlook.Application Application { get; private set; }
        public List<object> Addins { get; private set; }
        public List<RibbonView> Ribbons { get; private set; }

        /// <summary>Raised when an add-in invalidates its ribbon, and once after add-ins were connected, started or shut down.</summary>
        public event Action Changed;

        /// <summary>True while the add-ins are being connected, started or shut down: the window redraws once afterwards.</summary>
        internal bool Busy { get; private set; }

        /// <summary>Outlook 2010 (14.0) and later draw a ribbon; earlier ones command bars only.</summary>
        public bool HasRibbon
        {
            get { return int.Parse(Application.Version.Split('.')[0]) >= 14; }
        }

        #region Registration
        /// <summary>What regasm /codebase does for each public COM class with a Guid: HKCR\&lt;ProgId&gt;\CLSID,
        /// HKCR\CLSID\{guid} with ProgId and InprocServer32 (CodeBase), then the class's ComRegisterFunction.</summary>
        public static void Register(string assemblyPath)
        {
            foreach (Type t in ComClasses(assemblyPath))
            {
                string clsid = t.GUID.ToString("B").ToUpperInvariant();
                string progId = ProgIdOf(t);
                using (RegistryKey key = Registry.ClassesRoot.CreateSubKey(progId))
                {
                    key.SetValue("", t.FullName);
                    using (RegistryKey sub = key.CreateSubKey("CLSID")) sub.SetValue("", clsid);
                }
                using (RegistryKey key = Registry.ClassesRoot.CreateSubKey(@"CLSID\" + clsid))
                {
                    key.SetValue("", t.FullName);
                    using (RegistryKey sub = key.CreateSubKey("ProgId")) sub.SetValue("", progId);
                    using (RegistryKey sub = key.CreateSubKey("InprocServer32"))
                    {
                        sub.SetValue("", "mscoree.dll");
                        sub.SetValue("ThreadingModel", "Both");
                        sub.SetValue("Class", t.FullName);
                        sub.SetValue("Assembly", t.Assembly.FullName);
                        sub.SetValue("RuntimeVersion", t.Assembly.ImageRuntimeVersion);
                        // regasm writes "file:///" + the full path with forward slashes (file:///C:/dir/a.dll); here the full path starts with "/".
                        sub.SetValue("CodeBase", "file:///" + t.Assembly.Location);
                    }
                }
                CallRegistrationFunction(t, typeof(ComRegisterFunctionAttribute));
            }
        }

        /// <summary>What regasm /unregister does: each class's ComUnregisterFunction, then its keys are removed.</summary>
        public static void Unregister(string assemblyPath)
        {
            foreach (Type t in ComClasses(assemblyPath))
            {
                CallRegistrationFunction(t, typeof(ComUnregisterFunctionAttribute));
                Registry.ClassesRoot.DeleteSubKeyTree(ProgIdOf(t), false);
                Registry.ClassesRoot.DeleteSubKeyTree(@"CLSID\" + t.GUID.ToString("B").ToUpperInvariant(), false);
            }
        }

        /// <summary>Public, creatable, COM-visible classes that carry a Guid attribute.</summary>
        private static IEnumerable<Type> ComClasses(string assemblyPath)
        {
            Assembly assembly = Assembly.LoadFrom(Path.GetFullPath(assemblyPath));
            return assembly.GetTypes().Where(t => t.IsClass && t.IsPublic && !t.IsAbstract
                && t.GetConstructor(Type.EmptyTypes) != null
                && Attribute.IsDefined(t, typeof(GuidAttribute))
                && IsComVisible(t)).ToList();
        }

        private static string ProgIdOf(Type t)
        {
            ProgIdAttribute a = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute));
            return a != null ? a.Value : t.FullName;
        }

        private static bool IsComVisible(Type t)
        {
            ComVisibleAttribute a = (ComVisibleAttribute)Attribute.GetCustomAttribute(t, typeof(ComVisibleAttribute), false)
                ?? (ComVisibleAttribute)Attribute.GetCustomAttribute(t.Assembly, typeof(ComVisibleAttribute));
            return a == null || a.Value;
        }

        private static void CallRegistrationFunction(Type t, Type attribute)
        {
            for (Type x = t; x != null; x = x.BaseType)
            {
                MethodInfo m = x.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly)
                    .FirstOrDefault(f => Attribute.IsDefined(f, attribute));
                if (m != null)
                {
                    Invoke(m, null, t);
                    return;
                }
            }
        }

        /// <summary>The ProgIds of the add-ins registered to load at startup (LoadBehavior bit 2), under HKLM and HKCU.</summary>
        public static List<string> RegisteredAddins()
        {
            List<string> progIds = new List<string>();
            foreach (RegistryKey hive in new[] { Registry.LocalMachine, Registry.CurrentUser })
            {
                using (RegistryKey addins = hive.OpenSubKey(AddinsKey))
                {
                    if (addins == null) continue;
                    foreach (string name in addins.GetSubKeyNames())
                        using (RegistryKey key = addins.OpenSubKey(name))
                            if ((Convert.ToInt32(key.GetValue("LoadBehavior", 0)) & 2) != 0
                                && !progIds.Contains(name, StringComparer.OrdinalIgnoreCase))
                                progIds.Add(name);
                }
            }
            return progIds;
        }
        #endregion

        #region Connection
        /// <summary>Creates the add-in by its ProgId and connects it; on a ribbon host asks for its explorer ribbon.</summary>
        public object Connect(string progId)
        {
            object addin = Interaction.CreateObject(progId);
            Batch(() =>
            {
                Array custom = new object[0];
                ((IDTExtensibility2)addin).OnConnection(Application, ext_ConnectMode.ext_cm_Startup, null, ref custom);
                Addins.Add(addin);
                IRibbonExtensibility ribbon = addin as IRibbonExtensibility;
                string xml = HasRibbon && ribbon != null ? ribbon.GetCustomUI(ExplorerRibbonID) : null;
                if (!string.IsNullOrEmpty(xml))
                {
                    RibbonView view = new RibbonView(this, addin, xml);
                    Ribbons.Add(view);
                    view.Load();
                }
            });
            return addin;
        }

        public void StartupComplete()
        {
            Array custom = new object[0];
            Batch(() =>
            {
                foreach (IDTExtensibility2 addin in Addins.ToArray())
                    addin.OnStartupComplete(ref custom);
            });
        }

        public void Shutdown()
        {
            Array custom = new object[0];
            Batch(() =>
            {
                foreach (IDTExtensibility2 addin in Addins.ToArray())
                    addin.OnBeginShutdown(ref custom);
                foreach (IDTExtensibility2 addin in Addins.ToArray())
                    addin.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, ref custom);
                Addins.Clear();
                Ribbons.Clear();
            });
        }

        private void Batch(Action work)
        {
            Busy = true;
            try
            {
                work();
            }
            finally
            {
                Busy = false;
                OnChanged();
            }
        }

        internal void OnChanged()
        {
            Action h = Changed;
            if (h != null) h();
        }
        #endregion

        /// <summary>Calls m, throwing what it throws (not wrapped).</summary>
        internal static object Invoke(MethodInfo m, object target, params object[] args)
        {
            try
            {
                return m.Invoke(target, args);
            }
            catch (TargetInvocationException e)
            {
                ExceptionDispatchInfo.Capture(e.InnerException).Throw();
                throw;
            }
        }
    }
}
