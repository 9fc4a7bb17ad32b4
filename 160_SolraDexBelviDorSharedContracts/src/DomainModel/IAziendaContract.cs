/*
 * Describes the current company, bundling identity, language and its analytic-accounting and
 * management data sub-contracts.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IAziendaContract
	{
        int Codice { get; }
        string RagioneSociale { get; }
		string CodiceLingua { get; }
		IAziendaContabilitaAnaliticaContract DatiContabilitaAnalitica { get; }
        IAziendaDatiGestionaliContract DatiGestionali { get; }

    }
}
