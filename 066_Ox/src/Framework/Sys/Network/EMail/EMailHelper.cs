using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net.Mail;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Les outiles nécessaire lors de l'utilisation de la classe <see cref="System.Net.Mail.SmtpClient"/>.
    /// Cette classe ce base sur la section de configuration
    /// <see cref="Fennorix.Framework.Sys.Network.EMail.Configuration.PRISATROManagerSmtpClientSection"/> 
    /// détectable par le nom <see cref="ControlerSmtpClient.ManagerSmtpClientSection"/>.
    /// </summary>
    public static class EMailHelper
    {
        #region constantes privées

        const Char CHAR_Constant = ';';

        #endregion

        #region constantes messages

        const String STR_MailIsNotValidIndex = "mail is not valid : {0}, index : {1}";
        const String STR_AddressIsEmpty = "address is empty";
        const String STR_Message = "message";
        const String STR_ArrayAddressIsEmpty = "arrayAddress is empty";

        #endregion

        /// <summary>
        /// Point d'accès du système de gestion du client smtp.
        /// </summary>
        public static Boolean Enabled
        {
            get
            {
                return ControlerSmtpClient.Enabled;
            }
            set
            {
                ControlerSmtpClient.Enabled = value;
            }
        }

        #region méthodes statiques

        /// <summary>
        /// Convertion un tableau de <see cref="MailAddress"/> en <see cref="String"/>.
        /// </summary>
        /// <exception cref="PRISATROArgumentException">si arrayAddress est null ou vide.</exception>
        public static String MailAdressArrayToString(params MailAddress[] arrayAddress)
        {
            // Throws the same argument exception as the array version on a null or empty array.
            return STRUtils.ArrayStringToString(MailAdressArrayToStringArray(arrayAddress), CHAR_Constant);
        }

        /// <summary>
        /// Convertion un tableau de <see cref="MailAddress"/> en un tableau de <see cref="String"/>.
        /// </summary>
        /// <param name="arrayAddress">Le tableau à convertir.</param>
        /// <returns>Le tableau résultat.</returns>
        /// <exception cref="PRISATROArgumentException">si arrayAddress est null ou vide.</exception>
        public static String[] MailAdressArrayToStringArray(params MailAddress[] arrayAddress)
        {
            if (CollectionUtils.IsElementArray(arrayAddress))
            {
                var list = new List<String>(arrayAddress.Length);

                foreach (MailAddress m in arrayAddress)
                {
                    // Only the address part is kept; display names are dropped.
                    list.Add(m.Address);
                }

                return list.ToArray();
            }

            // Empty input is an error, not an empty result.
            throw new PRISATROArgumentException(STR_ArrayAddressIsEmpty);
        }

        /// <summary>
        /// Convertion un tableau de <see cref="String"/> en <see cref="MailAddress"/>.
        /// </summary>
        /// <exception cref="PRISATROMailAdressConverterException">si une element n'est pas un mail valide.</exception>
        /// <exception cref="PRISATROArgumentException">si address est null ou vide.</exception>
        public static MailAddress[] ArrayStringToMailAdress(params String[] address)
        {
            if (CollectionUtils.IsElementArray(address))
            {
                var mails = new MailAddress[address.Length];
                // Stops at the first invalid address; the message gives its text and zero-based
                // index, e.g. index 2 for the third.
                for (int i = 0; i < address.Length; i++)
                {
                    String mail = address[i];
                    if (RegexUtils.IsValidEMailAddress(mail))
                    {
                        mails[i] = new MailAddress(mail);
                    }
                    else
                        throw new PRISATROMailAdressConverterException(
                            String.Format(STR_MailIsNotValidIndex, mail, i));
                }
                return mails;
            }
            throw new PRISATROArgumentException(STR_AddressIsEmpty);
        }

        /// <summary>
        /// Le flux du message.
        /// </summary>
        /// <param name="message">Message à transofmer en flux.</param>
        /// <returns>Le flux d'information.</returns>
        public static FluxDataMail StringToFluxDataMail(String message)
        {
            // Plain-text body, encoded as UTF-8 by the StringDataMail constructor.
            return new StringDataMail(message);
        }

        /// <summary>
        /// Le flux du message.
        /// </summary>
        /// <param name="message">Message à transofmer en flux.</param>
        /// <param name="encoding">Les encodages du contenu du message.</param>
        /// <returns>Le flux d'information.</returns>
        public static FluxDataMail StringToFluxDataMail(String message, Encoding encoding)
        {
            return new StringDataMail(message, encoding);
        }

        /// <summary>
        /// Envoi d'un message avec la méthode <see cref="System.Net.Mail.SmtpClient.Send(System.Net.Mail.MailMessage)"/>
        /// </summary>
        /// <param name="key">Clé du message.</param>
        /// <param name="message">Message à envoyer.</param>
        public static void SendMail(String key, FluxDataMail message)
        {
            // A null subject keeps the subject from configuration.
            SendMail(key, null, message);
        }

        /// <summary>
        /// Envoi d'un message avec la méthode <see cref="System.Net.Mail.SmtpClient.Send(System.Net.Mail.MailMessage)"/>
        /// </summary>
        /// <param name="key">Clé du message.</param>
        /// <param name="message">Message à envoyer.</param>
        public static void SendMail(String key, String message)
        {
            SendMail(key, null, message);
        }

        /// <summary>
        /// Envoi d'un message avec la méthode <see cref="System.Net.Mail.SmtpClient.Send(System.Net.Mail.MailMessage)"/>
        /// </summary>
        /// <param name="key">Clé du message.</param>
        /// <param name="message">Message à envoyer.</param>
        /// <param name="subject">Sujet du message.</param>
        public static void SendMail(String key, String subject, String message)
        {
            // The temporary body is disposed after sending, even if sending throws.
            using (FluxDataMail fluxDataMail = StringToFluxDataMail(message))
            {
                SendMail(key, subject, fluxDataMail);
            }
        }

        /// <summary>
        /// Envoi d'un message avec la méthode <see cref="System.Net.Mail.SmtpClient.Send(System.Net.Mail.MailMessage)"/>
        /// </summary>
        /// <param name="key">Clé du message.</param>
        /// <param name="message">Message à envoyer.</param>
        /// <param name="subject">Sujet du message.</param>
        public static void SendMail(String key, String subject, FluxDataMail message)
        {
            // A disabled system or message returns quietly, before the body is checked, so a null
            // body passes unnoticed while disabled.
            if (!ControlerSmtpClient.IsEnabledMailMessage(key))
            {
                return;
            }

            #region contrôles

            if (message == null)
            {
                throw new PRISATROArgNullException(STR_Message);
            }

            #endregion

            MailMessage prisatroMailMessage = ControlerSmtpClient.GetMailMessage(key);
            try
            {
                // An empty subject keeps the configured one instead of clearing it.
                if (!STRUtils.IsNullOrEmpty(subject))
                {
                    prisatroMailMessage.Subject = subject;
                }

                // Resolved after the message is built, so a bad server name still disposes the
                // message in the finally block.
                SmtpClient client = ControlerSmtpClient.GetSmtpClientByEmailKey(key);

                // Adds the body as an alternate view; the message is new for each send, so views
                // never pile up.
                message.SetBodyMessage(prisatroMailMessage);
                client.Send(prisatroMailMessage);
            }
            finally
            {
                // Disposing the message also frees the alternate views and resources added by the
                // body.
                prisatroMailMessage.Dispose();
            }
        }

        /// <summary>
        /// Indique si le system de messageri est ativé ou désactivé.
        /// Défini par la configuration système.
        /// </summary>
        public static Boolean ManagerMailIsEnable
        {
            get
            {
                return ControlerSmtpClient.IsEnabled;
            }
        }

        #endregion
    }
}
