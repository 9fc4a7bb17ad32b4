/*
 * Entity commands come in Can/Do pairs for create, update, delete and restore, plus a flag for
 * whether entity lookup is enabled.
 */
namespace SolraDex.AlyCE.UI.Common.ViewModels
{
    public interface IEntityViewModel
    {
        bool EntityLookupEnabled { get; }

        bool CanCreateEntity();

        void CreateEntity();

        bool CanUpdateEntity();

        void UpdateEntity();

        bool CanDeleteEntity();

        void DeleteEntity();

        bool CanRestoreEntity();

        void RestoreEntity();
    }
}
