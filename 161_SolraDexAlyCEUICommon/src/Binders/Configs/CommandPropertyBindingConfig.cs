using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
    /// <summary>
    /// Classe per la configurazione del binding di una proprietà di tipo ICommand
    /// </summary>
    public class CommandPropertyBindingConfig : BaseCommandPropertyBindingConfig
    {
        /// <summary>
        /// Costruttore della configurazione del binding di una proprietà di tipo ICommand
        /// </summary>
        /// <param name="executeAction">Funzione da associare al binding del command</param>
        public CommandPropertyBindingConfig(string executeAction) : this(executeAction, null)
        {
        }
       
        /// <summary>
        /// Costruttore della configurazione del binding di una proprietà di tipo ICommand
        /// </summary>
        /// <param name="commandName">Funzione da associare al binding del command</param>
        /// <param name="canExecuteMethodName">Funzione per la verifica del command</param>
        public CommandPropertyBindingConfig(string commandName, string canExecuteMethodName) : base(BaseCommandControl.CommandProperty, commandName, canExecuteMethodName) {}

        public override void BeforeApply(BaseComponent component)
        {
            // Base validation runs first, so any exception it throws takes precedence over the
            // grid check below.
            base.BeforeApply(component);
            // A TMSGrid only accepts this binding without a CanExecute function; a null or empty
            // CanExecuteFunc, as set by the single-argument constructor, passes.
            if ((component is SolraDex.AlyCE.UI.Common.Components.Controls.BRIRENEXGrid) && !(String.IsNullOrEmpty(this.CanExecuteFunc)))
            {
                // Raised for any TMSGrid given a non-empty CanExecuteFunc.
                throw new ArgumentException("CanExecute non abilitato");
            }
        }
    }
}
