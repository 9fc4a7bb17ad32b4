// Example for 047_FWBOREPORTSERVICES: does the COM caller's part (Initialize, server info, a folder listing).
// Usage: ReportServicesExample.exe [endpoint] [token] [folder]  (default endpoint: http://127.0.0.1:8083/rs)
using System;
using FWBO_REPORTSERVICES;
using FWBO_REPORTSERVICES.Interfaces;

static class Program
{
    static int Main(string[] args)
    {
        ICLSFW_REPORTSERVICES rs = new CLSFW_REPORTSERVICES();
        rs.Initialize(args.Length > 1 ? args[1] : "token", args.Length > 0 ? args[0] : "http://127.0.0.1:8083/rs");
        IResponseServerInfo info = rs.Server_Info();
        Console.WriteLine("Server_Info: {0} {1}", info.retcod, info.retcod == 0 ? info.info.version + " " + info.info.licenseType : info.message);
        IResponseFolder folder = rs.Get_Folder_Resource(args.Length > 2 ? args[2] : "/reports");
        Console.WriteLine("Get_Folder_Resource: {0} {1}", folder.retcod, folder.retcod == 0 ? folder.folder.label : folder.message);
        return info.retcod == 0 && folder.retcod == 0 ? 0 : 1;
    }
}
