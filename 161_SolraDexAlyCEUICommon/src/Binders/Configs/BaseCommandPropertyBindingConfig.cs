/*
 * Binds a command property on a BaseCommandControl, naming a required execute action and an
 * optional can-execute function. After the binding is applied, it ties the control's Enabled state
 * to the command's CanExecute and evaluates it again each time the command raises
 * CanExecuteChanged.
 */
using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public abstract class BaseCommandPropertyBindingConfig : BaseBindingConfig {
        private readonly string _executeAction;
        private readonly string _canExecuteFunc;

        protected BaseCommandPropertyBindingConfig(
            DependencyProperty  commandProperty,
            string              executeAction,
            string              canExecuteFunc
        ) : base(commandProperty) {
            // An empty action name is rejected just like null, and both raise
            // ArgumentNullException. A null can-execute name is accepted, and the grid command
            // configs pass exactly that.
            if (string.IsNullOrEmpty(executeAction)) {
                throw new ArgumentNullException("executeAction");
            }
            _executeAction  = executeAction;
            _canExecuteFunc = canExecuteFunc;
        }

        public string ExecuteAction {
            get { return _executeAction; }
        }
        public string CanExecuteFunc {
            get { return _canExecuteFunc; }
        }

        public override void AfterApply(BaseComponent component) {
            if (component == null) {
                throw new ArgumentNullException("component");
            }

            base.AfterApply(component);

            var ctlr       = (BaseCommandControl)component;
            var commandObj = ctlr.Command;
            // If no command is bound yet, nothing is subscribed and Enabled stays as it is.
            if (commandObj == null) {
                return;
            }
            EventHandler handler = (sender, args) => {
                var target    = (BaseCommandControl)sender;
                var commandIObj = target.Command;
                target.Enabled = commandIObj.CanExecute(sender);
            };

            commandObj.CanExecuteChanged += handler;

            // Calls the handler once right away, so Enabled matches CanExecute immediately after
            // binding instead of waiting for the first change event.
            handler(ctlr, EventArgs.Empty);
        }
    }
}
