/*
 * Describes one e-mail to send: server host, optional port and SSL switch, login credentials,
 * sender, recipients and the message content. The constructors create every nested object and
 * collection up front, so a caller can fill in fields without null checks.
 */
using System;
using System.Collections.Generic;
using System.Net.Mail;
using System.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Mail
{
    public class MailMessageInfo
    {
        public MailMessageInfo()
        {
            // Each attachment pairs a stream with a string.
            Attachments = new List<Tuple<Stream,string>>();
        }

        public ICollection<Tuple<Stream,string>> Attachments { get; private set; }
        public string Body { get; set; }
        public string Subject { get; set; }
        public bool IsBodyHtml { get; set; }
        public AlternateView AlternateView { get; set; }
    }

    public class MailRequest
    {
        public MailRequest()
        {
            ServerConfiguration = new MailServerConfiguration();
            UserInfo = new MailUserInfo();
            SenderInfo = new MailSenderInfo();
            Recipients = new List<string>();
            MessageInfo = new MailMessageInfo();
        }
        public MailServerConfiguration ServerConfiguration { get; private set; }
        public MailUserInfo UserInfo { get; private set; }
        public MailSenderInfo SenderInfo { get; private set; }
        public ICollection<string> Recipients { get; private set; }

        public MailMessageInfo MessageInfo { get; private set; }
    }

    public class MailSenderInfo
    {
        public string Address { get; set; }
        public string DisplayName { get; set; }
    }
    public class MailServerConfiguration
    {
        public string Host { get; set; }
        /// <summary>
        /// Null leaves the port unspecified, a state a plain int could not express.
        /// </summary>
        public int? Port { get; set; }
        public bool EnableSsl { get; set; }

    }
    public class MailUserInfo
    {
        public string Domain { get; set; }
        public string User { get; set; }
        public string Password { get; set; }
    }
}
