// Stand-in for the Outlook program: "OutlookHost.exe [/register <add-in.dll>] [/unregister <add-in.dll>] [/version 12.0|14.0]".
using System;
using System.Windows.Forms;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace OutlookHost
{
    internal static class Program
    {
        /// <summary>/register registers an add-in assembly as regasm /codebase does and goes on; /unregister removes it and ends.
        /// Then every add-in registered for Outlook is loaded and connected, and the explorer window shows until it is closed.</summary>
        [STAThread]
        private static int Main(string[] args)
        {
            string version = "14.0.0.0";
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i].TrimStart('/', '-').ToLowerInvariant())
                {
                    case "register": AddinHost.Register(args[i + 1]); break;
                    case "unregister": AddinHost.Unregister(args[i + 1]); return 0;
                    case "version": version = args[i + 1]; break;
                    default:
                        Console.Error.WriteLine("usage: OutlookHost.exe [/register <add-in.dll>] [/unregister <add-in.dll>] [/version 12.0|14.0]");
                        return 2;
                }
            }

            // Windows gives every user profile its local application data folder; Mono names one (~/.local/share) without making it.
            System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData));
            Application.EnableVisualStyles();
            AddinHost host = new AddinHost(new Outlook.Application { Version = version });
            ExplorerWindow window = new ExplorerWindow(host);
            foreach (string progId in AddinHost.RegisteredAddins())
            {
                try
                {
                    host.Connect(progId);
                }
                catch (Exception e)
                {
                    Console.Error.WriteLine("The add-in " + progId + " could not be loaded: " + e);
                }
            }
            host.StartupComplete();
            window.FormClosing += (s, e) => host.Shutdown();
            Application.Run(window);
            return 0;
        }
    }
}
