using System;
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
    /// Declarative binding using the BRIRENEXContoCoinctrl's 'Causale' property.
    /// </summary>
	public class ContoCoinCausalePropertyBindingConfig : SolraDex.AlyCE.UI.Common.Binders.Configs.BasePropertyWithRuleBindingConfig
	{
        /// <summary>
        /// Construct a binding using the property's descriptor.
        /// </summary>
        /// <param name="bindingPath"></param>
        /// <param name="bindingMode">Declares using which <see cref="BindingMode"/> perform update operations.</param>
		public ContoCoinCausalePropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode)
			: base(BRIRENEXContoCoin.CausaleProperty, bindingPath, System.Windows.Data.BindingMode.OneWay, typeof(System.String))
		{

		}

        /// <summary>
        /// Construct a binding using the property's descriptor.
        /// </summary>
        /// <param name="bindingPath"></param>
        public ContoCoinCausalePropertyBindingConfig(string bindingPath)
			: this(bindingPath, System.Windows.Data.BindingMode.OneWay)
		{

		}
	}
}
