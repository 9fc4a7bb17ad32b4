/*
 * Shortcut that runs a command control's Exec, taken as a delegate on that control when the
 * shortcut is constructed.
 */
using System.Windows.Input;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
    public class CommandControlShortcut : BaseShortcut
    {
        public CommandControlShortcut(Key key, BaseCommandControl button)
            : base(key, button.Exec)
        {
        }
    }
}
