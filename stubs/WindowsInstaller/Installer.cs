// Stand-in for Windows Installer: the WindowsInstaller.Installer COM object (its Products list) and the MsiExec program
// (/x removes a product, /i installs a package). Installed products are kept in the registry under
// HKLM\Software\Microsoft\Windows\CurrentVersion\Uninstall, which Mono keeps in files.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using Microsoft.Win32;

namespace WindowsInstaller
{
    [ProgId("WindowsInstaller.Installer")]
    public class Installer
    {
        internal const string UninstallKey = @"Software\Microsoft\Windows\CurrentVersion\Uninstall";

        /// <summary>The product codes of the installed products.</summary>
        public IList<string> Products
        {
            get
            {
                using (RegistryKey uninstall = Registry.LocalMachine.OpenSubKey(UninstallKey))
                {
                    if (uninstall == null) return new List<string>();
                    return uninstall.GetSubKeyNames()
                        .Select(name => { using (RegistryKey product = uninstall.OpenSubKey(name)) return product.GetValue("ProductCode") as string; })
                        .Where(code => code != null).ToList();
                }
            }
        }

        /// <summary>Records a product (Mono lower-cases key names, so the code is kept as a value too).</summary>
        internal static void Install(string productCode, string productName)
        {
            using (RegistryKey product = Registry.LocalMachine.CreateSubKey(UninstallKey + "\\" + productCode))
            {
                product.SetValue("ProductCode", productCode);
                product.SetValue("DisplayName", productName ?? productCode);
            }
        }

        /// <summary>Removes a product; false when it is not installed.</summary>
        internal static bool Uninstall(string productCode)
        {
            using (RegistryKey uninstall = Registry.LocalMachine.OpenSubKey(UninstallKey, true))
            {
                if (uninstall == null) return false;
                string name = uninstall.GetSubKeyNames().FirstOrDefault(n => string.Equals(n, productCode, StringComparison.OrdinalIgnoreCase));
                if (name == null) return false;
                uninstall.DeleteSubKeyTree(name);
                return true;
            }
        }
    }

    /// <summary>MsiExec: /x {ProductCode} removes a product, /i "package" installs the product a package names.</summary>
    public static class MsiExec
    {
        private const int Success = 0, InvalidCommandLine = 1639, UnknownProduct = 1605, PackageOpenFailed = 1619;

        public static int Main(string[] args)
        {
            if (args.Length < 2) return InvalidCommandLine;
            switch (args[0].ToLowerInvariant())
            {
                case "/x":
                    Console.WriteLine("MsiExec: removing " + args[1]);
                    return Installer.Uninstall(args[1]) ? Success : UnknownProduct;
                case "/i":
                    Dictionary<string, string> package = ReadPackage(args[1]);
                    if (package == null || !package.ContainsKey("ProductCode")) return PackageOpenFailed;
                    Console.WriteLine("MsiExec: installing " + package["ProductCode"] + " from " + args[1]);
                    package.TryGetValue("ProductName", out string name);
                    Installer.Install(package["ProductCode"], name);
                    return Success;
                default:
                    return InvalidCommandLine;
            }
        }

        /// <summary>A stand-in package is a text file of Name=Value lines.</summary>
        private static Dictionary<string, string> ReadPackage(string path)
        {
            if (!File.Exists(path)) return null;
            return File.ReadAllLines(path).Where(l => l.Contains('=') && !l.StartsWith(";"))
                .Select(l => l.Split(new[] { '=' }, 2)).ToDictionary(p => p[0].Trim(), p => p[1].Trim());
        }
    }
}
