namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.Components;

    /// <summary>
    /// Classe di configurazione della proprietà <see cref="BRIRENEXEditPath.Value"/>.
    /// </summary>
    public class EditPathPropertyBindingConfig : ValuePropertyBindingConfig
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathPropertyBindingConfig"/>;
        /// </summary>
        /// <param name="bindingPath">Path del binding</param>
        public EditPathPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="EditPathPropertyBindingConfig"/>;
        /// </summary>
        /// <param name="bindingPath">Path del binding</param>
        /// <param name="bindingMode">Modalità del binding</param>
        public EditPathPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(bindingPath, bindingMode)
        {
        }

        /// <summary>
        /// Ottiene il componente attualmente collegato a questo oggetto
        /// </summary>
        private IEditPathProvider Provider { get; set; }

        /// <summary>
        /// Provider is set only in BeforeApply, so the converter must be created after it runs.
        /// Otherwise the EditPathConverter constructor throws on a null provider.
        /// </summary>
        public override IValueConverter CreateConverter()
        {
            return new EditPathConverter(Provider);
        }

        public override void BeforeApply(BaseComponent component)
        {
            // The cast throws if the component does not implement IEditPathProvider.
            this.Provider = (IEditPathProvider)component;

            base.BeforeApply(component);
        }
    }
}
