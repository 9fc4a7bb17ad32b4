using System.Windows;
using System.Windows.Input;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A control that runs a command (bound to a view model method): Exec runs it with the control
    /// itself as parameter, so the command can read <see cref="CommandParameter"/>.
    /// </summary>
    public abstract class BaseCommandControl : BaseControl, ICommandParameter, ISupportsOperation
    {
        public static readonly DependencyProperty CommandProperty = DependencyProperty.Register(
            "Command", typeof(ICommand), typeof(BaseCommandControl), new PropertyMetadata(null));

        public ICommand Command
        {
            get { return (ICommand)GetValue(CommandProperty); }
            set { TrySetValue(CommandProperty, value); }
        }

        public object CommandParameter { get; set; }

        /// <summary>
        /// An operation control: the client waits for the server to finish the command before it
        /// lets the user go on.
        /// </summary>
        public bool IsOperation { get; set; }

        /// <summary>
        /// A shortcut (a key, with the modifiers and scope the caller adds) that runs this
        /// control's command.
        /// </summary>
        public BaseShortcut AddShortcut(Key key)
        {
            return AddShortcut(new CommandControlShortcut(key, this));
        }

        /// <summary>
        /// Runs the command when there is one and it can run now.
        /// </summary>
        public virtual void Exec()
        {
            var command = Command;
            if (command == null || !command.CanExecute(this))
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("Exec ignored on '{0}': no executable command", Id);
                return;
            }

            command.Execute(this);
        }
    }
}
