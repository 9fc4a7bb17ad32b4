// Example for 054_System (DRAROLIX): does the COM caller's part, LoginAndDownload of one archived document.
// Usage: ArchiviaExample.exe [authUrl] [docsUrl] [user] [password] [sysRecord] [destFolder]
//        (defaults: http://127.0.0.1:8082/Auth.svc, http://127.0.0.1:8082/Document.svc, record 1, current folder)
using System;
using System.IO;
using DRAROLIX;

static class Program
{
    static int Main(string[] args)
    {
        var request = new LoginAndDownloadRequestDTO
        {
            endPointAuth = args.Length > 0 ? args[0] : "http://127.0.0.1:8082/Auth.svc",
            endPointDocs = args.Length > 1 ? args[1] : "http://127.0.0.1:8082/Document.svc",
            username = args.Length > 2 ? args[2] : "demo",
            password = args.Length > 3 ? args[3] : "demo",
            sysRecord = args.Length > 4 ? int.Parse(args[4]) : 1,
            sysSeriale = "",
            dbSerial = "",
            fileDestPath = (args.Length > 5 ? args[5] : Directory.GetCurrentDirectory()) + Path.DirectorySeparatorChar
        };
        var response = new LoginAndDownloadResponseDTO();
        new CGCLS_ARCHPLUSWS().LoginAndDownload(ref request, ref response);
        Console.WriteLine(response.error == "" ? "Downloaded " + request.fileDestPath + response.fileName : "Error: " + response.error);
        return response.error == "" ? 0 : 1;
    }
}
