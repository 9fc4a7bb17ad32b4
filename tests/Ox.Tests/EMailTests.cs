using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Ox.Framework.Sys.Network.EMail;
using Xunit;

namespace Ox.Tests
{
    public class EMailTests
    {
        /// <summary>Answers one SMTP session on 127.0.0.1 and keeps what it was sent.</summary>
        private sealed class SmtpSink
        {
            private readonly TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            public readonly StringBuilder Session = new StringBuilder();
            public readonly Thread Thread;

            public SmtpSink()
            {
                listener.Start();
                Thread = new Thread(Serve) { IsBackground = true };
                Thread.Start();
            }

            public int Port
            {
                get { return ((IPEndPoint)listener.LocalEndpoint).Port; }
            }

            private void Serve()
            {
                using (TcpClient client = listener.AcceptTcpClient())
                using (NetworkStream stream = client.GetStream())
                using (StreamReader reader = new StreamReader(stream, Encoding.ASCII))
                using (StreamWriter writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
                {
                    client.ReceiveTimeout = 10000;
                    writer.WriteLine("220 sink ready");
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        Session.AppendLine(line);
                        string command = line.ToUpperInvariant();
                        if (command.StartsWith("DATA"))
                        {
                            writer.WriteLine("354 go on");
                            while ((line = reader.ReadLine()) != null && line != ".")
                                Session.AppendLine(line);
                            writer.WriteLine("250 queued");
                        }
                        else if (command.StartsWith("QUIT"))
                        {
                            writer.WriteLine("221 bye");
                            break;
                        }
                        else
                            writer.WriteLine("250 ok");
                    }
                }
                listener.Stop();
            }
        }

        [Fact]
        public void MessageIsSentToTheSmtpHostOfTheSettings()
        {
            SmtpSink sink = new SmtpSink();
            string file = Path.Combine(Path.GetTempPath(), "ox-mail-" + Guid.NewGuid().ToString("N") + ".config");
            File.WriteAllText(file,
                "<?xml version=\"1.0\"?><configuration><configSections>"
                + "<section name=\"ManagerSmtpClientSection\" type=\"Ox.Framework.Sys.Network.EMail.Configuration.PRISATROManagerSmtpClientSection, Ox\" />"
                + "</configSections><ManagerSmtpClientSection defaultSmtpClient=\"local\">"
                + "<smtpClients><add name=\"local\" host=\"127.0.0.1\" port=\"" + sink.Port + "\" /></smtpClients>"
                + "<eMails><add name=\"Order\" from=\"shop@example.com\" to=\"ada@example.com;bob@example.com\" subject=\"Your order\" /></eMails>"
                + "</ManagerSmtpClientSection></configuration>");
            try
            {
                ExeConfigurationFileMap map = new ExeConfigurationFileMap { ExeConfigFilename = file };
                TestSettings.Sections["ManagerSmtpClientSection"] = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None).GetSection("ManagerSmtpClientSection");
                TestSettings.Install();

                Assert.True(EMailHelper.ManagerMailIsEnable);
                EMailHelper.SendMail("Order", "Order 42 shipped");
                Assert.True(sink.Thread.Join(10000));

                string session = sink.Session.ToString();
                Assert.Contains("MAIL FROM:<shop@example.com>", session);
                Assert.Contains("RCPT TO:<ada@example.com>", session);
                Assert.Contains("RCPT TO:<bob@example.com>", session);
                Assert.Contains("Subject: Your order", session);
                Assert.Contains("Order 42 shipped", session);
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
