using System.Windows.Input;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands
{
    /// <summary>Representes a command capable to execute a generic <see cref="ICommand.Execute"/> call.</summary>
    public interface IDelegateCommand : ICommand
    {
        /// <summary>Raises the <see cref="ICommand.CanExecuteChanged" /> event.</summary>
        void RaiseCanExecuteChanged();
    }
}
