/*
 * Identifies an analytic account by codicePc01 and account string, as Decode returns it.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IContoAnaliticoContract
	{
        decimal CodicePc01 { get; }
        string Conto { get; }
	}
}
