// Missing own interface, written from its class: what COM callers see of PCInfo (ClassInterfaceType.None).
using System;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true), Guid("D8A8893E-221C-43CB-A2C9-06DF00C3D73C"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IPCInfo
    {
        void GetDisplayInfos(out string caption, out string mode);
        string GetBiosUUID();
        string GetUserName();
        string GetPhysicalMemory();
        void GetProcessorInfos(out string name, out string cores, out string logicalProcessors);
        void GetOSInfos(out string caption, out string version, out string architecture);
        string GetComputerName();
        bool GetSessionInfos(out string session, out string client);
        void GetOfficeInfos(out string version, out string build_full);
    }
}
