/*
 * Wraps delegates as an ICommand for bound controls. Every constructor funnels into the one taking
 * an object action and an optional object predicate; the parameterless overloads just ignore the
 * command parameter. Execute consults CanExecute first, so a command whose predicate says no
 * throws rather than running. CanExecuteChanged is raised only through the internal
 * OnCanExecuteChanged, with the supplied control as sender.
 */
using System;
using System.Windows.Input;

namespace SolraDex.AlyCE.UI.Common.Models
{
    public class DelegateCommand : ICommand
    {
        public static readonly ICommand Empty;

        static DelegateCommand()
        {
            // Built with no predicate, so Empty always reports CanExecute true and its Execute
            // does nothing.
            Empty = new DelegateCommand(() => { });
        }

        private readonly Action<object> _execute;
        private readonly Func<object, bool> _canExecute;

        /// <summary>
        /// Adapts a parameterless action by discarding the parameter; the null predicate makes the
        /// command always executable.
        /// </summary>
        public DelegateCommand(Action execute)
            : this(o => execute())
        {
        }

        public DelegateCommand(Action execute, Func<bool> canExecute)
            : this(o => execute(), o => canExecute())
        {
        }

        public DelegateCommand(Action<object> execute)
            : this(execute, null)
        {
        }

        public DelegateCommand(Action<object> execute, Func<object, bool> canExecute)
        {
            if (execute == null)
            {
                throw new ArgumentNullException("execute");
            }

            _execute = execute;
            _canExecute = canExecute;
        }

        public void Execute(object parameter)
        {
            // Execute rejects a call the predicate refuses, so callers must check CanExecute first
            // instead of relying on a silent no-op.
            if (!this.CanExecute(parameter))
            {
                throw new InvalidOperationException(
                    "The command is not valid for execution, check the CanExecute method before attempting to execute.");
            }

            _execute.Invoke(parameter);
        }

        public bool CanExecute(object parameter)
        {
            // A missing predicate means "always executable"; otherwise the predicate decides for
            // the given parameter.
            return _canExecute == null || _canExecute.Invoke(parameter);
        }

        public event EventHandler CanExecuteChanged;

        internal void OnCanExecuteChanged(Components.Controls.BaseCommandControl control)
        {
            if(control == null)
            {
                throw new ArgumentNullException("control");
            }

            // Copying the delegate into a local means a handler removed between the null check and
            // the call cannot cause a NullReferenceException.
            var temp = this.CanExecuteChanged;
            if(temp != null) 
            {
                temp(control, EventArgs.Empty);
            }
        }
    }
}
