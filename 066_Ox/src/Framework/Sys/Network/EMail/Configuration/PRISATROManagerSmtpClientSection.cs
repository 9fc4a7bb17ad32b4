// Written from the callers in this part (the original files are missing): the configuration
// section that declares the SMTP clients (host, port, credentials) and the e-mails (from, to,
// subject, client) that EMailHelper sends, and the default controller that reads it.
//
//   <section name="ManagerSmtpClientSection"
//            type="Ox.Framework.Sys.Network.EMail.Configuration.PRISATROManagerSmtpClientSection, Ox" />
//   <ManagerSmtpClientSection enabled="true" defaultSmtpClient="main">
//     <smtpClients><add name="main" host="127.0.0.1" port="25" /></smtpClients>
//     <eMails><add name="Order" from="shop@example.com" to="a@example.com;b@example.com" subject="Order" /></eMails>
//   </ManagerSmtpClientSection>
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Net;
using System.Net.Mail;

namespace Ox.Framework.Sys.Network.EMail.Configuration
{
    /// <summary>The section of the SMTP clients and e-mails.</summary>
    public sealed class PRISATROManagerSmtpClientSection : ConfigurationSection, IITCManagerSmtpClientSection
    {
        private IITCControlerManagerSmtpClient controler;
        private IITCManagerSmtpClient defaultSmtpClient;

        [ConfigurationProperty("enabled", DefaultValue = true)]
        public bool Enabled
        {
            get { return (bool)this["enabled"]; }
        }

        /// <summary>The full name of the controller class (optional).</summary>
        [ConfigurationProperty("typeOfControler", DefaultValue = "")]
        public string TypeOfControlerName
        {
            get { return (string)this["typeOfControler"]; }
        }

        /// <summary>The name of the SMTP client used when an e-mail names none.</summary>
        [ConfigurationProperty("defaultSmtpClient", DefaultValue = "")]
        public string DefaultSmtpClientName
        {
            get { return (string)this["defaultSmtpClient"]; }
        }

        [ConfigurationProperty("smtpClients")]
        [ConfigurationCollection(typeof(PRISATROSmtpClientElement))]
        public PRISATROSmtpClientElementCollection SmtpClients
        {
            get { return (PRISATROSmtpClientElementCollection)this["smtpClients"]; }
        }

        [ConfigurationProperty("eMails")]
        [ConfigurationCollection(typeof(PRISATROEMailElement))]
        public PRISATROEMailElementCollection EMailElements
        {
            get { return (PRISATROEMailElementCollection)this["eMails"]; }
        }

        public string SectionName
        {
            get { return SectionInformation.Name; }
        }

        public Type TypeOfControler
        {
            get
            {
                if (string.IsNullOrEmpty(TypeOfControlerName))
                    return typeof(PRISATRODefaultControlerManagerSmtpClient);
                return Type.GetType(TypeOfControlerName, true);
            }
        }

        public IITCControlerManagerSmtpClient Controler
        {
            get
            {
                if (controler == null)
                {
                    Type type = TypeOfControler;
                    controler = type.GetConstructor(new Type[] { typeof(IITCManagerSmtpClientSection) }) != null
                        ? (IITCControlerManagerSmtpClient)Activator.CreateInstance(type, this)
                        : (IITCControlerManagerSmtpClient)Activator.CreateInstance(type);
                }
                return controler;
            }
        }

        /// <summary>The client named by defaultSmtpClient, unless another one was set.</summary>
        public IITCManagerSmtpClient DefaultSmtpClient
        {
            get
            {
                if (defaultSmtpClient == null && !string.IsNullOrEmpty(DefaultSmtpClientName))
                    defaultSmtpClient = SmtpClients.GetElementByKey(DefaultSmtpClientName);
                return defaultSmtpClient;
            }
            set { defaultSmtpClient = value; }
        }

        public IITCEMailElementCollection EMails
        {
            get { return EMailElements; }
        }

        public IITCManagerSmtpElementollection ManagerSmtpClient
        {
            get { return SmtpClients; }
        }
    }

    /// <summary>
    /// Reads everything from the section; sending can also be switched off for the whole
    /// application (Enabled).
    /// </summary>
    public sealed class PRISATRODefaultControlerManagerSmtpClient : IITCControlerManagerSmtpClient
    {
        private static bool enabled = true;
        private readonly IITCManagerSmtpClientSection section;

        public PRISATRODefaultControlerManagerSmtpClient(IITCManagerSmtpClientSection section)
        {
            this.section = section;
        }

        /// <summary>Whether the application sends e-mails at all.</summary>
        public static bool Enabled
        {
            get { return enabled; }
            set { enabled = value; }
        }

        public IITCManagerSmtpClientSection ManagerSmtpClientSection
        {
            get { return section; }
        }

        public bool IsEnabled(IITCManagerSmtpClientSection managerSMTP)
        {
            return enabled && managerSMTP != null && managerSMTP.Enabled;
        }

        public bool IsEnabled(IITCManagerSmtpClientSection managerSMTP, IITCEMailElement eMailElement)
        {
            return IsEnabled(managerSMTP) && eMailElement != null && eMailElement.Enabled;
        }

        public IITCManagerSmtpClient DefaultSmtpClient
        {
            get { return section == null ? null : section.DefaultSmtpClient; }
        }

        /// <summary>Only the declared e-mails exist.</summary>
        public IITCEMailElement EMailElementResolve(string key)
        {
            return null;
        }

        /// <summary>Only the declared clients exist.</summary>
        public IITCManagerSmtpClient ManagerEmailClientResolve(string key)
        {
            return null;
        }
    }

