/*
 * Lets an entity expose its current publication and announce a replacement through an event whose
 * arguments carry the new publication.
 */
using System;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IWithPubblicazioneAttuale
    {
        Guid Guid { get; }
        string EntityName { get; }
        int EntityCode { get; }
        object[] AdditionalParams { get; }
        IPubblicazioneAttualeContract PubblicazioneAttuale { get; }
        /// <summary>
        /// Evento di notifica del cambiamento della proprietà pubblicazioneattuale.
        /// </summary>
        event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
    }

    public interface IPubblicazioneAttualeContract
    {
        Guid Guid { get; }
        /// <summary>
        /// Idknos is nullable, so a publication can exist without that identifier.
        /// </summary>
        int? Idknos { get; }
        string Protocollo { get; }
    }
}
