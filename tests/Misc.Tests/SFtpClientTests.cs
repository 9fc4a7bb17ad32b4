using System;
using System.IO;
using System.Linq;
using Renci.SshNet.Common;
using SOLLEFEN;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// 044_SOLLEFEN SFtpClient against the local OpenSSH server (servers/start-servers.sh).
    /// </summary>
    public class SFtpClientTests : IDisposable
    {
        private readonly string _local = FtpServers.NewLocalDirectory();
        private readonly string _remote = FtpServers.NewRemoteName();

        public SFtpClientTests()
        {
            FtpServers.Require(FtpServers.SftpPort);
            // The remote folder is made by the server's user, so that the client may write in it.
            using (var sftp = new Renci.SshNet.SftpClient(FtpServers.Host, FtpServers.SftpPort, FtpServers.User, FtpServers.Password))
            {
                sftp.Connect();
                sftp.CreateDirectory(_remote);
            }
        }

        public void Dispose()
        {
            Directory.Delete(_local, true);
            var remote = Path.Combine(FtpServers.Home, _remote);
            if (Directory.Exists(remote)) Directory.Delete(remote, true);
        }

        private static SFtpClientInterface NewClient(string password = FtpServers.Password)
        {
            return new SFtpClient
            {
                Host = FtpServers.Host,
                Port = FtpServers.SftpPort,
                Username = FtpServers.User,
                Password = password,
            };
        }

        private string ServerPath(string relative)
        {
            return Path.Combine(FtpServers.Home, _remote, relative);
        }

        [Fact]
        public void PutFile_ListDirectory_GetFile_DeleteFile()
        {
            var client = NewClient();
            var up = Path.Combine(_local, "up.txt");
            File.WriteAllText(up, "over ssh");

            client.PutFile(up, _remote + "/up.txt");
            Assert.Equal("over ssh", File.ReadAllText(ServerPath("up.txt")));

            Directory.CreateDirectory(ServerPath("sub"));
            Assert.Equal(new[] { "sub", "up.txt" }, client.ListDirectory(_remote).Split(new[] { '|' }, StringSplitOptions.RemoveEmptyEntries).OrderBy(n => n));

            var down = Path.Combine(_local, "down.txt");
            client.GetFile(_remote + "/up.txt", down);
            Assert.Equal("over ssh", File.ReadAllText(down));

            client.DeleteFile(_remote + "/up.txt");
            Assert.False(File.Exists(ServerPath("up.txt")));
        }

        [Fact]
        public void PutDirectory_GetDirectory_DeleteDirectory_work_on_the_files_of_one_level()
        {
            var source = Directory.CreateDirectory(Path.Combine(_local, "src")).FullName;
            File.WriteAllText(Path.Combine(source, "a.txt"), "A");
            File.WriteAllText(Path.Combine(source, "b.txt"), "B");
            var client = NewClient();
            // These three change into the folder and then list it by the same name: an absolute path.
            var remote = FtpServers.Home + "/" + _remote;

            client.PutDirectory(source, remote);
            Assert.Equal("B", File.ReadAllText(ServerPath("b.txt")));

            var target = Directory.CreateDirectory(Path.Combine(_local, "dst")).FullName;
            Directory.CreateDirectory(ServerPath("sub"));
            client.GetDirectory(remote, target);
            Assert.Equal(new[] { "a.txt", "b.txt" }, Directory.GetFiles(target).Select(Path.GetFileName).OrderBy(n => n));
            Assert.Equal("A", File.ReadAllText(Path.Combine(target, "a.txt")));

            client.DeleteDirectory(remote);
            Assert.Empty(Directory.GetFiles(ServerPath("")));
            Assert.True(Directory.Exists(ServerPath("sub")));
        }

        [Fact]
        public void VerifyConnection_gives_an_empty_result_or_the_error()
        {
            string result;
            NewClient().VerifyConnection(out result);
            Assert.Equal(string.Empty, result);

            NewClient("wrong").VerifyConnection(out result);
            Assert.NotEqual(string.Empty, result);
        }

        [Fact]
        public void A_wrong_password_fails_the_transfer_and_empties_the_listing()
        {
            var up = Path.Combine(_local, "up.txt");
            File.WriteAllText(up, "x");
            Assert.Throws<SshAuthenticationException>(() => NewClient("wrong").PutFile(up, _remote + "/up.txt"));
            Assert.False(File.Exists(ServerPath("up.txt")));

            File.WriteAllText(ServerPath("seen.txt"), "x");
            Assert.Equal(string.Empty, NewClient("wrong").ListDirectory(_remote));
        }

        [Fact]
        public void GetFile_of_a_missing_file_throws()
        {
            Assert.Throws<SftpPathNotFoundException>(() => NewClient().GetFile(_remote + "/none.txt", Path.Combine(_local, "none.txt")));
        }
    }
}
