/*
 * Describes a TMSArchelesos control by creating and initializing the control and by adapting the
 * binding configuration produced by the base descriptor. An entity-value binding config is wrapped
 * in an ArchelesosPropertyBindingConfig.
 */
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Components {
    public class TMSArchelesosDescriptor : ValueControlDescriptor {

        public TMSArchelesosDescriptor(string name) : base(name) {
        }

        public override BaseControl CreateControl() {
            return Init(new TMSArchelesos());
        }

        public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
            var baseBindingConfig = base.CreateBindingConfig(binding);
            if (baseBindingConfig == null) {
                return null;
            }
            var entityValuePropertyBindingConfig = baseBindingConfig as EntityValuePropertyBindingConfig;
            // A null from the base returns early, and a config of any other type passes through
            // unchanged, so only entity-value bindings get the Archelesos wrapper.
            return entityValuePropertyBindingConfig == null ? baseBindingConfig : new ArchelesosPropertyBindingConfig(entityValuePropertyBindingConfig);
        }
    }

}
