using System;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Permet (grâce à MAPI), sous Windows d'envoyer un mail,
    /// depuis votre logiciel, et ce, sans utiliser de classe
    /// liée à l'envoi de mail SMTP, mais simplement en faisant
    /// appel à votre classe de gestion des mails via
    /// l'application.
    /// </summary>
    public static class MAPIHelper
    {
        /// <summary>
        /// Vrai si le fournisseur est défini en activé.
        /// </summary>
        public static Boolean Enabled
        {
            get
            {
                // Stays false until a provider is set; the members below then dereference null.
                return provider != null;
            }
        }

        public static IMAPIProvider Provider
        {
            get
            {
                return provider; 
            }
            set
            {
                // The lock covers only swapping the provider; readers below do not lock.
                lock (lockInstance)
                {
                    ChangeProvider(value);
                }
            }
        }

        static void ChangeProvider(IMAPIProvider value)
        {
            if (value == null)
            {
                // A null provider is refused, so Enabled stays true once set.
                throw new PRISATROArgNullException("Provider");
            }
            if (value != provider)
            {
                // The previous provider is released before the new one is stored.
                ClassUtils.FreeAndNull<IMAPIProvider>(ref provider);
                provider = value;
            }
        }

        /// <summary>
        /// Permet de definnir le TFournisseur par défaut.
        /// </summary>
        public static void SetDefaultProvider()
        {
            lock (lockInstance)
            {
                // Skipped if a default provider is already set, so its state is kept.
                if (!(provider is DefaultMAPIProvider))
                {
                    ChangeProvider(new DefaultMAPIProvider());
                }
            }
        }

        static IMAPIProvider provider;

        public static IMAPICommand Attach
        {
            get { return provider.Attach; }
        }

        public static IMAPICommand MailTo
        {
            get { return provider.MailTo; }
        }

        public static IMAPICommand Subject
        {
            get { return provider.Subject; }
        }

        public static IMAPICommand Body
        {
            get { return provider.Body; }
        }

        /// <summary>
        /// Permet d'envoyer un email. Ceci en passant par votre gestionnaire de mail et en fonction de votre paramétrage.
        /// </summary>
        /// <param name="mailto">Destinataire(s).</param>
        /// <param name="subject">Sujet du message.</param>
        /// <param name="body">Message.</param>
        /// <param name="attach">
        /// Fichier(s) joint(s). Les fichiers sont séparés par des ";" sans espace avant et après.
        /// </param>
        public static IITCDefinitionError SendTo(String mailto, String subject, String body, String attach)
        {
            // Uses the current provider without locking; it may change between calls.
            return provider.SendTo(mailto, subject, body, attach);
        }

        static Object lockInstance = new Object();
    }
}
