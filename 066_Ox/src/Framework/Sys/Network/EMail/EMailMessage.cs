using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net.Mail;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Message electroniaue.
    /// </summary>
    public class EMailMessage : PRISATROObject
    {
        #region champs privés

        /// <summary>
        /// Owned by this instance and disposed with it, including a message passed in through the
        /// constructor.
        /// </summary>
        private MailMessage _MailMessage;
        /// <summary>
        /// Starts as an empty plain-text body; replacing it keeps the text held in _SAVText.
        /// </summary>
        private FluxDataMail _MessageBody = new StringDataMail();
        /// <summary>
        /// Copy of the last BodyText, so the text survives when MessageBody is replaced.
        /// </summary>
        private StringBuilder _SAVText = new StringBuilder();

        #endregion

        #region Constructeurs

        /// <summary>
        /// Every constructor goes through SetInit so the subject encoding is always set.
        /// </summary>
        public EMailMessage()
        {
            _MailMessage = new MailMessage();
            SetInit(_MailMessage);
        }

        public EMailMessage(MailMessage in_Message)
        {
            _MailMessage = in_Message;
            SetInit(_MailMessage);
        }

        public EMailMessage(MailAddress from, MailAddress to)
        {
            _MailMessage = new MailMessage(from, to);
            SetInit(_MailMessage);
        }

        public EMailMessage(String from, String to)
        {
            _MailMessage = new MailMessage(from, to);
            SetInit(_MailMessage);
        }

        public EMailMessage(String from, String to, String subject, String body)
        {
            _MailMessage = new MailMessage(from, to, subject, body);
            SetInit(_MailMessage);
        }
        #endregion

        #region propriétés natives
        public MailAddress Sender
        {
            get { return _MailMessage.Sender; }
            set { _MailMessage.Sender = value; }
        }

        public MailAddress From
        {
            get { return _MailMessage.From; }
            set { _MailMessage.From = value; }
        }
        //Définit ou retourne l'adresse de réponse du message.
        public MailAddress ReplyTo
        {
            get { return _MailMessage.ReplyTo; }
            set { _MailMessage.ReplyTo = value; }
        }
        //Contient la liste destinataire du message.
        public MailAddressCollection To
        {
            get { return _MailMessage.To; }
        }
        //Contient la liste des destinataires en copie cachée du message.
        public MailAddressCollection Bcc
        {
            get { return _MailMessage.Bcc; }
        }
        //Contient la liste des destinataires en copie du message.
        public MailAddressCollection CC
        {
            get { return _MailMessage.CC; }
        }
        //Définit ou retourne le niveau de priorité du message.
        //Les priorités possibles sont : Normal, Basse et Haute.
        public MailPriority Priority
        {
            get { return _MailMessage.Priority; }
            set { _MailMessage.Priority = value; }
        }
        //Définit le type de notifications diffusées en retour.
        //Les notifications possibles sont : Aucune (défaut),
        //Entregistrée, PasEntregistrée, Retardée, ou Toujours.
        public DeliveryNotificationOptions DeliveryNotificationOptions
        {
            get { return _MailMessage.DeliveryNotificationOptions; }
            set { _MailMessage.DeliveryNotificationOptions = value; }
        }
        //Définit ou retourne le sujet du message.
        public String Subject
        {
            get { return _MailMessage.Subject; }
            set { _MailMessage.Subject = value; }
        }
        //Définit l'encodage du sujet du message.
        public Encoding SubjectEncoding
        {
            get { return _MailMessage.SubjectEncoding; }
            set { _MailMessage.SubjectEncoding = value; }
        }
        //Contient la liste des annexes du message.
        public AttachmentCollection Attachments
        {
            get { return _MailMessage.Attachments; }
        }
        //Détermine si le message est au format HTML.
        public Boolean IsBodyHtml
        {
            // Read-only here; it is set when a body is applied to the message.
            get { return _MailMessage.IsBodyHtml; }
        }
        //Retourne l'encodage utilisé pour le message.
        public Encoding BodyEncoding
        {
            get { return _MailMessage.BodyEncoding; }
        }

        #endregion

        #region alias des propriétés

        /// <summary>
        /// Définit le text du message
        /// </summary>
        public String BodyText
        {
            get { return _MessageBody.Text; }

            set
            {
                //Nettoyage efficace
                if (_SAVText.Length > 0)
                    _SAVText.Remove(0, _SAVText.Length);

                _SAVText.Append(value);

                // A null value gives an empty text, because appending null adds nothing.
                _MessageBody.Text = _SAVText.ToString();
            }
        }
        /// <summary>
        /// Définit le message
        /// </summary>
        public FluxDataMail MessageBody
        {
            get { return _MessageBody; }

            set
            {
                // The exception text is passed as the parameter name.
                if (value == null)
                {
                    throw new ArgumentNullException(
                        "MessageBody ne peut pas être null!");
                }
                _MessageBody = value;
                // The new body takes the text set through BodyText, overwriting any text it
                // already had.
                _MessageBody.Text = _SAVText.ToString();
            }
        }

        #endregion

        #region méthodes

        /// <summary>
        /// Applique le message du contenu.
        /// </summary>
        internal void BuildMeassage()
        {
            // Adds one more alternate view on each call, so calling it twice duplicates the body.
            _MessageBody.SetBodyMessage(_MailMessage);
        }

        #endregion
        protected override void Dispose(Boolean disposing)
        {
            base.Dispose(disposing);
            // Runs only once, guarded by the base disposing flag.
            if (disposing && !this.PRISATRODisposing)
            {
                if (_MessageBody != null)
                {
                    _MessageBody.Dispose();
                }
                _MailMessage.Dispose();
            }
        }
        /// <summary>
        /// Initialisation du message.
        /// </summary>
        /// <param name="_Message">Le message à initialiser.</param>
        protected virtual void SetInit(MailMessage _Message)
        {
            // Overrides may add settings but should keep this encoding step.
            _Message.SubjectEncoding = FluxDataMail.Defaut;
        }
    }
}
