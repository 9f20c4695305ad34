// Stand-in for WMI (System.Management) on Linux: answers Win32_LogicalDisk and Win32_OperatingSystem from this
// machine's real state (DriveInfo, Environment, /proc and /etc/os-release), with WMI's property names and types.
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace System.Management
{
    public class ManagementClass : ManagementObject
    {
        private readonly string className;

        public ManagementClass(string path) { className = path; }

        public ManagementObjectCollection GetInstances()
        {
            // Only a bare class name is matched: any other string, including a path with a
            // namespace such as root\cimv2:Win32_LogicalDisk that WMI accepts, ends in the
            // exception.
            switch (className)
            {
                case "Win32_LogicalDisk": return new ManagementObjectCollection(LocalSystem.LogicalDisks());
                case "Win32_OperatingSystem": return new ManagementObjectCollection(new[] { LocalSystem.OperatingSystem() });
                default: throw new ManagementException("Invalid class \"" + className + "\"");
            }
        }
    }

    public class ManagementException : SystemException
    {
        public ManagementException(string message) : base(message) { }
    }

    public class ManagementBaseObject : IDisposable
    {
        public void Dispose() { }

        internal readonly List<PropertyData> properties = new List<PropertyData>();

        public PropertyDataCollection Properties { get { return new PropertyDataCollection(properties); } }

        internal void Add(string name, object value)
        {
            // A null value leaves the property out, so Properties may lack it; WMI lists every
            // property of the class and gives null as its Value.
            if (value != null) properties.Add(new PropertyData(name, value));
        }
    }

    public class ManagementObject : ManagementBaseObject { }

    public class ManagementObjectCollection : IEnumerable, IDisposable
    {
        public void Dispose() { }

        private readonly IList<ManagementObject> objects;

        internal ManagementObjectCollection(IList<ManagementObject> objects) { this.objects = objects; }

        public int Count { get { return objects.Count; } }

        public ManagementObjectEnumerator GetEnumerator() { return new ManagementObjectEnumerator(objects); }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public class ManagementObjectEnumerator : ListEnumerator<ManagementBaseObject>
        {
            internal ManagementObjectEnumerator(IList<ManagementObject> objects) : base(new List<ManagementBaseObject>(objects)) { }
        }
    }

    public class PropertyDataCollection : IEnumerable
    {
        private readonly IList<PropertyData> properties;

        internal PropertyDataCollection(IList<PropertyData> properties) { this.properties = properties; }

        public PropertyDataEnumerator GetEnumerator() { return new PropertyDataEnumerator(properties); }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public class PropertyDataEnumerator : ListEnumerator<PropertyData>
        {
            internal PropertyDataEnumerator(IList<PropertyData> properties) : base(properties) { }
        }
    }

    public class ListEnumerator<T> : IEnumerator
    {
        private readonly IList<T> items;
        private int index = -1;

        internal ListEnumerator(IList<T> items) { this.items = items; }

        public T Current { get { return items[index]; } }
        object IEnumerator.Current { get { return Current; } }
        public bool MoveNext() { return ++index < items.Count; }
        public void Reset() { index = -1; }
    }

    public class PropertyData
    {
        internal PropertyData(string name, object value) { Name = name; Value = value; }

        public string Name { get; }
        public object Value { get; }
    }

    /// <summary>Reads the WMI classes' values from this machine.</summary>
    internal static class LocalSystem
    {
        private static readonly string[] DiskDescriptions =
            { "Unknown", "No Root Directory", "Removable Disk", "Local Fixed Disk", "Network Connection", "CD-ROM Disc", "RAM Disk" };

        internal static IList<ManagementObject> LogicalDisks()
        {
            var disks = new List<ManagementObject>();
            foreach (DriveInfo drive in DriveInfo.GetDrives())
            {
                // Drives that are not ready are skipped, whereas WMI also lists them, such as an
                // empty CD-ROM drive, with no size.
                if (!drive.IsReady) continue;
                var disk = new ManagementObject();
                uint driveType = (uint)drive.DriveType;
                disk.Add("Caption", drive.Name);
                disk.Add("CreationClassName", "Win32_LogicalDisk");
                disk.Add("Description", DiskDescriptions[driveType]);
                disk.Add("DeviceID", drive.Name);
                disk.Add("DriveType", driveType);
                disk.Add("FileSystem", drive.DriveFormat);
                disk.Add("FreeSpace", (ulong)drive.AvailableFreeSpace);
                disk.Add("Name", drive.Name);
                disk.Add("Size", (ulong)drive.TotalSize);
                disk.Add("SystemCreationClassName", "Win32_ComputerSystem");
                disk.Add("SystemName", Environment.MachineName);
                disk.Add("VolumeName", drive.VolumeLabel);
                disks.Add(disk);
            }
            return disks;
        }

        internal static ManagementObject OperatingSystem()
        {
            var os = new ManagementObject();
            Dictionary<string, ulong> memory = MemoryInfo();
            string caption = OsRelease("PRETTY_NAME") ?? Environment.OSVersion.ToString();
            DateTime now = DateTime.Now;
            os.Add("Caption", caption);
            os.Add("CreationClassName", "Win32_OperatingSystem");
            os.Add("CSCreationClassName", "Win32_ComputerSystem");
            os.Add("CSName", Environment.MachineName);
            os.Add("CurrentTimeZone", (short)TimeZoneInfo.Local.GetUtcOffset(now).TotalMinutes);
            os.Add("FreePhysicalMemory", Value(memory, "MemAvailable"));
            os.Add("FreeSpaceInPagingFiles", Value(memory, "SwapFree"));
            os.Add("FreeVirtualMemory", Value(memory, "MemAvailable") + Value(memory, "SwapFree"));
            os.Add("LastBootUpTime", BootTime());
            os.Add("LocalDateTime", CimDateTime(now));
            os.Add("Manufacturer", OsRelease("NAME"));
            // WMI joins caption, Windows folder and boot partition with |; here the folder is /
            // and the partition is the device mounted at /, giving for example
            // caption|/|/dev/sda2.
            os.Add("Name", caption + "|/|" + RootDevice());
            os.Add("NumberOfProcesses", (uint)Directory.GetDirectories("/proc").Count(d => Path.GetFileName(d).All(char.IsDigit)));
            os.Add("OSArchitecture", Environment.Is64BitOperatingSystem ? "64-bit" : "32-bit");
            os.Add("OSType", (ushort)36);
            os.Add("Primary", true);
            os.Add("SizeStoredInPagingFiles", Value(memory, "SwapTotal"));
            os.Add("Status", "OK");
            os.Add("TotalVirtualMemorySize", Value(memory, "MemTotal") + Value(memory, "SwapTotal"));
            os.Add("TotalVisibleMemorySize", Value(memory, "MemTotal"));
            // WMI gives the Windows version number here; this gives the Linux kernel release
            // string instead.
            os.Add("Version", ReadFirstLine("/proc/sys/kernel/osrelease"));
            return os;
        }

        private static string ReadFirstLine(string path)
        {
            return File.Exists(path) ? File.ReadAllLines(path).FirstOrDefault() : null;
        }

        private static string OsRelease(string key)
        {
            if (!File.Exists("/etc/os-release")) return null;
            string line = File.ReadAllLines("/etc/os-release").FirstOrDefault(l => l.StartsWith(key + "="));
            return line?.Substring(key.Length + 1).Trim('"');
        }

        private static Dictionary<string, ulong> MemoryInfo()
        {
            var values = new Dictionary<string, ulong>();
            if (!File.Exists("/proc/meminfo")) return values;
            foreach (string line in File.ReadAllLines("/proc/meminfo"))
            {
                string[] parts = line.Split(new[] { ':', ' ' }, StringSplitOptions.RemoveEmptyEntries);
                if (parts.Length >= 2 && ulong.TryParse(parts[1], out ulong kb)) values[parts[0]] = kb;
            }
            return values;
        }

        private static ulong Value(Dictionary<string, ulong> values, string key)
        {
            return values.TryGetValue(key, out ulong value) ? value : 0;
        }

        private static string BootTime()
        {
            string line = File.Exists("/proc/stat") ? File.ReadAllLines("/proc/stat").FirstOrDefault(l => l.StartsWith("btime ")) : null;
            if (line == null) return null;
            DateTime boot = DateTimeOffset.FromUnixTimeSeconds(long.Parse(line.Substring(6))).LocalDateTime;
            return CimDateTime(boot);
        }

        private static string RootDevice()
        {
            string line = File.Exists("/proc/mounts") ? File.ReadAllLines("/proc/mounts").FirstOrDefault(l => l.Split(' ')[1] == "/") : null;
            return line?.Split(' ')[0];
        }

        /// <summary>CIM datetime: yyyymmddHHMMSS.mmmmmmsUUU (UUU = offset from UTC in minutes).</summary>
        private static string CimDateTime(DateTime time)
        {
            int offset = (int)TimeZoneInfo.Local.GetUtcOffset(time).TotalMinutes;
            return time.ToString("yyyyMMddHHmmss.ffffff", CultureInfo.InvariantCulture) + (offset < 0 ? "-" : "+") + Math.Abs(offset).ToString("000");
        }
    }
}
