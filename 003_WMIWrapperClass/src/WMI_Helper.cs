/*
 * Reads the properties of Windows Management Instrumentation classes by class name and returns
 * them as display text. The property readers all go through getPropertiesList, which enumerates
 * the class's instances, picks one by zero-based position and copies its properties into a list
 * sorted by name. The text methods then format each value through getValueAsString, which flattens
 * arrays. Exceptions never escape: each method catches them and returns a fixed message, an empty
 * string, null or zero. Every call runs a fresh WMI query, and nothing is kept between calls.
 */
using System;
using System.Collections.Generic;
using System.Management;

namespace WMI_WrapperClass
{
    static class WMI_Helper
    {
        /// <summary>
        /// Get wmi class properties (first object)
        /// </summary>
        /// <returns></returns>
        public static string getProperties_TextAndValue(String WmiClassName) { return getProperties_TextAndValue(WmiClassName, 0); }

        /// <summary>
        /// Get wmi class properties (input object)
        /// </summary>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperties_TextAndValue(String WmiClassName, int ObjectIndex) { return getPropertiesTextAndValue(WmiClassName, ObjectIndex); }

        /// <summary>
        /// Get property text and value (first object)
        /// </summary>
        /// <param name="PropertyName"></param>
        /// <returns></returns>
        public static string getProperty_TextAndValue(String WmiClassName, String PropertyName)
        {
            // Overloads without an index read position 0, the first instance the enumeration
            // returns.
            return getProperty_TextAndValue(WmiClassName, PropertyName, 0);
        }

        /// <summary>
        /// Get property text and value (input object)
        /// </summary>
        /// <param name="PropertyName"></param>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperty_TextAndValue(String WmiClassName,String PropertyName, int ObjectIndex)
        {
            // Gives "Name: value"; for a missing property the value part is "Property not found",
            // because getProperty_Value returns that text instead of throwing.
            return PropertyName + ": " + getProperty_Value(WmiClassName, PropertyName, ObjectIndex);
        }

        /// <summary>
        /// Get property value (first object)
        /// </summary>
        /// <param name="PropertyName"></param>
        /// <returns></returns>
        public static string getProperty_Value(String WmiClassName, String PropertyName)
        {
            return getProperty_Value(WmiClassName, PropertyName, 0);
        }

        /// <summary>
        /// Get property value (input object)
        /// </summary>
        /// <param name="PropertyName"></param>
        /// <param name="ObjectIndex"></param>
        /// <returns></returns>
        public static string getProperty_Value(String WmiClassName,String PropertyName, int ObjectIndex)
        {
            try
            {
                SortedList<string, object> sList;
                int Index;

                object Value;

                sList = getPropertiesList(WmiClassName, ObjectIndex);
                // IndexOfKey returns -1 for a name that is not present, and also when the index is
                // past the last instance and the list is empty; Values[-1] then throws and the
                // catch turns it into the message below. A null list from getPropertiesList fails
                // here as well.
                Index = sList.IndexOfKey(PropertyName);
                Value = sList.Values[Index];
                return getValueAsString(Value);
            }
            catch
            {
                return "Property not found";
            }
        }

        /// <summary>
        /// Number of API base class objects
        /// </summary>
        /// <returns></returns>
        public static int getObjectsCount(String WmiClassName)
        {
            // The count comes from enumerating the instances; an unknown class name or any WMI
            // error returns 0, the same result as a class with no instances.
            try
            {
                ManagementObjectCollection mc = null;

                using (ManagementClass mClass = new ManagementClass(WmiClassName))
                using (mc = mClass.GetInstances())
                {
                    return mc.Count;
                }
            }
            catch (Exception)
            {
                return 0;
            }
        }

