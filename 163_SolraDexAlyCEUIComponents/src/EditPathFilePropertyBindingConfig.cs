namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.IO;

    /// <summary>
    /// Classe di configurazione per la proprietà <see cref="BRIRENEXEditPath.FileProperty"/>
    /// </summary>
    public class EditPathFilePropertyBindingConfig : BasePropertyBindingConfig
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFilePropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        public EditPathFilePropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFilePropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        /// <param name="bindingMode">Modo di binding</param>
        public EditPathFilePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXEditPath.FileProperty, bindingPath, bindingMode)
        {
        }
    }
}
