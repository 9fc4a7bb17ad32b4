/*
 * Declares decoding of an analytic account from codicePc01, an account string and a SearchNode
 * filter.
 */
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
	public interface IContoAnaliticoBizContract
	{
		IContoAnaliticoContract Decode(decimal codicePc01, string conto, SearchNode filter);
	}
}
