/*
 * Declares reading of a PDC account by group and account, with the gestisciCliFor flag and the
 * customer and supplier mastro codes.
 */
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
	public interface IContoPDCBizContract
	{
		IContoPDCContract Read(decimal gruppoCg10, string conto, bool gestisciCliFor,
            string codiceMastroCliente, string codiceMastroFornitore);
	}
}
