using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Services
{
    /// <summary>
    /// What a view model asks of the form that shows it: focus, message boxes, status bar,
    /// progress, dirty state, message batching, starting programs and closing the form.
    /// <see cref="Components.BaseForm"/> implements it.
    /// </summary>
    public interface IUIService : IViewModelService, IDirtyService
    {
        /// <summary>
        /// A progress bar over the form: an animation (isLoader) or a percentage.
        /// </summary>
        new IProgressReport ShowProgressBar(bool isLoader);
    }
}
