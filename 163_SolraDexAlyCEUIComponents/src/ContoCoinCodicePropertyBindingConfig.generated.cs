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
    /// Declarative binding using the BRIRENEXContoCoinctrl's 'CodicePdc' property.
    /// </summary>
	public class ContoCoinCodicePropertyBindingConfig : SolraDex.AlyCE.UI.Common.Binders.Configs.BasePropertyWithRuleBindingConfig
	{
        /// <summary>
        /// Construct a binding using the property's descriptor.
        /// </summary>
        /// <param name="bindingPath"></param>
		public ContoCoinCodicePropertyBindingConfig(string bindingPath)
			: base(BRIRENEXContoCoin.CodicePdcProperty, bindingPath, System.Windows.Data.BindingMode.OneWay, typeof(System.Decimal))
		{

		}
	}
}
