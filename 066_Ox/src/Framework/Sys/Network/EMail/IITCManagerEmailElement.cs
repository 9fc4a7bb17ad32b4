using System.Net.Mail;

#pragma warning disable 1591 // Désactiver : MAX_Deprecat1

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Holds the envelope settings of one configured message: sender, reply address, recipients,
    /// copies and subject.
    /// </summary>
    public interface IITCManagerEmailElement
    {
        /// <summary>
        /// Validateur d'émail, activé ou non
        /// </summary>
        bool Enabled { get; }

        /// <summary>
        /// Email Appeleur
        /// </summary>
        MailAddress From { get; }

        MailAddress ReplyTo { get; }
        MailAddress[] Bcc { get; }
        string Subject { get; }
        /// <summary>
        /// Identifiant du SmtpClient
        /// </summary>
        string SmtpClient { get; }

        /// <summary>
        /// Destinataire
        /// </summary>
        MailAddress[] To { get; }
    }
}
