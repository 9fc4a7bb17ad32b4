using System;
using System.Windows.Input;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands
{
    /// <summary>Encapsulates an action that can be invoked as a command.</summary>
    public class DelegateCommand : IDelegateCommand
    {
        private readonly Predicate<object> _canExecute;
        private readonly Action<object> _execute;

        /// <summary>Occurs when changes occur that affect whether or not the command should execute.</summary>
        public event EventHandler CanExecuteChanged;

        /// <summary>Initializes a new instance of the <see cref="DelegateCommand"/> class.</summary>
        /// <param name="execute">The execution logic.</param>
        public DelegateCommand(Action<object> execute) : this(execute, null)
        {
        }

        /// <summary>Initializes a new instance of the <see cref="DelegateCommand"/> class.</summary>
        /// <param name="execute">The execution logic.</param>
        /// <param name="canExecute">The execution status logic.</param>
        public DelegateCommand(Action<object> execute, Predicate<object> canExecute)
        {
            _execute = execute;
            _canExecute = canExecute;
        }

        /// <summary>Defines the method that determines whether the command can execute in its current state.</summary>
        /// <param name="parameter">Data used by the command; if the command does not require data to be passed, this object can be set to<see langword="null" />.</param>
        /// <returns><see langword="true" /> if this command can be executed; otherwise, <see langword="false" />.</returns>
        public bool CanExecute(object parameter)
        {
            // Without a predicate the command is always enabled.
            if (_canExecute == null)
            {
                return true;
            }
            return _canExecute(parameter);
        }

        /// <summary>Defines the method to be called when the command is invoked.</summary>
        /// <param name="parameter">Data used by the command; if the command does not require data to be passed, this object can be set to <see langword="null" />.</param>
        public void Execute(object parameter)
        {
            // The action is called as given; a null action passed to the constructor fails only
            // here, when the command runs.
            _execute(parameter);
        }

        /// <summary>
        ///   Raises the <see cref="ICommand.CanExecuteChanged" /> event.
        /// </summary>
        public void RaiseCanExecuteChanged()
        {
            // Listeners must be notified explicitly through this method; WPF does not requery this
            // command by itself.
            if (CanExecuteChanged != null)
            {
                CanExecuteChanged(this, EventArgs.Empty);
            }
        }
    }
}
