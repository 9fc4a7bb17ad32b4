using System;
using System.IO;
using System.Linq;
using System.Net;
using SOLLEFEN;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// 044_SOLLEFEN FtpClient against the local vsftpd (servers/start-servers.sh).
    /// </summary>
    public class FtpClientTests : IDisposable
    {
        private readonly string _local = FtpServers.NewLocalDirectory();
        private readonly string _remote = FtpServers.NewRemoteName();

        public FtpClientTests()
        {
            FtpServers.Require(FtpServers.FtpPort);
        }

        public void Dispose()
        {
            Directory.Delete(_local, true);
            var remote = Path.Combine(FtpServers.Home, _remote);
            if (Directory.Exists(remote)) Directory.Delete(remote, true);
        }

        private static FtpClientInterface NewClient(string password = FtpServers.Password)
        {
            return new FtpClient
            {
                Host = FtpServers.Host,
                Port = FtpServers.FtpPort,
                Username = FtpServers.User,
                Password = password,
            };
        }

        private string LocalFile(string name, string content)
        {
            var path = Path.Combine(_local, name);
            File.WriteAllText(path, content);
            return path;
        }

        private string ServerPath(string relative)
        {
            return Path.Combine(FtpServers.Home, _remote, relative);
        }

        [Fact]
        public void MakeDirectory_PutFile_GetFile_round_trip()
        {
            var client = NewClient();
            client.MakeDirectory(_remote + "/a/b");
            Assert.True(Directory.Exists(ServerPath("a/b")));

            client.PutFile(LocalFile("up.txt", "uploaded text"), "/" + _remote + "/a/b/up.txt");
            Assert.Equal("uploaded text", File.ReadAllText(ServerPath("a/b/up.txt")));

            var back = Path.Combine(_local, "down.txt");
            client.GetFile(_remote + "/a/b/up.txt", back);
            Assert.Equal("uploaded text", File.ReadAllText(back));
        }

        [Fact]
        public void PutFiles_creates_the_path_and_GetFiles_copies_only_files()
        {
            var source = Directory.CreateDirectory(Path.Combine(_local, "src")).FullName;
            File.WriteAllText(Path.Combine(source, "one.txt"), "1");
            File.WriteAllText(Path.Combine(source, "two.txt"), "22");
            var client = NewClient();

            client.PutFiles(source, _remote + "/x/y/");
            Assert.Equal(new[] { "one.txt", "two.txt" }, Directory.GetFiles(ServerPath("x/y")).Select(Path.GetFileName).OrderBy(n => n));

            Directory.CreateDirectory(ServerPath("x/y/sub"));
            var target = Directory.CreateDirectory(Path.Combine(_local, "dst")).FullName;
            client.GetFiles(_remote + "/x/y", target);
            Assert.Equal(new[] { "one.txt", "two.txt" }, Directory.GetFiles(target).Select(Path.GetFileName).OrderBy(n => n));
            Assert.Equal("22", File.ReadAllText(Path.Combine(target, "two.txt")));
            Assert.Empty(Directory.GetDirectories(target));
        }

        [Fact]
        public void DeleteFile_removes_one_file_and_ignores_a_missing_one()
        {
            var client = NewClient();
            client.MakeDirectory(_remote);
            client.PutFile(LocalFile("a.txt", "a"), _remote + "/a.txt");
            client.PutFile(LocalFile("b.txt", "b"), _remote + "/b.txt");

            client.DeleteFile(_remote + "/a.txt");
            client.DeleteFile(_remote + "/missing.txt");

            Assert.Equal(new[] { "b.txt" }, Directory.GetFiles(ServerPath("")).Select(Path.GetFileName));
        }

        [Fact]
        public void DeleteFiles_deletes_the_files_that_match_the_wildcard()
        {
            var client = NewClient();
            client.MakeDirectory(_remote + "/w");
            foreach (var name in new[] { "r1.TXT", "r2.txt", "keep.log" })
                client.PutFile(LocalFile(name, name), _remote + "/w/" + name);

            client.DeleteFiles(_remote + "/w/*.txt");
            Assert.Equal(new[] { "keep.log" }, Directory.GetFiles(ServerPath("w")).Select(Path.GetFileName));

            client.DeleteFiles(_remote + "/w/");
            Assert.Empty(Directory.GetFiles(ServerPath("w")));
        }

        [Fact]
        public void DeleteFiles_in_a_missing_directory_throws()
        {
            var ex = Assert.Throws<InvalidOperationException>(() => NewClient().DeleteFiles(_remote + "/nothere/*.txt"));
            Assert.Contains("RemotePath not found", ex.Message);
        }

        [Fact]
        public void DeleteDirectory_removes_the_whole_tree()
        {
            var client = NewClient();
            client.MakeDirectory(_remote + "/t/u/v");
            client.PutFile(LocalFile("f1.txt", "1"), _remote + "/t/f1.txt");
            client.PutFile(LocalFile("f2.txt", "2"), _remote + "/t/u/v/f2.txt");

            client.DeleteDirectory("/" + _remote + "/t/");

            Assert.False(Directory.Exists(ServerPath("t")));
            Assert.True(Directory.Exists(ServerPath("")));
        }

        [Fact]
        public void GetFile_of_a_missing_file_throws()
        {
            var ex = Assert.Throws<InvalidOperationException>(() => NewClient().GetFile(_remote + "/none.txt", Path.Combine(_local, "none.txt")));
            Assert.Contains("RemoteFile not found", ex.Message);
            Assert.False(File.Exists(Path.Combine(_local, "none.txt")));
        }

        [Fact]
        public void A_wrong_password_is_refused()
        {
            var ex = Assert.Throws<WebException>(() => NewClient("wrong").MakeDirectory(_remote));
            Assert.Equal(FtpStatusCode.NotLoggedIn, ((FtpWebResponse)ex.Response).StatusCode);
            Assert.False(Directory.Exists(ServerPath("")));
        }
    }
}
