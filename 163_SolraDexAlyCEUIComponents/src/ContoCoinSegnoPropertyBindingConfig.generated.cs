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
    /// Declarative binding using the BRIRENEXContoCoinctrl's 'Segno' property.
    /// </summary>
	public class ContoCoinSegnoPropertyBindingConfig : SolraDex.AlyCE.UI.Common.Binders.Configs.BasePropertyWithRuleBindingConfig
	{
        /// <summary>
        /// Construct a binding using the property's descriptor.
        /// </summary>
        /// <param name="bindingPath"></param>
        /// <param name="bindingMode">Declares using which <see cref="BindingMode"/> perform update operations.</param>
		public ContoCoinSegnoPropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode)
			: base(BRIRENEXContoCoin.SegnoProperty, bindingPath, System.Windows.Data.BindingMode.OneWay, typeof(SolraDex.AlyCE.UI.Components.IndicatoreSegno))
		{

		}

        /// <summary>
        /// Construct a binding using the property's descriptor.
        /// </summary>
        /// <param name="bindingPath"></param>
        public ContoCoinSegnoPropertyBindingConfig(string bindingPath)
			: this(bindingPath, System.Windows.Data.BindingMode.OneWay)
		{

		}
	}
}
