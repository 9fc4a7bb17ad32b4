using System;
using System.Net.Mail;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Network.EMail.Configuration;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Le controleur du gestionnaire de client smtp.
    /// </summary>
    internal static class ControlerSmtpClient
    {
        #region proriétés chaines

        /// <summary>
        /// La section de configuration du gestionnaire de client smtp.
        /// </summary>
        public const String ManagerSmtpClientSection = "ManagerSmtpClientSection";

        /// <summary>
        /// Name passed to the argument-null exception when a message or client key is missing.
        /// </summary>
        const String STR_Key = "key";
        const String STR_EmailKey = "emailKey";

        #endregion

        #region champs privés

        /// <summary>
        /// Loaded once by the static constructor; stays null when the section is absent, and the
        /// methods below test for that.
        /// </summary>
        static IITCManagerSmtpClientSection _ManagerSmtpClient;

        #endregion

        #region constructeurs

        /// <summary>
        /// Le contrôleur d'envoi de messages électronique.
        /// </summary>
        static ControlerSmtpClient()
        {
            // Runs once per application domain, so changes to the section are not seen until
            // restart.
            _ManagerSmtpClient = init();
        }

        #endregion

        /// <summary>
        /// Forwards to the shared default controller, independently of whether the configuration
        /// section was loaded.
        /// </summary>
        internal static Boolean Enabled 
        {
            get
            {
                return PRISATRODefaultControlerManagerSmtpClient.Enabled;
            }
            set 
            {
                PRISATRODefaultControlerManagerSmtpClient.Enabled = value;
            }
        }

        #region méthodes privées

        static IITCManagerSmtpClientSection init()
        {
            // The cast throws InvalidCastException if the section under this name has another
            // type; a missing section leaves the field null.
            return (IITCManagerSmtpClientSection)ConfigurationUtils.ActifConfigManager.GetApplicationSection(ManagerSmtpClientSection);
        }

        #endregion

        #region propriétés basiques
        
        /// <summary>
        /// Indique si le controleur est activé.
        /// </summary>
        public static Boolean IsEnabled
        {
            get
            {
                // False without a section, so callers can test this before any lookup that would
                // dereference the null section.
                return _ManagerSmtpClient != null && _ManagerSmtpClient.Controler.IsEnabled(_ManagerSmtpClient);
            }
        }

        /// <summary>
        /// La définition du gestionnaire de clients smtp.
        /// </summary>
        static IITCManagerSmtpClientSection ManagerSmtpClient
        {
            get
            {
                return _ManagerSmtpClient;
            }
        }

        #endregion

        #region méthodes statiques
        /// <summary>
        /// Retourne le client smtp par défaut.
        /// </summary>
        /// <returns>Le client smtp par défaut.</returns>
        public static System.Net.Mail.SmtpClient GetDefaultSmtpClient()
        {
            try
            {
                // Any failure, including a missing section, is wrapped with the controller type
                // name to show which controller failed.
                return ManagerSmtpClient.Controler.DefaultSmtpClient.Client;
            }
            catch (Exception exp)
            {
                // This line also dereferences the section, so a null section raises
                // NullReferenceException here instead of the wrapped error.
                throw new PRISATROEmailException("DefaultSmtpClient to " + ManagerSmtpClient.TypeOfControler.FullName, exp);
            }
        }

        /// <summary>
        /// Retourne la définition d'un client smtp à partir de son index.
        /// </summary>
        /// <returns>L'élément du gestionnaire.</returns>
        public static IITCManagerSmtpClient GetManagerSmtpClient(String key)
        {
            #region contrôles

            if (STRUtils.IsNullOrEmpty(key))
            {
                throw new PRISATROArgNullException(STR_Key);
            }

            #endregion

            // Configured clients win; the controller resolver is asked only when the key is not
            // declared.
            IITCManagerSmtpClient item = ManagerSmtpClient.ManagerSmtpClient.GetElementByKey(key);

            if (item != null)
            {
                return item;
            }

            // A resolved item without a client is rejected, unlike a configured item, which is
            // returned as is.
            item = _ManagerSmtpClient.Controler.ManagerEmailClientResolve(key);

            if (item != null)
            {
                if (item.Client != null)
                {
                    return item;
                }
                else
                {
                    throw new PRISATROSmtpClientNotDefinedException(key);
                }

            }
            // Reached only when neither the configuration nor the resolver knows the key.
            throw new PRISATRONotFoundManagerEmailClientException(key);
        }

        /// <summary>
        /// Retourne la définition d'un client smtp à partir de son index.
        /// </summary>
        /// <param name="key">La clé des information du son email.</param>
        /// <returns>L'élément du gestionnaire.</returns>
        public static IITCEMailElement GetEmailElement(String key)
        {
            #region contrôles

            if (STRUtils.IsNullOrEmpty(key))
            {
                throw new PRISATROArgNullException(STR_Key);
            }

            #endregion
            // Same order as for clients: declared messages first, then the controller resolver.
            IITCEMailElement prisatroEmail = ManagerSmtpClient.EMails.GetElementByKey(key);
            if (prisatroEmail != null)
            {
                return prisatroEmail; 
            }

            prisatroEmail = _ManagerSmtpClient.Controler.EMailElementResolve(key);

            if (prisatroEmail != null)
            {
                return prisatroEmail;
            }

            // The client-not-found exception is reused for a missing message key.
            throw new PRISATRONotFoundManagerEmailClientException(key);

        }

        /// <summary>
        /// Retourne la définition d'un client smtp à partir de son index.
        /// </summary>
        /// <returns>L'élément du gestionnaire.</returns>
        public static System.Net.Mail.SmtpClient GetSmtpClient(String key)
        {
            #region contrôles

            if (STRUtils.IsNullOrEmpty(key))
            {
                throw new PRISATROArgNullException(STR_Key);
            }

            #endregion

            return GetManagerSmtpClient(key).Client;
        }

        /// <summary>
        /// Retourne le nom du gestionnaire associé à la clé.
        /// </summary>
        /// <param name="emailKey">La clé.</param>
        /// <returns>Le nom.</returns>
        public static String GetNameManagerSmtpClient(String emailKey)
        {
            #region contrôles
                if (STRUtils.IsNullOrEmpty(emailKey))
	        {
                throw new PRISATROArgNullException(STR_EmailKey);
	        } 
            #endregion

            // May be null or empty when the message names no server; the caller then falls back to
            // the default client.
            return GetEmailElement(emailKey).SmtpClient;
        }

        /// <summary>
        /// Retourne le client smtp à partir de la clé du message.
        /// </summary>
        /// <param name="emailKey">La clé.</param>
        /// <returns>Le client smtp associé.</returns>
        public static SmtpClient GetSmtpClientByEmailKey(String emailKey)
        {
            // Throws if the message key itself is unknown; only an empty server name falls back.
            String smtpClientName = GetNameManagerSmtpClient(emailKey);
            if (STRUtils.IsNullOrEmpty(smtpClientName))
            {
                return GetDefaultSmtpClient();
            }

            return GetSmtpClient(smtpClientName);
        }

        /// <summary>
        /// Indique si l'envoi de message n'est pas désactivé par la configuration système.
        /// </summary>
        /// <param name="key">Clé du méssage.</param>
        /// <returns>Indique si l'envoi du message est activé.</returns>
        public static Boolean IsEnabledMailMessage(String key)
        {
            // No section means sending is silently disabled instead of an error, so this check
            // comes before the key check.
            if (_ManagerSmtpClient == null)
            {
                return false;
            }

            #region contrôles

            if (STRUtils.IsNullOrEmpty(key))
            {
                throw new PRISATROArgNullException(STR_Key);
            }

            #endregion

            // An unknown key throws here rather than returning false.
            IITCEMailElement prisatroEmail = GetEmailElement(key);

            return _ManagerSmtpClient.Controler.IsEnabled(_ManagerSmtpClient, prisatroEmail);
        }

        /// <summary>
        /// Le message email associé à la clé.
        /// </summary>
        /// <param name="key">La clé.</param>
        /// <returns>Le message associé.</returns>
        /// <exception cref="PRISATROArgNullException">la clé est vide.</exception>
        public static MailMessage GetMailMessage(String key)
        {
            #region contrôles

            if (STRUtils.IsNullOrEmpty(key))
            {
                throw new PRISATROArgNullException(STR_Key);
            }

            #endregion

            IITCEMailElement prisatroEmail = GetEmailElement(key);

            // The caller owns and must dispose the new message.
            MailMessage message = new MailMessage();

            message.From = prisatroEmail.From;

            #region destinataires

            var to = prisatroEmail.To;

            // Empty or null recipient lists are skipped, leaving To empty rather than failing.
            if (CollectionUtils.IsElementArray(to))
            {
                foreach (var item in to)
                {
                    message.To.Add(item);
                }
            }

            #endregion

            #region destinataires cachés

            if (CollectionUtils.IsElementArray(prisatroEmail.Bcc))
            {
                foreach (var item in prisatroEmail.Bcc)
                {
                    message.Bcc.Add(item);
                }
            } 

            #endregion

            //Définition de l'expéditeur à qui doivent être adressées les réponses.
            message.ReplyTo = prisatroEmail.ReplyTo;

            //Définition du sujet du message.
            message.Subject = prisatroEmail.Subject;
            // Body and encoding are left unset; the sender fills them from a FluxDataMail.
            return message;
        } 
        #endregion
    }
}
