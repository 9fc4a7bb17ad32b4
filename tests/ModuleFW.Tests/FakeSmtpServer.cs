// Test helper: an SMTP server on 127.0.0.1 at the port of the test's mail settings (App.config,
// system.net/mailSettings): it takes the mails that are sent (envelope and data) and answers every
// command with success. Timeouts keep a stuck client from hanging a test.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Configuration;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace ModuleFW.Tests
{
    public sealed class FakeSmtpServer : IDisposable
    {
        public sealed class Mail
        {
            public string From;
            public List<string> To = new List<string>();
            public string Data;
        }

        private readonly TcpListener _listener;
        private readonly List<Mail> _mails = new List<Mail>();

        public FakeSmtpServer()
        {
            var settings = (SmtpSection)System.Configuration.ConfigurationManager.GetSection("system.net/mailSettings/smtp");
            _listener = new TcpListener(IPAddress.Loopback, settings.Network.Port);
            _listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
            _listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public IList<Mail> Mails
        {
            get { lock (_mails) return _mails.ToArray(); }
        }

        private void Accept()
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = _listener.AcceptTcpClient();
                }
                catch (Exception)
                {
                    return;
                }
                using (client)
                {
                    try
                    {
                        Serve(client);
                    }
                    catch (IOException)
                    {
                    }
                }
            }
        }

        private void Serve(TcpClient client)
        {
            client.ReceiveTimeout = 5000;
            client.SendTimeout = 5000;
            var stream = client.GetStream();
            var reader = new StreamReader(stream, Encoding.ASCII);
            var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
            writer.WriteLine("220 127.0.0.1 ESMTP");
            var mail = new Mail();
            string line;
            while ((line = reader.ReadLine()) != null)
            {
                var command = line.ToUpperInvariant();
                if (command.StartsWith("EHLO") || command.StartsWith("HELO"))
                {
                    writer.WriteLine("250 127.0.0.1");
                }
                else if (command.StartsWith("MAIL FROM:"))
                {
                    mail.From = line.Substring(10).Trim().Trim('<', '>');
                    writer.WriteLine("250 OK");
                }
                else if (command.StartsWith("RCPT TO:"))
                {
                    mail.To.Add(line.Substring(8).Trim().Trim('<', '>'));
                    writer.WriteLine("250 OK");
                }
                else if (command == "DATA")
                {
                    writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                    var data = new StringBuilder();
                    while ((line = reader.ReadLine()) != null && line != ".")
                    {
                        data.AppendLine(line);
                    }
                    mail.Data = data.ToString();
                    lock (_mails) _mails.Add(mail);
                    mail = new Mail();
                    writer.WriteLine("250 OK");
                }
                else if (command == "QUIT")
                {
                    writer.WriteLine("221 Bye");
                    return;
                }
                else
                {
                    writer.WriteLine("250 OK");
                }
            }
        }

        public void Dispose()
        {
            _listener.Stop();
        }
    }
}
