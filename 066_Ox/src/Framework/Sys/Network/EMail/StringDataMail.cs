using System;
using System.Net.Mail;
using System.Text;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Flux de données contenant du texte brut.
    /// </summary>
    public sealed class StringDataMail : FluxDataMail
    {
        /// <summary>Constrcuteur par défaut.</summary>
        public StringDataMail() { }

        /// <summary>Constrcuteur avec paramètre.</summary>
        /// <param name="in_Encoding">Encoding du flux du message.</param>
        public StringDataMail(Encoding in_Encoding)
            : base(in_Encoding)
        {
        }

        /// <summary>Constrcuteur avec paramètre.</summary>
        /// <param name="in_Text">Message au forma.</param>
        public StringDataMail(String in_Text)
            : this(in_Text, Encoding.UTF8)
        {
        }

        /// <summary>Constrcuteur avec paramètre.</summary>
        /// <param name="in_Text">Message au forma.</param>
        /// <param name="in_Encoding">Encoding du flux du message.</param>
        public StringDataMail(String in_Text, Encoding in_Encoding)
            : base(in_Encoding)
        {
            // A null text is kept as null.
            this._Text = in_Text;
        }

        private String _Text;
        /// <summary>Contenu du texte.</summary>
        public override String Text
        {
            get
            {
                return _Text;
            }
            set
            {
                // Plain text has no linked resources, so nothing else depends on it.
                _Text = value;
            }
        }
        /// <summary>Type mime du flux.</summary>
        public override string MediaType
        {
            get { return "text/plain"; }
        }
    }
}
