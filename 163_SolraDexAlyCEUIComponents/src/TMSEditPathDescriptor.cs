/*
 * Describes a TMSEditPath, so one can be created and initialized through the base descriptor, and
 * replaces any plain value binding it produces with an EditPathPropertyBindingConfig that keeps
 * the same path and mode.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System;
	using SolraDex.AlyCE.UI.Common.Components;
    using SolraDex.AlyCE.UI.Common.Descriptors.Attributes;
	using SolraDex.AlyCE.UI.Common.Descriptors.Base;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
    using SolraDex.AlyCE.UI.Common.Descriptors.Enums;

    [Serializable]
    public class TMSEditPathDescriptor : ValueControlDescriptor
    {
		public TMSEditPathDescriptor(String name) : base(name) {} 

        public override BaseControl CreateControl()
        {
            TMSEditPath control = new TMSEditPath();
            return Init(control);
        }

        public override Common.Binders.Configs.BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding)
        {
            var config = base.CreateBindingConfig(binding);
            // A null base config is passed on as null, and any config that is not a value binding
            // is returned unchanged.
            if (config == null) return null;

            var valueConfig = config as ValuePropertyBindingConfig;
            if (valueConfig != null)
            {
                return new EditPathPropertyBindingConfig(valueConfig.BindingPath, valueConfig.BindingMode);
            }
            else
            {
                return config;
            }
        }
    }
}
