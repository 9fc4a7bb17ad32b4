/*
 * Queries the WMI class Win32_ComputerSystemProduct and returns the UUID property of the first
 * instance that yields one, or an empty string when none does.
 */
namespace Solradex
{
    using System.Management;

    public static class SharedFunctions
    {
        public static string GetBiosUUID()
        {
            ManagementObjectSearcher searcher = new ManagementObjectSearcher("Select * from Win32_ComputerSystemProduct");
            using (ManagementObjectCollection.ManagementObjectEnumerator enumerator = searcher.Get().GetEnumerator())
            {
                ManagementObject current;
                while (enumerator.MoveNext())
                {
                    current = (ManagementObject)enumerator.Current;
                    // An instance whose UUID is missing or null throws here and is skipped for the
                    // next one.
                    try
                    {
                        return current["UUID"].ToString();
                    }
                    catch
                    {
                        continue;
                    }
                }
            }
            return string.Empty;
        }
    }
}
