/*
 * Exported through MEF, this class forwards taskbar progress state and progress values to the
 * imported MenuViewModel. It keeps no state of its own: every call just writes the matching
 * view-model property.
 */
using System.ComponentModel.Composition;
using System.Windows.Shell;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Services
{
    [Export]
    public class TaskBarService
    {
        private readonly MenuViewModel _menuViewModel;

        /// <summary>
        /// MEF supplies the MenuViewModel export when it creates this service.
        /// </summary>
        [ImportingConstructor]
        public TaskBarService(MenuViewModel model)
        {
            _menuViewModel = model;
        }

        public void SetProgressAnimation(TaskbarItemProgressState state)
        {
            _menuViewModel.ProgressState = state;
        }

        public void SetProgressValue(int value)
        {
            _menuViewModel.ProgressVal = value;
        }
    }
}
