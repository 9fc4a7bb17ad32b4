using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>067: the RDP logon/logoff program, with the RDP control stand-in, as its own process.</summary>
    public class RdpClientTests
    {
        private static int Run(int port)
        {
            var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RdpClient.exe");
            var start = new ProcessStartInfo("mono", $"\"{exe}\" rdpuser secret . {port}")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            using (var process = Process.Start(start))
            {
                Net.Drain(process.StandardOutput);
                Net.Drain(process.StandardError);
                if (!process.WaitForExit(60000))
                {
                    process.Kill();
                    throw new TimeoutException("RdpClient did not end");
                }
                return process.ExitCode;
            }
        }

        [Fact]
        public void RdpClient_LogsOnAndLogsOffAgain()
        {
            var rdp = new TcpListener(IPAddress.Loopback, 0);
            rdp.Start();
            try
            {
                var accepted = rdp.AcceptTcpClientAsync();
                Assert.Equal(0, Run(((IPEndPoint)rdp.LocalEndpoint).Port));
                Assert.True(accepted.IsCompleted);
            }
            finally
            {
                rdp.Stop();
            }
        }

        [Fact]
        public void RdpClient_EndsWithCode2_WhenTheLogonNeverCompletes()
        {
            Assert.Equal(2, Run(Net.FreePort()));
        }
    }
}
