/*
 * Describes one message to send: type, subject, body, sender, priority, an Invoice flag, optional
 * expiry, and links to a master message and a previous sender entry.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System;
    using System.Collections.Generic;

    public class MessageParam
    {
        private readonly HashSet<UtenteFW> _recipients;

        public MessageParam()
        {
            // The HashSet drops duplicate recipients by UtenteFW equality, and Recipients exposes
            // this live set for callers to fill.
            _recipients = new HashSet<UtenteFW>();
        }

        public MessageType MessageType { get; set; }

        public string Subject { get; set; }

        public UtenteFW Sender { get; set; }

        public string Body { get; set; }

        public bool IsPrior { get; set; }

        public HashSet<UtenteFW> Recipients => _recipients;

        public bool Invoice { get; set; }
        public DateTime? ExpiryDate { get; set; }

        public MessaggioFW MasterMessage { get; set; }

        public DestinatarioMessaggioFW PreviousSender { get; set; }
    }
}
