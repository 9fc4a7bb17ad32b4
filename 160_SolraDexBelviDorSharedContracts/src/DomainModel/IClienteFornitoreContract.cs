/*
 * Identifies a customer or supplier by IDCliFor, CliFor, TipoCf and DittaCg18.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IClienteFornitoreContract
	{
        int IDCliFor { get; }
        decimal CliFor { get; }
        decimal TipoCf { get; }
        decimal DittaCg18 { get; }
	}
}
