namespace SolraDex.Alyante.MG_Documenti
{
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.AlyCE.DomainModel.Validation;
    using SolraDex.Alyante.CO_Extendibility;

    /// <summary>
    /// Classe di validazione dati per l'entità DocumentoTestataProvvigioniMG
    /// </summary>
    public class DocumentoTestataProvvigioniMG_Validations
    {
        /// <summary>
        /// Inizializza una nuova istanza di DocumentoTestataProvvigioniMG_Validations
        /// </summary>
        public DocumentoTestataProvvigioniMG_Validations()
        {
        }
    }
}
