/*
 * Exposes the operating system WMI class through static methods that forward to WMI_Helper,
 * passing the class name held in WMI_Class_Name. Callers pick a property from the PropertyName
 * enum, whose member name is used as the lookup key. They may also give a zero-based instance
 * position; without one, position 0 is read. Results are display strings, and failures come back
 * as message text such as "Property not found" instead of exceptions.
 */
using System;
using System.Management;

namespace WMI_WrapperClass
{
    public class Win32_OperatingSystem
    {
        /// <summary>
        /// Passed unchanged to the ManagementClass constructor inside WMI_Helper on every call, so
        /// changing it retargets every method of this type.
        /// </summary>
        private static string WMI_Class_Name = "Win32_OperatingSystem";

        /// <summary>
        /// Instances hold no state and every member is static, so querying needs no instance.
        /// </summary>
        public Win32_OperatingSystem()
        {
        }

         /// <summary>
         /// Each member's ToString text must match a property name of the class exactly, including
         /// case, because the sorted-list lookup compares strings. A misspelled member still
         /// compiles and returns "Property not found".
         /// </summary>
         public enum PropertyName
        {
            BootDevice,
            BuildNumber,
            BuildType,
            Caption,
            CodeSet,
            CountryCode,
            CreationClassName,
            CSCreationClassName,
            CSDVersion,
            CSName,
            CurrentTimeZone,
            /// <summary>
            /// The underscores are part of the key text, so these members look up names that
            /// contain underscores exactly as written.
            /// </summary>
            DataExecutionPrevention_Available,
            DataExecutionPrevention_32BitApplications,
            DataExecutionPrevention_Drivers,
            DataExecutionPrevention_SupportPolicy,
            Debug,
            Description,
            Distributed,
            EncryptionLevel,
            ForegroundApplicationBoost,
            /// <summary>
            /// Values come back as raw ToString text, so memory figures are not converted to other
            /// units.
            /// </summary>
            FreePhysicalMemory,
            FreeSpaceInPagingFiles,
            FreeVirtualMemory,
            InstallDate,
            LargeSystemCache,
            LastBootUpTime,
            LocalDateTime,
            Locale,
            Manufacturer,
            MaxNumberOfProcesses,
            MaxProcessMemorySize,
            MUILanguages,
            Name,
            NumberOfLicensedUsers,
            NumberOfProcesses,
            NumberOfUsers,
            OperatingSystemSKU,
            Organization,
            OSArchitecture,
            OSLanguage,
            OSProductSuite,
            OSType,
            OtherTypeDescription,
            PAEEnabled,
            PlusProductID,
            PlusVersionNumber,
            Primary,
            ProductType,
            RegisteredUser,
            SerialNumber,
            ServicePackMajorVersion,
            ServicePackMinorVersion,
            SizeStoredInPagingFiles,
            Status,
            SuiteMask,
            SystemDevice,
            SystemDirectory,
            SystemDrive,
            TotalSwapSpaceSize,
            TotalVirtualMemorySize,
            TotalVisibleMemorySize,
            Version,
            WindowsDirectory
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
            // prop.ToString() yields the member name; for example, Caption gives "Caption", which
            // produces "Caption: " followed by the value.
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
            // ObjectIndex selects an instance by enumeration position; a position with no instance
            // gives "Property not found".
            return WMI_Helper.getProperty_Value(WMI_Class_Name, prop.ToString(), ObjectIndex);
        }

        /// <summary>
        /// Number of API base class objects
        /// </summary>
        /// <returns></returns>
        public static int getObjectsCount()
        {
            // Returns 0 both when the query fails and when the class has no instances.
            return WMI_Helper.getObjectsCount(WMI_Class_Name);
        }
    }
}
