/*
 * Declares two parameterless calls, StartRead and EndRead, that return nothing.
 */
namespace SolraDex.AlyCE.Dal
{
    public interface IDalReaderWithCache
    {
        void StartRead();
        void EndRead();
    }
}
