/*
 * Describes a variant option with its company, variant code, MG5E_OPZIONE value and description.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IOpzioneContract
	{
        decimal Ditta { get; }
        string CodiceVariante { get; }
        string MG5E_OPZIONE { get; }
        string Descrizione { get; }
	}
}
