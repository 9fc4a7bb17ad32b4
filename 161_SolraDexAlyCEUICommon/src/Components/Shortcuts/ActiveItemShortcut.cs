/*
 * Shortcut whose action makes the item at a fixed index the active item of a container; the lambda
 * captures both the container and the index given at construction.
 */
using System.Windows.Input;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
    public class ActiveItemShortcut : BaseShortcut
    {
        public ActiveItemShortcut(Key key, BaseActiveItemContainer activeContainer, int index)
            : base(key, () => activeContainer.ActiveItem = index)
        {
        }
    }
}