        private static string getPropertiesTextAndValue(String WmiClassName, int ObjectIndex)
        {
            try
            {
                SortedList<string, object> List;
                object Value;
                int i = 0;
                string _allPropertyNames = string.Empty;

                List = getPropertiesList(WmiClassName, ObjectIndex);

                // A null list means the query threw; an empty list means ObjectIndex matched no
                // instance, for example index 3 when only 2 instances exist.
                if (List != null && List.Count > 0)
                {
                    for (i = 0; i <= (List.Count - 1); i += 1)
                    {
                        Value = List.Values[i];
                        // Lines follow the list's sorted key order and each ends in CRLF, for
                        // example "Caption: C:\r\nDeviceID: C:\r\n".
                        _allPropertyNames = _allPropertyNames + List.Keys[i].ToString() + ": " + getValueAsString(Value) + "\r\n";
                    }
                    return _allPropertyNames;
                }
                else
                {
                    return "Properties not found";
                }
            }
            catch (Exception)
            {
                // An exception here returns an empty string, not the "Properties not found"
                // message above.
                return string.Empty;
            }
        }

        private static SortedList<String, Object> getPropertiesList(String WmiClassName, int ObjectIndex)
        {
            try
            {
                ManagementObjectCollection moc = null;
                PropertyDataCollection.PropertyDataEnumerator pEnumerator = null;
                PropertyData pd = null;

                SortedList<String, Object> pList = new SortedList<string, object>();

                // The class and its instance collection are both disposed when the block exits,
                // including when the break below ends the loop.
                using (ManagementClass directoryObject = new ManagementClass(WmiClassName))
                using (moc = directoryObject.GetInstances())
                {
                    int mCount = 0;
                    foreach (ManagementObject manObject in moc)
                    {
                        // Instances are matched by their position in enumeration order; a negative
                        // or too-large ObjectIndex matches none and leaves pList empty.
                        if (mCount == ObjectIndex)
                        {
                            pEnumerator = manObject.Properties.GetEnumerator();

                            while (pEnumerator.MoveNext())
                            {
                                pd = pEnumerator.Current;
                                pList.Add(pd.Name, pd.Value);
                            }
                            break;
                        }
                        mCount = mCount + 1;
                    }
                }

                return pList;
            }
            catch (Exception)
            {
                // Any exception from the query or from Add ends here, and the callers treat null
                // as failure.
                return null;
            }
        }

        /// <summary>
        /// Joins the items with "; " and writes "&lt;n.a.&gt;" for nulls; for example, {1, null, 3}
        /// becomes "1; &lt;n.a.&gt;; 3".
        /// </summary>
        private static string getArrayAsFlatText(object[] values)
        {
            try
            {
                object obj = null;
                string sFlatString = string.Empty;

                foreach (object obj_loopVariable in values)
                {
                    obj = obj_loopVariable;
                    if (obj == null)
                    {
                        sFlatString += "<n.a.>; ";
                    }
                    else
                    {
                        sFlatString += obj.ToString() + "; ";
                    }
                }
                // Removes the trailing "; ". For an empty array the string is empty, so Substring
                // gets length -2 and throws, and the catch returns "<n.a.>".
                sFlatString = sFlatString.Substring(0, sFlatString.Length - 2);
                return sFlatString;
            }
            catch (Exception)
            {
                return "<n.a.>";
            }
        }

        private static string getValueAsString(object value)
        {
            try
            {
                if (value == null)
                {
                    return "<n.a.>";
                }
                else if (value is Array)
                {
                    // Copying into object[] lets arrays of value types, such as int[], be passed
                    // to getArrayAsFlatText, whose parameter is object[].
                    Array valueArray = (Array)value;
                    object[] items = new object[valueArray.Length];
                    valueArray.CopyTo(items, 0);
                    return getArrayAsFlatText(items);
                }
                else
                {
                    // Scalars use their own ToString, so values come out unconverted, with no unit
                    // or date formatting.
                    return value.ToString();
                }
            }
            catch (Exception)
            {

                return "<n.a.>";
            }
        }

    }
}
