/*
 * Declares article services: validating code and variant segments against their configurations,
 * decoding articles directly or via alternative searches, and managing options and variant
 * enablement.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    public interface IArticoloServiceContract
    {
        bool HavePermissionDescrizioneArticolo();

		bool ValidateArticoloPart(string subCodeArticolo, IConfigArticoloContract configs);

		string GetDefaultValue(IEnumerable<IConfigArticoloContract> configs, int index);

        /// <summary>
        /// Search inputs arrive bundled in RicercaArticoloParams; a second result comes back
        /// through the out flag alongside the article.
        /// </summary>
        IArticoloContract DecodeArticoloByRicercaAlternativa(RicercaArticoloParams ricercaArticolo, out bool startCliForLookup);

		IArticoloContract DecodeAndCreateNewEntity(string codiceArticolo, string codiceOpzione);

        IArticoloContract DecodeAndPublish(string codiceArticolo, string codiceOpzione);

        bool TestLicenzeConfComm();

        /// <summary>
        /// codiceOpzione defaults to null, so callers may pass only the article code; the returned
        /// code is nullable.
        /// </summary>
        decimal? GetCodiceHypermedia(string codiceArticolo, string codiceOpzione = null);

        void ConfiguraAbilitazioni(IEnumerable<IConfigVarianteContract> configs, TipoVariante tipo, string codiceArticolo, string uobj);

		bool ValidateVariantePart(string codiceArticolo, string codiceVariante, string codiceOpzione, IConfigVarianteContract config);

        IList<IOpzioneContract> RecuperaRstOpzioni(string codiceArticolo, string codiceVariante, string variante);

		bool CreateOpzione(string codiceVariante, string opzione, string descrizione);
    }
}
