/*
 * Declares two log processing runs, each returning a long result and an error text through out.
 */
namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    public interface ILogEventoGestionaleServiceContract
    {
        long ElaboraLogRiepilogativo(out string elaborationError);
        long ElaboraLogTempoReale(out string elaborationError);        
    }
}