    /// <summary>An SMTP client: its host, port and credentials.</summary>
    public sealed class PRISATROSmtpClientElement : ConfigurationElement, IITCManagerSmtpElement, IITCSmtpClientCredentials
    {
        private readonly object syncRoot = new object();
        private SmtpClient client;

        [ConfigurationProperty("name", IsRequired = true, IsKey = true)]
        public string Name
        {
            get { return (string)this["name"]; }
        }

        [ConfigurationProperty("host", IsRequired = true)]
        public string Host
        {
            get { return (string)this["host"]; }
        }

        [ConfigurationProperty("port", DefaultValue = 25)]
        public int Port
        {
            get { return (int)this["port"]; }
        }

        /// <summary>Whether the same SmtpClient is kept for every message.</summary>
        [ConfigurationProperty("isPersistant", DefaultValue = false)]
        public bool IsPersistant
        {
            get { return (bool)this["isPersistant"]; }
        }

        [ConfigurationProperty("useDefaultCredentials", DefaultValue = false)]
        public bool UseDefaultCredentials
        {
            get { return (bool)this["useDefaultCredentials"]; }
        }

        [ConfigurationProperty("userName", DefaultValue = "")]
        public string UserName
        {
            get { return (string)this["userName"]; }
        }

        [ConfigurationProperty("password", DefaultValue = "")]
        public string Password
        {
            get { return (string)this["password"]; }
        }

        ICredentialsByHost IITCSmtpClientCredentials.Credentials
        {
            get { return string.IsNullOrEmpty(UserName) ? null : new NetworkCredential(UserName, Password); }
        }

        /// <summary>The user name and password, or null when none is given.</summary>
        public IITCSmtpClientCredentials Credentials
        {
            get { return string.IsNullOrEmpty(UserName) ? null : this; }
        }

        /// <summary>A client for the host (the same one each time when IsPersistant).</summary>
        public SmtpClient Client
        {
            get
            {
                lock (syncRoot)
                {
                    if (client != null)
                        return client;
                    SmtpClient newClient = new SmtpClient(Host, Port);
                    newClient.UseDefaultCredentials = UseDefaultCredentials;
                    if (Credentials != null)
                        newClient.Credentials = Credentials.Credentials;
                    if (IsPersistant)
                        client = newClient;
                    return newClient;
                }
            }
        }

        public object SyncRoot
        {
            get { return syncRoot; }
        }

        public bool IsSynchronized
        {
            get { return true; }
        }
    }

    /// <summary>An e-mail: its sender, recipients (separated by ';'), subject and client.</summary>
    public sealed class PRISATROEMailElement : ConfigurationElement, IITCEMailElement
    {
        [ConfigurationProperty("name", IsRequired = true, IsKey = true)]
        public string Name
        {
            get { return (string)this["name"]; }
        }

        [ConfigurationProperty("enabled", DefaultValue = true)]
        public bool Enabled
        {
            get { return (bool)this["enabled"]; }
        }

        [ConfigurationProperty("from", IsRequired = true)]
        public string FromAddress
        {
            get { return (string)this["from"]; }
        }

        [ConfigurationProperty("replyTo", DefaultValue = "")]
        public string ReplyToAddress
        {
            get { return (string)this["replyTo"]; }
        }

        [ConfigurationProperty("to", DefaultValue = "")]
        public string ToAddresses
        {
            get { return (string)this["to"]; }
        }

        [ConfigurationProperty("bcc", DefaultValue = "")]
        public string BccAddresses
        {
            get { return (string)this["bcc"]; }
        }

        [ConfigurationProperty("subject", DefaultValue = "")]
        public string Subject
        {
            get { return (string)this["subject"]; }
        }

        /// <summary>The name of the SMTP client; empty for the default one.</summary>
        [ConfigurationProperty("smtpClient", DefaultValue = "")]
        public string SmtpClient
        {
            get { return (string)this["smtpClient"]; }
        }

        public MailAddress From
        {
            get { return ToAddress(FromAddress); }
        }

        /// <summary>The address for the answers; the sender when none is given.</summary>
        public MailAddress ReplyTo
        {
            get { return string.IsNullOrEmpty(ReplyToAddress) ? From : ToAddress(ReplyToAddress); }
        }

        public MailAddress[] To
        {
            get { return ParseAddresses(ToAddresses); }
        }

        public MailAddress[] Bcc
        {
            get { return ParseAddresses(BccAddresses); }
        }

        private static MailAddress ToAddress(string address)
        {
            try
            {
                return new MailAddress(address.Trim());
            }
            catch (Exception error)
            {
                throw new PRISATROMailAdressConverterException(address, error);
            }
        }

        private static MailAddress[] ParseAddresses(string addresses)
        {
            List<MailAddress> list = new List<MailAddress>();
            if (!string.IsNullOrEmpty(addresses))
            {
                foreach (string address in addresses.Split(';'))
                {
                    if (address.Trim().Length > 0)
                        list.Add(ToAddress(address));
                }
            }
            return list.ToArray();
        }
    }

    public sealed class PRISATROSmtpClientElementCollection : ConfigurationElementCollection, IITCManagerSmtpElementollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new PRISATROSmtpClientElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((PRISATROSmtpClientElement)element).Name;
        }

        /// <summary>The client of this name, or null.</summary>
        public IITCManagerSmtpElement GetElementByKey(string key)
        {
            return (PRISATROSmtpClientElement)BaseGet(key);
        }
    }

    public sealed class PRISATROEMailElementCollection : ConfigurationElementCollection, IITCEMailElementCollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new PRISATROEMailElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((PRISATROEMailElement)element).Name;
        }

        /// <summary>The e-mail of this name, or null.</summary>
        public IITCEMailElement GetElementByKey(string key)
        {
            return (PRISATROEMailElement)BaseGet(key);
        }
    }
}
