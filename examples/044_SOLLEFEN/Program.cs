// Example for 044_SOLLEFEN: does the COM caller's part against an FTP and an SFTP server.
// Usage: SollefenExample.exe [host] [ftpPort] [sftpPort] [user] [password]
// The defaults are the local servers of tests/Misc.Tests/servers/start-servers.sh.
using System;
using System.IO;
using SOLLEFEN;

static class Program
{
    static int Main(string[] args)
    {
        string Arg(int i, string value) => args.Length > i ? args[i] : value;
        var host = Arg(0, "127.0.0.1");
        var user = Arg(3, "sollefen");
        var password = Arg(4, "sollefen-test");
        var local = Path.Combine(Path.GetTempPath(), "sollefen-example");
        Directory.CreateDirectory(local);
        var file = Path.Combine(local, "hello.txt");
        File.WriteAllText(file, "hello from SOLLEFEN");
        try
        {
            FtpClientInterface ftp = new FtpClient { Host = host, Port = int.Parse(Arg(1, "2121")), Username = user, Password = password };
            ftp.MakeDirectory("sollefen-example/in");
            ftp.PutFile(file, "sollefen-example/in/hello.txt");
            ftp.GetFile("sollefen-example/in/hello.txt", Path.Combine(local, "ftp-copy.txt"));
            ftp.DeleteDirectory("sollefen-example");
            Console.WriteLine("FTP: uploaded and read back '{0}'", File.ReadAllText(Path.Combine(local, "ftp-copy.txt")));

            SFtpClientInterface sftp = new SFtpClient { Host = host, Port = int.Parse(Arg(2, "2222")), Username = user, Password = password };
            string error;
            sftp.VerifyConnection(out error);
            Console.WriteLine("SFTP: connection {0}", error == string.Empty ? "ok" : error);
            sftp.PutFile(file, "hello.txt");
            Console.WriteLine("SFTP: home holds {0}", sftp.ListDirectory("."));
            sftp.GetFile("hello.txt", Path.Combine(local, "sftp-copy.txt"));
            sftp.DeleteFile("hello.txt");
            Console.WriteLine("SFTP: uploaded and read back '{0}'", File.ReadAllText(Path.Combine(local, "sftp-copy.txt")));
            return 0;
        }
        catch (Exception ex)
        {
            Console.WriteLine("Failed: " + ex.Message);
            return 1;
        }
        finally
        {
            Directory.Delete(local, true);
        }
    }
}
