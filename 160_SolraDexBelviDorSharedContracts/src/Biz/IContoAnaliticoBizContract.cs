using SolraDex.BelviDor.Common;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;

namespace SolraDex.BelviDor.Shared.Contracts.Biz
{
	public interface IContoAnaliticoBizContract
	{
		/// <summary>
		/// The search node filter narrows the accounts that the decode may match.
		/// </summary>
		IContoAnaliticoContract Decode(decimal codicePc01, string conto, SearchNode filter);
	}
}
