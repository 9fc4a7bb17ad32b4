/*
 * Exposes the company's analytic-accounting codes; the VdS code may be absent.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IAziendaContabilitaAnaliticaContract
	{
		decimal CodicePDC { get; }
        decimal? CodiceVdS { get; }
	}
}
