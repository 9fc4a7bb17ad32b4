using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Resources;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Dialogs;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Declarative binding using the BRIRENEXContoCoinctrl's 'Conto/CodicePdc01' value pair.
    /// </summary>
	public class ContoCoinPropertyBindingConfig : SolraDex.AlyCE.UI.Common.Binders.Configs.EntityValuePropertyBindingConfig
    {
        #region Constructor
        /// <summary>
        /// The constructor is private, so instances exist only by wrapping an existing entity
        /// binding config.
        /// </summary>
        private ContoCoinPropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode)
            : base(bindingPath, bindingMode)
        {
            EntityRootName = "ContoAnaliticoCI";
            PropertyName = "Conto";
        }

        /// <summary>
        /// Decorate an existing <see cref="EntityValuePropertyBindingConfig"/> with the specific aspects of binding for the 'Conto/CodicePdc01' value pair.
        /// </summary>
        /// <param name="entityBinding">The underling <see cref="EntityValuePropertyBindingConfig"/> to decorate.</param>
        public ContoCoinPropertyBindingConfig(SolraDex.AlyCE.UI.Common.Binders.Configs.EntityValuePropertyBindingConfig entityBinding)
            : this(entityBinding.BindingPath, entityBinding.BindingMode)
        {
            // Copies the settings of the wrapped binding onto this instance, after its own path,
            // mode, root name and property name are set.
            CopyFrom(entityBinding);
        }
        #endregion

        /// <summary>
        /// Create an <see cref="IValueConverter"/> to perform the underlying value - model 'two-ways' conversion required by the 'Conto/CodicePdc01' value pair.
        /// </summary>
        /// <returns></returns>
        public override System.Windows.Data.IValueConverter CreateConverter()
        {
            // The FilterInfo must implement IContoCoinProvider; otherwise the cast throws
            // InvalidCastException when the converter is created.
            return new ContoCoinConverter(
                (IContoCoinProvider) this.FilterInfo,
                 "ContoAnaliticoCI",
                 "Conto"
                );
        }
    }
}
