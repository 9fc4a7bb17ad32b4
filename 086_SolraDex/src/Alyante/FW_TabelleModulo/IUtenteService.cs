using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Service which gives a user ability to manage the Utente.<br />
	/// </summary>
	public interface IUtenteService : SolraDex.AlyCE.Biz.IServiceActivation
	{
		/// <summary>
		/// ElaboraUtente returns the full ElaboraUtenteResult, while IUtenteFWBiz returns only an
		/// int.
		/// </summary>
		ElaboraUtenteResult ElaboraUtente(ElaboraUtenteRequest req);
		ElaboraUtenteResult ElaboraUtente2(ElaboraUtenteRequest req);
	}
}
