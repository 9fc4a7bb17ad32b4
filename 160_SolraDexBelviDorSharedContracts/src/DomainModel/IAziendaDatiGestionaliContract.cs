/*
 * Exposes company management settings; the nullable codes may be missing, unlike FlgConind.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IAziendaDatiGestionaliContract
    {
        decimal? GruppoPDC { get; }
        int FlgConind { get; }
        decimal? CodRicBil { get; }
        decimal? CodRiclassificazione { get; }
    }
}
