/*
 * Query builder service whose Create and Destroy calls pair up on the same int key.
 */
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    public interface IQueryBuilderService : IUIService, IViewModelService
    {
        void Create(int key);

        void Destroy(int key);
    }
}
