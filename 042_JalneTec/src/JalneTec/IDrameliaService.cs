/*
 * Managed search contract: find subjects by text, with an optional filter and excludeCC flag, or
 * load one profile by subject id.
 */
namespace JalneTec
{
    public interface IDrameliaService
    {
        AdvancedEntitySearchResult EntitySearch(
            string searchText,
            EntitySearchFilterType? entitySearchFilterType,
            bool? excludeCC);

        EntityProfileResult EntityProfile(
            string subjectId
        );
    }
}
