/*
 * Holds the settings for one outgoing mail: subject, body, priority, a silent flag, a decimal
 * Ditta value and its recipients.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;

    public class MailParams
    {
        public MailParams()
        {
            // Starts empty so callers can add recipients at once; the private setter stops outside
            // code from replacing the list.
            this.Recipients = new List<Recipient>();
        }

        public string Subject { get; set; }

        public string Body { get; set; }

        public decimal Ditta { get; set; }

        public IList<Recipient> Recipients { get; private set; }

        public bool SilentMode { get; set; }

        public bool IsPrior { get; set; }

        public override string ToString()
        {
            return $"Oggetto: {Subject}, Corpo: {Body}, Prioritario: {IsPrior}";
        }
    }
}
