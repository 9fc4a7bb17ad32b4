/*
 * Shortcut that runs a caller-supplied Action; the second constructor also sets the modifiers.
 */
using System;
using System.Windows.Input;

namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
    internal class ActionShortcut : BaseShortcut
    {
        public ActionShortcut(Key key, Action action)
            : base(key, action)
        {
        }

        /// <summary>
        /// Assigns the modifiers directly, replacing the None set by the base constructor.
        /// </summary>
        public ActionShortcut(Key key, ModifierKeys modifier, Action action)
            : base(key, action)
        {
            this.Modifiers = modifier;
        }
    }
}
