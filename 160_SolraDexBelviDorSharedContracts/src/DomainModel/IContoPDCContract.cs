/*
 * Describes a PDC account, with its GestisciCliFor flag and the linked customer or supplier
 * record.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IContoPDCContract
	{
		decimal GruppoCg10 { get; }
		string Conto { get; }
        bool GestisciCliFor { get; }
        IClienteFornitoreContract CliFor { get; }
	}
}
