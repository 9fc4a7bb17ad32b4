/*
 * UI and view-model service that exposes the current grid layout for reading and replacing.
 */
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IGridLayoutService : IUIService, IViewModelService
    {
        GridLayout CurrentGridLayout { get; set; }
    }
}
