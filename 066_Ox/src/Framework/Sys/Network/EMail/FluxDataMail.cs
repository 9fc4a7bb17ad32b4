using System;
using System.Net.Mail;
using System.Text;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>Représentation d'un flux d'information d'un message electronique.</summary>
    public abstract class FluxDataMail : PRISATROObject
    {
        /// <summary>
        /// Encoding par défaut du projet.
        /// </summary>
        public static Encoding Defaut
        {
            get
            {
                // The machine ANSI code page, so results differ between machines;
                // StringDataMail(String) uses UTF-8 instead.
                return System.Text.Encoding.Default;
            }
        }

        /// <summary>Le flux d'information</summary>
        public abstract String Text { get; set; }

        /// <summary>Le type mime du flux d'information.</summary>
        public abstract String MediaType { get; }
        private Encoding encoding;

        /// <summary>
        /// L'encodage du flux d'information.
        /// </summary>
        public Encoding Encoding
        {

            get
            {
                return encoding;
            }
        }

        /// <summary>Constructeur par défaut.</summary>
        protected FluxDataMail()
            : this(Defaut)
        {
        }

        /// <summary>Constructeur avec paramètre.</summary>
        /// <param name="in_Encoding">Encodage des informations du flux.</param>
        protected FluxDataMail(Encoding in_Encoding)
        {
            this.encoding = in_Encoding;
        }

        /// <summary>Construit la vue du message à partir du flux d'information.</summary>
        public virtual AlternateView BuildAlternateView()
        {
            // Each call creates a new view; the caller owns it.
            return AlternateView.CreateAlternateViewFromString(Text, Encoding, MediaType);
        }

        /// <summary>Applique un flux d'information dans un message.</summary>
        /// <param name="in_Message">Message à compléter</param>
        public virtual void SetBodyMessage(MailMessage in_Message)
        {
            in_Message.AlternateViews.Add(BuildAlternateView());
            // BodyEncoding follows the body's encoding so the message header matches the view.
            in_Message.BodyEncoding = this.Encoding;
        }
    }
}
