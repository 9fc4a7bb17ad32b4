/*
 * Reads the system UUID from the first WMI Win32_ComputerSystemProduct instance whose UUID can be
 * read, returning an empty string when none can; errors from the query itself are not caught.
 */
using System.Management;

namespace Solradex
{
    public static class SharedFunctions
    {
        public static string GetBiosUUID()
        {
            ManagementObjectSearcher moSystem = new ManagementObjectSearcher("Select * from Win32_ComputerSystemProduct");

            foreach (ManagementObject mo in moSystem.Get())
            {
                try
                {
                    return mo["UUID"].ToString();
                }
                catch
                {
                }
            }            

            return string.Empty;
        }
    }
}
