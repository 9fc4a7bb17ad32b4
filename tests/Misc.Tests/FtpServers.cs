using System;
using System.IO;
using System.Net.Sockets;

namespace Misc.Tests
{
    /// <summary>
    /// The local FTP and SFTP servers started by servers/start-servers.sh (run as root before the tests).
    /// </summary>
    internal static class FtpServers
    {
        public const string Host = "127.0.0.1";
        public const int FtpPort = 2121;
        public const int SftpPort = 2222;
        public const string User = "sollefen";
        public const string Password = "sollefen-test";
        /// <summary>The user's login directory, where both servers put relative paths.</summary>
        public const string Home = "/home/sollefen";

        /// <summary>Fails the test at once, with the way out, when the server is not listening.</summary>
        public static void Require(int port)
        {
            using (var client = new TcpClient())
            {
                var connect = client.BeginConnect(Host, port, null, null);
                if (!connect.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(3)) || !client.Connected)
                    throw new InvalidOperationException(
                        $"No server on {Host}:{port}: run 'bash tests/Misc.Tests/servers/start-servers.sh' as root first.");
                client.EndConnect(connect);
            }
        }

        public static string NewLocalDirectory()
        {
            var path = Path.Combine(Path.GetTempPath(), "misc-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(path);
            return path;
        }

        public static string NewRemoteName()
        {
            return "misc-" + Guid.NewGuid().ToString("N").Substring(0, 12);
        }
    }
}
