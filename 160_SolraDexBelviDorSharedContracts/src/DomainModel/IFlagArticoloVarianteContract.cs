/*
 * Exposes IndGestab and Prog, the two numeric values of an article's variant flag entry.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IFlagArticoloVarianteContract
    {
        decimal IndGestab { get; }
        decimal Prog { get; }
    }
}
