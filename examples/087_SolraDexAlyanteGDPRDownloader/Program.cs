// Example for 087 (COM library LogDownload): the calls its legacy COM client makes - Init with the database,
// Execute for one sent log, ErrDesc on failure. The database is SQL Server (not run here).
using System;
using SolraDex.Alyante.GDPR.Downloader;

class Program
{
    static int Main(string[] args)
    {
        string conn = args.Length > 0 ? args[0] : "Server=127.0.0.1;Database=GDPR;User Id=sa;Password=x;Connect Timeout=3";
        string uuid = args.Length > 1 ? args[1] : "00000000-0000-0000-0000-000000000000";
        string path = args.Length > 2 ? args[2] : "LogPrivacy.xml";

        ILogDownload download = new LogDownload();
        download.Init(conn, "LogDownload", "127.0.0.1", "GDPR");
        if (download.Execute(uuid, path))
        {
            Console.WriteLine("Log {0} written to {1}", uuid, path);
            return 0;
        }
        Console.WriteLine("Download failed: {0}", download.ErrDesc);
        return 1;
    }
}
