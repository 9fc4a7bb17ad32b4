using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Defines the public contract which all implementations of "UtenteFW" biz must adhere to.
	/// </summary>
	public interface IUtenteFWBiz : SolraDex.AlyCE.Biz.ITypedBiz<UtenteFW, UtenteFW.UtenteFWKey, UtenteFWSet>
	{
		/// <summary>
		/// ElaboraUtente and ElaboraUtente2 take the same request type and both return an int.
		/// </summary>
		int ElaboraUtente(ElaboraUtenteRequest req);
		int ElaboraUtente2(ElaboraUtenteRequest req);
		/// <summary>
		/// Lookup by username; ReadByUserCodeAndGroupCode needs both a user code and a group code.
		/// </summary>
		UtenteFW ReadByUsername(string username);
		UtenteFW ReadByUserCodeAndGroupCode(string userCode, string groupCode);
	}
}
