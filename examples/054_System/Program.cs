// Example for 054_System (DRAROLIX): does the COM caller's part, LoginAndDownload of one archived document, against
// the local stand-in of the document archive (stubs/LocalServices/ArchiviaServices.cs on 127.0.0.1, account
// demo/demo, records 1 and 2), then the same with a wrong password.
// Usage: ArchiviaExample.exe [sysRecord] [destFolder] [password]
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using DRAROLIX;
using LocalServices;

static class Program
{
    static int Main(string[] args)
    {
        using (var archive = new ArchiviaServices("demo", "demo"))
        {
            archive.Documents[1] = new KeyValuePair<string, byte[]>("fattura-2024-001.pdf", Encoding.ASCII.GetBytes("%PDF-1.4 fattura 2024/001"));
            archive.Documents[2] = new KeyValuePair<string, byte[]>("contratto-rossi.pdf", Encoding.ASCII.GetBytes("%PDF-1.4 contratto Rossi srl"));
            var response = Download(archive, args.Length > 0 ? int.Parse(args[0]) : 1, args.Length > 1 ? args[1] : Directory.GetCurrentDirectory(), args.Length > 2 ? args[2] : "demo");
            // The login step alone, as LoginAndDownload does it, shows the archive's refusal of a wrong password.
            var client = new CGCLS_ARCHPLUSWS { EndPointAuth = archive.AuthAddress, Password = "wrong" };
            var init = new CryptoInitRequestDTO();
            var session = new CryptoInitResponseDTO();
            client.CryptoInit(ref init, ref session);
            client.Ip = session.ipAddress;
            var login = new LoginRequestDTO { userID = "demo", sid = session.sid };
            var refused = new LoginResponseDTO();
            client.Login(ref login, ref refused);
            Console.WriteLine("Wrong password: " + refused.error.Split('\n')[0]);
            return response.error == "" ? 0 : 1;
        }
    }

    static LoginAndDownloadResponseDTO Download(ArchiviaServices archive, int record, string folder, string password)
    {
        var request = new LoginAndDownloadRequestDTO
        {
            endPointAuth = archive.AuthAddress, endPointDocs = archive.DocsAddress, username = "demo", password = password,
            sysRecord = record, sysSeriale = "", dbSerial = "", fileDestPath = folder.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar
        };
        var response = new LoginAndDownloadResponseDTO();
        new CGCLS_ARCHPLUSWS().LoginAndDownload(ref request, ref response);
        if (response.error == "")
            Console.WriteLine("Downloaded record " + record + ": " + request.fileDestPath + response.fileName + " (" + File.ReadAllText(request.fileDestPath + response.fileName) + ")");
        else
            Console.WriteLine("Record " + record + ": " + response.error.Split('\n')[0]);
        return response;
    }
}
