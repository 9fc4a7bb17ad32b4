namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.IO;

    /// <summary>
    /// Classe di configurazione per la proprietà <see cref="BRIRENEXEditPath.FolderProperty"/>
    /// </summary>
    public class EditPathFolderPropertyBindingConfig : BasePropertyBindingConfig
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFolderPropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        public EditPathFolderPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathFolderPropertyBindingConfig"/>
        /// </summary>
        /// <param name="bindingPath">Path di binding</param>
        /// <param name="bindingMode">Modo di binding</param>
        internal EditPathFolderPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXEditPath.FolderProperty, bindingPath, bindingMode)
        {
        }
    }
}
