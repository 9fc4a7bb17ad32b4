using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Provider per i buttons di associazione Archeles
    /// </summary>
    interface IArchelesosProvider: IComplexControlService, IWithBinderService {

        /// <summary>
        /// Source of the current publication that the association buttons act on.
        /// </summary>
        IWithPubblicazioneAttuale WithPubblicazioneAttuale { get; }

        /// <summary>
        /// Configurazione del DMSService impostata nell'event Grid.OnLoaded
        /// </summary>
        DMSConfiguration DMSConfiguration {get;}
        
        /// <summary>
        /// Associa il valore impostato nei filtri
        /// nel campo attuale (CurrentField) della vista
        /// </summary>
        void Publish();
        /// <summary>
        /// Visualizza il valore attuale nel Viewer
        /// </summary>
        void ShowViewer();
        
        /// <summary>
        /// Shows the links of the current value.
        /// </summary>
        void ShowLinks();
        
        void RemoveAssociation();
        
        /// <summary>
        /// Sets the protocol to associate.
        /// </summary>
        void SetProtocollo(string protocollo);
        
        void GetProtocolFromLookup();
    }
}
