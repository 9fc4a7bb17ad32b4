/*
 * Joins the shared ClienteFornitore business contract with the typed ClienteFornitoreMG one,
 * adding a search by anagrafica parameters and a CIG/CUP processing step keyed by entity key that
 * reports its outcome as a bool.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;

namespace SolraDex.Alyante.MG_TabelleModulo {

	public interface IClienteFornitoreMGBiz : IClienteFornitoreBizContract, ITypedBiz<ClienteFornitoreMG, ClienteFornitoreMG.ClienteFornitoreMGKey, ClienteFornitoreMGSet> {
		ClienteFornitoreMG SearchByAnagrafica(SearchByAnagraficaParams searchParams);
		bool ElaboraAnagraficaCigCup(ClienteFornitoreMG.ClienteFornitoreMGKey key);
		/// <summary>
		/// The three BancaPreferenziale queries share one return type and take the whole entity
		/// rather than its key.
		/// </summary>
		BancaPreferenzialeInfo GetBancaPreferenzialePagamentiInfo(ClienteFornitoreMG entity);
		BancaPreferenzialeInfo GetBancaPreferenzialeIncassiInfo(ClienteFornitoreMG entity);
		BancaPreferenzialeInfo GetBancaPreferenzialeAziendaInfo(ClienteFornitoreMG entity);
	}
}
