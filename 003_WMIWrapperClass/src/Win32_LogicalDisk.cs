using System;
using System.Management;

namespace WMI_WrapperClass
{
    public class Win32_LogicalDisk
    {
        /// <summary>
        /// Must match the system management class name exactly; every query in this class is built
        /// from this string.
        /// </summary>
        private static string WMI_Class_Name = "Win32_LogicalDisk";

        /// <summary>
        /// Member names are passed as text through ToString, so each must spell a property of the
        /// class exactly, case aside; a misspelled member yields "Property not found" rather than a
        /// compile error.
        /// </summary>
        public enum PropertyName
        {
            Access,
            Availability,
            BlockSize,
            Caption,
            Compressed,
            ConfigManagerErrorCode,
            ConfigManagerUserConfig,
            CreationClassName,
            Description,
            DeviceID,
            DriveType,
            ErrorCleared,
            ErrorDescription,
            ErrorMethodology,
            FileSystem,
            FreeSpace,
            InstallDate,
            LastErrorCode,
            MaximumComponentLength,
            MediaType,
            Name,
            NumberOfBlocks,
            PNPDeviceID,
            PowerManagementCapabilities,
            PowerManagementSupported,
            ProviderName,
            Purpose,
            QuotasDisabled,
            QuotasIncomplete,
            QuotasRebuilding,
            Size,
            Status,
            StatusInfo,
            SupportsDiskQuotas,
            SupportsFileBasedCompression,
            SystemCreationClassName,
            SystemName,
            VolumeDirty,
            VolumeName,
            VolumeSerialNumber
        }

        /// <summary>
        /// All members are static; an instance carries no state.
        /// </summary>
        public Win32_LogicalDisk()
        {

        }

        /// <summary>
        /// Get wmi class properties (first object)
        /// </summary>
        /// <returns></returns>
        public static string getProperties_TextAndValue() { return WMI_Helper.getProperties_TextAndValue(WMI_Class_Name); }

        /// <summary>
        /// Get wmi class properties (input object)
        /// </summary>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperties_TextAndValue(Int32 ObjectIndex) { return WMI_Helper.getProperties_TextAndValue(WMI_Class_Name, ObjectIndex); }

        /// <summary>
        /// Get property text and value (first object)
        /// </summary>
        /// <param name="prop"></param>
        /// <returns></returns>
        public static string getProperty_TextAndValue(PropertyName prop)
        {
            // ObjectIndex defaults to 0 in the helper, so on a machine with several disks this
            // reads whichever instance enumerates first.
            return WMI_Helper.getProperty_TextAndValue(WMI_Class_Name, prop.ToString());
        }

        /// <summary>
        /// Get property text and value (input object)
        /// </summary>
        /// <param name="prop"></param>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperty_TextAndValue(PropertyName prop, Int32 ObjectIndex)
        {
            return WMI_Helper.getProperty_TextAndValue(WMI_Class_Name, prop.ToString(), ObjectIndex);
        }

        /// <summary>
        /// Get property value (first object)
        /// </summary>
        /// <param name="prop"></param>
        /// <returns></returns>
        public static string getProperty_Value(PropertyName prop)
        {
            return WMI_Helper.getProperty_Value(WMI_Class_Name, prop.ToString());
        }

        /// <summary>
        /// Get property value (input object)
        /// </summary>
        /// <param name="prop"></param>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperty_Value(PropertyName prop, Int32 ObjectIndex)
        {
            return WMI_Helper.getProperty_Value(WMI_Class_Name, prop.ToString(), ObjectIndex);
        }

        /// <summary>
        /// Number of API base class objects
        /// </summary>
        /// <returns></returns>
        public static int getObjectsCount()
        {
            // Returns 0 both when there are no disks and when the query fails, so a zero cannot
            // tell the two apart.
            return WMI_Helper.getObjectsCount(WMI_Class_Name);
        }
    }
}
