/*
 * Flags for component reference kinds, where Both combines Standard and LongOperation.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum ComponentReferenceType
    {
        None = 0,
        Standard = 1,
        LongOperation = 1 << 1,
        Both = Standard | LongOperation
    }
}
