/*
 * Hands callers an ILongOperationRepository, which is a new SqlLongOperationsRepository on each
 * call.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    internal static class LongOperationsRepositoryFactory
    {
        internal static ILongOperationRepository Create()
        {
            return new SqlLongOperationsRepository();
        }
    }
}
