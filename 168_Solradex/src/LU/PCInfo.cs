/*
 * Collects descriptive facts about the local Windows machine for COM callers, mostly through WMI
 * queries and environment values. Each method is independent and holds no state. All but
 * GetBiosUUID swallow every exception, so a failing query leaves the defaults they set first:
 * empty strings, or "Unknown" for the operating system caption and for the version in
 * GetOfficeInfos. The video controller and processor lookups read only the first WMI instance,
 * while the operating system and computer name lookups keep the last one returned.
 */
using System;
using System.Management;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true),
    Guid("DE21C1EB-43B8-4836-B241-09F903936C86"),
    ProgId("Solradex.LU_PCInfo"),
    ClassInterface(ClassInterfaceType.None)]
    public class PCInfo : IPCInfo
    {
        /// <summary>
        /// Reads the first video controller only; caption is assigned before mode, so a missing
        /// VideoModeDescription value throws after caption is set and the caller gets a caption
        /// with an empty mode.
        /// </summary>
        public void GetDisplayInfos(out string caption, out string mode)
        {
            caption = string.Empty;
            mode = string.Empty;

            try
            {
                ManagementClass mgmtClass = new ManagementClass("win32_videocontroller");
                ManagementObjectCollection moc = mgmtClass.GetInstances();

                if (moc.Count > 0)
                {
                    foreach (ManagementObject mo in moc)
                    {
                        caption = mo.Properties["Caption"].Value.ToString();
                        mode = mo.Properties["VideoModeDescription"].Value.ToString();
                        break;
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Nothing here catches exceptions, so a failing WMI query in SharedFunctions reaches the
        /// COM caller.
        /// </summary>
        public string GetBiosUUID()
        {
            return SharedFunctions.GetBiosUUID();
        }

        public string GetUserName()
        {
            string userName = string.Empty;

            try
            {
                userName = Environment.UserName;
            }
            catch
            {
            }

            // Falls back to the USERNAME environment variable only when the first lookup threw or
            // gave an empty name; that variable can be absent, in which case the method returns
            // null instead of an empty string.
            if (userName == string.Empty)
            {
                try
                {
                    userName = Environment.GetEnvironmentVariable("USERNAME");
                }
                catch
                {
                }
            }

            return userName;
        }

        public string GetPhysicalMemory()
        {
            string sTotalPhysicalMemory = string.Empty;

            try
            {
                long lTotalPhysicalMemory = 0;
                long lMemCapacity = 0;

                ManagementScope win32Scope = new ManagementScope();
                ObjectQuery query = new ObjectQuery("SELECT Capacity FROM Win32_PhysicalMemory");
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(win32Scope, query);
                ManagementObjectCollection moCollection = searcher.Get();

                // Capacity is reported per memory module in bytes, so the loop adds all modules
                // before converting; with no modules the result stays empty instead of "0 MB".
                if (moCollection.Count > 0)
                {
                    foreach (ManagementObject moItem in moCollection)
                    {
                        lMemCapacity = Convert.ToInt64(moItem["Capacity"]);
                        lTotalPhysicalMemory += lMemCapacity;
                    }

                    // Two integer divisions convert bytes to whole megabytes and drop any
                    // remainder; for example, two modules of 8589934592 bytes sum to 17179869184,
                    // which becomes "16384 MB".
                    lTotalPhysicalMemory = (lTotalPhysicalMemory / 1024) / 1024;
                    sTotalPhysicalMemory = lTotalPhysicalMemory.ToString() + " MB";
                }
            }
            catch
            {
            }

            return sTotalPhysicalMemory;
        }

        public void GetProcessorInfos(out string name, out string cores, out string logicalProcessors)
        {
            name = string.Empty;
            cores = string.Empty;
            logicalProcessors = string.Empty;

            try
            {
                ManagementClass mgmtClass = new ManagementClass("Win32_Processor");
                ManagementObjectCollection moc = mgmtClass.GetInstances();

                // Only the first processor instance is read, so on a machine with several sockets
                // the core and logical processor counts cover one socket, and the name becomes
                // Name, Caption and SocketDesignation joined by ", ".
                if (moc.Count > 0)
                {
                    foreach (ManagementObject mo in moc)
                    {
                        name = (string)mo["Name"];
                        cores = mo.Properties["NumberOfCores"].Value.ToString();
                        logicalProcessors = mo.Properties["NumberOfLogicalProcessors"].Value.ToString();

                        // Aggiungo anche le informazioni sul caption e il socket
                        name = name + ", " + (string)mo["Caption"];
                        name = name + ", " + (string)mo["SocketDesignation"];

                        break;
                    }
                }
            }
            catch
            {
            }
        }

        public void GetOSInfos(out string caption, out string version, out string architecture)
        {
            caption = "Unknown";
            version = string.Empty;
            architecture = string.Empty;

            try
            {
                ManagementObjectSearcher searcher = new ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem");

                if (searcher.Get().Count > 0)
                {
                    // Caption is trimmed of surrounding spaces; if several instances come back,
                    // the last one wins.
                    foreach (ManagementObject moItem in searcher.Get())
                    {
                        caption = ((string)moItem["Caption"]).Trim();
                        version = (string)moItem["Version"];
                        architecture = (string)moItem["OSArchitecture"];
                    }
                }
            }
            catch
            {
            }
        }

        public string GetComputerName()
        {
            string cn = string.Empty;

            try
            {
                cn = Environment.MachineName;
            }
            catch
            {
            }

            // When MachineName threw or was empty, the Name of Win32_ComputerSystem is used
            // instead, taking the last instance returned.
            if (cn == string.Empty)
            {
                try
                {
                    ManagementClass mgmtClass = new ManagementClass("Win32_ComputerSystem");
                    ManagementObjectCollection moc = mgmtClass.GetInstances();

                    if (moc.Count > 0)
                    {
                        foreach (ManagementObject mo in moc)
                        {
                            cn = (string)mo["Name"];
                        }
                    }
                }
                catch
                {
                }                
            }

            return cn;
        }

        public bool GetSessionInfos(out string session, out string client)
        {
            session = string.Empty;
            client = string.Empty;

            bool isConsole = true;

            try
            {
                // A missing or empty SESSIONNAME is treated as a console session.
                session = Environment.GetEnvironmentVariable("SESSIONNAME");
                if (string.IsNullOrEmpty(session))
                    session = "Console";

                // The prefix test is case-insensitive through ToUpper; only sessions starting with
                // "RDP-" count as remote, take the client from CLIENTNAME (empty when absent) and
                // make the method return false, while an exception leaves the return value true.
                if (session.ToUpper().StartsWith("RDP-"))
                {
                    client = Environment.GetEnvironmentVariable("CLIENTNAME");
                    if (string.IsNullOrEmpty(client))
                        client = string.Empty;

                    isConsole = false;
                }
            }
            catch
            {
            }

            return isConsole;
        }  

        public void GetOfficeInfos(out string version, out string build_full)
        {
            version = "Unknown";
            build_full = string.Empty;

            try
            {
                // Starts a new instance of the COM server registered under this ProgID through
                // late binding, reads its Version and buildFull properties, then asks it to quit;
                // when the ProgID is not registered the version stays "Unknown".
                Type officeType = Type.GetTypeFromProgID("Word.Application");
                if (officeType != null)
                {
                    dynamic officeObject = Activator.CreateInstance(officeType);

                    version = officeObject.Version;
                    build_full = officeObject.buildFull;
                    
                    officeObject.Quit();
                    officeObject = null;
                }
            }
            catch
            {
            }
        }
    }
}
