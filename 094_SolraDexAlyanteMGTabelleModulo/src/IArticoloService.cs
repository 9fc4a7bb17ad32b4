/*
 * Adds to the shared article service contract and service activation a specific alternative-search
 * decode, which reports through an out flag whether a CliFor lookup should start, and a
 * description calculation.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo {

	public interface IArticoloService : IArticoloServiceContract, IServiceActivation {
		IArticoloContract DecodeArticoloByRicercaAlternativaSpecifica(RicercaArticoloSpecificaParams @params, out bool startCliForLookup);
		void CalcolaDescrizioneOpzione(DesArtParams @params);
	}
}
