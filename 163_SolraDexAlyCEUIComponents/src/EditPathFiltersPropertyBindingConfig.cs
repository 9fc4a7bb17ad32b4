namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;

    /// <summary>
    /// Classe di configurazione per la proprietà <see cref="BRIRENEXEditPath.DialogFiltersProperty"/>
    /// </summary>
    public class EditPathFiltersPropertyBindingConfig : BasePropertyWithRuleBindingConfig
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFiltersPropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        /// <param name="bindingMode">Modo di binding</param>
        public EditPathFiltersPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXEditPath.DialogFiltersProperty, bindingPath, bindingMode, typeof(string))
        {
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFiltersPropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        public EditPathFiltersPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.OneWay)
        {
        }
    }
}
