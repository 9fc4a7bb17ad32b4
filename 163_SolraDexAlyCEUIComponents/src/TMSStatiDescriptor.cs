/*
 * Descriptor that builds TMSStati controls and rewrites their entity value bindings. CreateControl
 * makes a new TMSStati and passes it through the base Init. CreateBindingConfig lets the base
 * class build each binding first, then swaps any entity-value binding for one aimed at the
 * control's StatoAttualeProperty.
 */
using System;
using System.Collections.Generic;


using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSStatiDescriptor : ValueControlDescriptor
    {
        /// <summary>
        /// The one namespace returned as AdditionalViewModelUsings for every instance.
        /// </summary>
        private static readonly String[] VarianteUsingsArray = new String[]
        {
            "SolraDex.Alyante.CO_Extendibility",
        };

        public TMSStatiDescriptor(String name)
            : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            TMSStati control = new TMSStati();
            return this.Init(control);
        }

        public override IEnumerable<String> AdditionalViewModelUsings
        {
            get
            {
                return VarianteUsingsArray;
            }
        }

        public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding)
        {
            BaseBindingConfig baseConfig = base.CreateBindingConfig(binding);
            if (baseConfig == null)
            {
                return null;
            }
            EntityValuePropertyBindingConfig entityValueConfig = baseConfig as EntityValuePropertyBindingConfig;
            if (entityValueConfig == null)
            {
                return baseConfig;
            }
            // The replacement keeps the path but is always two-way, whatever mode the base config
            // had; null and other config types pass through unchanged above.
            return new StatiPropertyBindingConfig(entityValueConfig);
        }
    }
}
