/*
 * Describes a proposed PDC account and whether it is the customer or supplier mastro.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IPropostaContiPDCContract
    {
        bool IsMastroCliente { get; }
        bool IsMastroFornitore { get; }
        string Conto { get; }
    }
}
