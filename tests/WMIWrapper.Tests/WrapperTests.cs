/*
 * Runs the WMI wrapper classes against this machine and checks their results against
 * System.IO.DriveInfo and System.Environment. Property listings are "Name: value" lines, each
 * ending in CRLF and sorted by name. The default instance index is 0, and a missing property or an
 * index past the last instance comes back as a text message, not an exception.
 */
using System;
using System.IO;
using System.Linq;
using WMI_WrapperClass;
using Xunit;

namespace WMIWrapper.Tests
{
    public class WrapperTests
    {
        /// <summary>
        /// Only ready drives are kept; the tests expect the Win32_LogicalDisk instances to match
        /// this array in count and in order.
        /// </summary>
        private static readonly DriveInfo[] Disks = DriveInfo.GetDrives().Where(d => d.IsReady).ToArray();

        [Fact]
        public void ListsAllPropertiesOfTheFirstAndOfTheNthInstanceSortedByName()
        {
            string first = Win32_OperatingSystem.getProperties_TextAndValue();
            string[] lines = first.Split(new[] { "\r\n" }, StringSplitOptions.None);

            Assert.EndsWith("\r\n", first);
            Assert.Contains("OSArchitecture: " + (Environment.Is64BitOperatingSystem ? "64-bit" : "32-bit"), lines);
            Assert.Contains("CSName: " + Environment.MachineName, lines);
            // The text ends with CRLF, so Split leaves a trailing empty string, and that is
            // filtered out here. For the line "CSName: HOST", the name is "CSName".
            string[] names = lines.Where(l => l.Length > 0).Select(l => l.Substring(0, l.IndexOf(':'))).ToArray();
            Assert.Equal(names.OrderBy(n => n, StringComparer.CurrentCulture), names);

            // Indexes are zero-based, so Length - 1 is the last disk.
            string last = Win32_LogicalDisk.getProperties_TextAndValue(Disks.Length - 1);
            Assert.Contains("DeviceID: " + Disks.Last().Name + "\r\n", last);
        }

        [Fact]
        public void ReadsOnePropertyAsValueAndAsNameAndValue()
        {
            Assert.Equal(Disks[0].Name, Win32_LogicalDisk.getProperty_Value(Win32_LogicalDisk.PropertyName.DeviceID));
            // The DriveType enum is cast to its number, so for example a fixed disk is expected to
            // read "DriveType: 3".
            Assert.Equal("DriveType: " + (uint)Disks[0].DriveType, Win32_LogicalDisk.getProperty_TextAndValue(Win32_LogicalDisk.PropertyName.DriveType, 0));
            // Comparing an explicit index 0 against a call with no index shows that the default
            // index is 0.
            Assert.Equal("Caption: " + Win32_OperatingSystem.getProperty_Value(Win32_OperatingSystem.PropertyName.Caption, 0),
                Win32_OperatingSystem.getProperty_TextAndValue(Win32_OperatingSystem.PropertyName.Caption));
        }

        [Fact]
        public void CountsTheInstances()
        {
            Assert.Equal(Disks.Length, Win32_LogicalDisk.getObjectsCount());
            Assert.Equal(1, Win32_OperatingSystem.getObjectsCount());
        }

        [Fact]
        public void UnknownPropertyAndIndexPastTheLastInstanceAreNotFound()
        {
            // This machine has no boot device in the Windows sense, so the provider does not deliver it.
            Assert.Equal("Property not found", Win32_OperatingSystem.getProperty_Value(Win32_OperatingSystem.PropertyName.BootDevice));
            Assert.Equal("BootDevice: Property not found", Win32_OperatingSystem.getProperty_TextAndValue(Win32_OperatingSystem.PropertyName.BootDevice));
            Assert.DoesNotContain("BootDevice", Win32_OperatingSystem.getProperties_TextAndValue());

            // Disks.Length is one past the last zero-based index, and index 1 is past the single
            // operating system instance.
            Assert.Equal("Property not found", Win32_LogicalDisk.getProperty_Value(Win32_LogicalDisk.PropertyName.Name, Disks.Length));
            Assert.Equal("Properties not found", Win32_LogicalDisk.getProperties_TextAndValue(Disks.Length));
            Assert.Equal("Properties not found", Win32_OperatingSystem.getProperties_TextAndValue(1));
        }
    }
}
