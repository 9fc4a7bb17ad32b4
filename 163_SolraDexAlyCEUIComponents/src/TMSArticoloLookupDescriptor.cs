/*
 * A descriptor for the article lookup lets the base entity-lookup descriptor build a generic
 * lookup, then replaces it with a TMSArticoloLookup that keeps the same lookup name and value
 * extractor. It also adds one namespace to the view model's usings. The binding config ties a
 * binding path to the entity-with-extension attached property.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Volatile.ExtendedAttributes;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSArticoloLookupDescriptor : EntityLookupControlDescriptor<ArticoloPropertyBindingConfig>
    {
        public TMSArticoloLookupDescriptor(string name)
            : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            // The base result is cast to TMSLookup, which throws if the base builds another
            // control type. The new lookup then goes through Init instead of the base control.
            var lookupframework = (TMSLookup)base.CreateControl();

            var lookup = new TMSArticoloLookup(lookupframework.LookupName)
            {
                ValueExtractor = lookupframework.ValueExtractor
            };

            return Init(lookup);
        }

        //
        // Nuovo supporto che utilizzo per la lookup dell'articolo!
        //

        private static readonly string[] ArticoloUsingsArray = { "SolraDex.Alyante.MG_TabelleModulo" };

        public override IEnumerable<string> AdditionalViewModelUsings
        {
            get
            {
                return ArticoloUsingsArray;
            }
        }
    }

    public class EntityWithExtensionPropertyBindingConfig : BasePropertyBindingConfig
    {
        /// <summary>
        /// Defaults to two-way binding when no mode is given.
        /// </summary>
        public EntityWithExtensionPropertyBindingConfig(string bindingPath)
            : this(bindingPath, System.Windows.Data.BindingMode.TwoWay)
        {
        }

        public EntityWithExtensionPropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode)
            : base(TMSAttributiEstesi.EntityWithExtensionProperty, bindingPath, bindingMode)
        {
        }
    }
}
