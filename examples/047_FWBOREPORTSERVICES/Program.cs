// Example for 047_FWBOREPORTSERVICES: does the COM caller's part (Initialize, server info, a resource upload, the
// folder and file read back) against the local stand-in of the report server (stubs/LocalServices/ReportServer.cs on
// 127.0.0.1, token "token"), then one call with a wrong token.
// Usage: ReportServicesExample.exe [token] [folder] [file]
using System;
using System.IO;
using System.Text;
using FWBO_REPORTSERVICES;
using FWBO_REPORTSERVICES.Interfaces;
using LocalServices;

static class Program
{
    static int Main(string[] args)
    {
        string folder = args.Length > 1 ? args[1] : "/reports/sales";
        string file = args.Length > 2 ? args[2] : null;
        byte[] content = file == null ? Encoding.UTF8.GetBytes("<jasperReport name=\"sales\"/>") : File.ReadAllBytes(file);
        string name = file == null ? "sales.jrxml" : Path.GetFileName(file);
        using (var server = new ReportServer("token"))
        {
            ICLSFW_REPORTSERVICES rs = new CLSFW_REPORTSERVICES();
            rs.Initialize(args.Length > 0 ? args[0] : "token", server.Address);
            IResponseServerInfo info = rs.Server_Info();
            Console.WriteLine("Server_Info: {0} {1}", info.retcod, info.retcod == 0 ? info.info.version + " " + info.info.licenseType : info.message);
            IResponseMessage upload = rs.Upload_Resource(folder, Convert.ToBase64String(content), name, "uploaded by the example", Path.GetExtension(name).TrimStart('.'), "true", "true");
            Console.WriteLine("Upload_Resource: {0} {1}", upload.retcod, upload.message);
            IResponseFolder read = rs.Get_Folder_Resource(folder);
            Console.WriteLine("Get_Folder_Resource: {0} {1}", read.retcod, read.retcod == 0 ? read.folder.uri + " (" + read.folder.label + "): " + read.folder.description : read.message);
            IResponseFile stored = rs.Get_File_Resource(folder.TrimEnd('/') + "/" + name);
            Console.WriteLine("Get_File_Resource: {0} {1}", stored.retcod, stored.retcod == 0 ? stored.file.uri + " " + stored.file.type + ", " + stored.file.description : stored.message);

            ICLSFW_REPORTSERVICES other = new CLSFW_REPORTSERVICES();
            other.Initialize("wrong-token", server.Address);
            IResponseServerInfo refused = other.Server_Info();
            Console.WriteLine("Wrong token: {0} {1}", refused.retcod, refused.message);
            return info.retcod == 0 && read.retcod == 0 ? 0 : 1;
        }
    }
}
