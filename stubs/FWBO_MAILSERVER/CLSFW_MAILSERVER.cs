// Stand-in for the VB6 COM mail server FWBO_MAILSERVER, found by its ProgIds
// (FWBO_MAILSERVER.CLSFW_MAILSERVER / .CollDestinatari). Written from its caller in 074 (MailService,
// through IComWrapper.CreateComObject and the CLSFW_MAILSERVER / CollDestinatari interfaces): the
// recipients added to the collection get the mail by SMTP, sent with System.Net.Mail's SmtpClient as
// the program's configuration sets it (system.net/mailSettings: sender, server or pickup folder).
// Members: those MailService calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Net.Mail;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.InteropServices;

namespace FWBO_MAILSERVER
{
    /// <summary>
    /// One recipient of the collection.
    /// </summary>
    public class Destinatario
    {
        public string Indirizzo { get; set; }
        public string Nome { get; set; }
        public string Azienda { get; set; }
        public short Casella { get; set; }
    }

    /// <summary>
    /// The recipients of a mail, in the order they were added.
    /// </summary>
    [ProgId("FWBO_MAILSERVER.CollDestinatari")]
    public class CollDestinatari : IEnumerable
    {
        private readonly List<Destinatario> _items = new List<Destinatario>();

        public Destinatario Add(string Indirizzo, string Nome, string Azienda, string sKey)
        {
            var item = new Destinatario { Indirizzo = Indirizzo, Nome = Nome, Azienda = Azienda };
            _items.Add(item);
            return item;
        }

        public int Count
        {
            get { return _items.Count; }
        }

        public IEnumerator GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }

    [ProgId("FWBO_MAILSERVER.CLSFW_MAILSERVER")]
    public class CLSFW_MAILSERVER : IDisposable
    {
        /// <summary>Results of a send (the VB6 server's tsEnum_ErroreMail).</summary>
        public const int tsOK = 0;
        public const int tsParametriNonValidi = 1;
        public const int tsErroreInvioMail = 2;

        /// <summary>The session's active interface and ADO connection, assigned by the COM bridge.</summary>
        public object ActiveInterface { get; set; }
        public object ConnectionADO { get; set; }

        private CollDestinatari _collDestinatari;

        /// <summary>
        /// The recipients. A .NET caller hands in the collection inside its late-binding wrapper (a
        /// transparent proxy), where COM would hand in the object itself: the setter takes the
        /// object out of the wrapper.
        /// </summary>
        public object vCollDestinatari
        {
            get { return _collDestinatari; }
            set { _collDestinatari = Unwrap(value) as CollDestinatari; }
        }
        public bool silentMode { get; set; }
        public object DittaCorrente { get; set; }
        public string errNumber { get; set; }
        public string errDescription { get; set; }
        public int Stato { get; private set; }

        /// <summary>
        /// Adds a recipient to the collection; false for an address that is not a mail address.
        /// </summary>
        public bool AddDestinatario(string indMail, string descrDest)
        {
            if (_collDestinatari == null)
            {
                _collDestinatari = new CollDestinatari();
            }
            MailAddress address;
            try
            {
                address = new MailAddress(indMail ?? string.Empty);
            }
            catch (FormatException)
            {
                return false;
            }
            _collDestinatari.Add(address.Address, descrDest, null, null);
            return true;
        }

        /// <summary>
        /// Sends the mail to the recipients of the collection: true when it is sent; otherwise
        /// errNumber and errDescription tell why.
        /// </summary>
        public bool InviaMailSMTP(string vOggetto, string vCorpo, bool prioritaAlta = false, bool mailNotifica = false)
        {
            if (_collDestinatari == null || _collDestinatari.Count == 0)
            {
                return Result(tsParametriNonValidi, "Nessun destinatario");
            }
            try
            {
                using (var message = new MailMessage())
                using (var client = new SmtpClient())
                {
                    foreach (Destinatario recipient in _collDestinatari)
                    {
                        message.To.Add(new MailAddress(recipient.Indirizzo, recipient.Nome ?? string.Empty));
                    }
                    message.Subject = vOggetto;
                    message.Body = vCorpo;
                    message.Priority = prioritaAlta ? MailPriority.High : MailPriority.Normal;
                    if (mailNotifica)
                    {
                        message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnSuccess | DeliveryNotificationOptions.OnFailure;
                    }
                    client.Send(message);
                }
            }
            catch (Exception ex) when (ex is SmtpException || ex is InvalidOperationException || ex is FormatException)
            {
                return Result(tsErroreInvioMail, ex.Message);
            }
            return Result(tsOK, string.Empty);
        }

        private bool Result(int state, string description)
        {
            Stato = state;
            errNumber = state.ToString();
            errDescription = description;
            return state == tsOK;
        }

        private static object Unwrap(object value)
        {
            if (value != null && RemotingServices.IsTransparentProxy(value))
            {
                var proxy = RemotingServices.GetRealProxy(value);
                var target = proxy.GetType().GetProperty("Target", BindingFlags.Public | BindingFlags.Instance);
                return target == null ? null : target.GetValue(proxy, null);
            }
            return value;
        }

        public void Dispose()
        {
            _collDestinatari = null;
            ActiveInterface = null;
            ConnectionADO = null;
        }
    }
}
