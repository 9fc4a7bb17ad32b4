using System;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    /// <summary>
    /// implementa interfaccia mediante la quale l'interfaccia verificadocumento offre la comunicazione di cambiamento
    /// della proprietà di pubblicazioneattuale
    /// </summary>
    public class PubblicazioneEventArgs : EventArgs
    {
        /// <summary>
        /// Inizializza una nuova instanza di PubblicazioneEventArgs
        /// </summary>
        /// <param name="pubblicazione">Informazioni di pubblicazione da comunicare</param>
        public  PubblicazioneEventArgs(IPubblicazioneAttualeContract pubblicazione)
        {
            // Stored as given; a null publication is allowed by this constructor, and the settable
            // property can be replaced later by a handler.
            Pubblicazione = pubblicazione;
        }
        /// <summary>
        /// Ottiene le informazioni relative alla pubblicazione
        /// </summary>
        public IPubblicazioneAttualeContract Pubblicazione { get; set; }
    }
}
