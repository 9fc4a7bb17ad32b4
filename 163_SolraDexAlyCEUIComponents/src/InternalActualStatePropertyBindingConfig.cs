/*
 * Configures the binding that shows a view-model state on a control's caption. It targets
 * TMSStati.CaptionProperty with a path and mode supplied by the caller, and can optionally pass
 * the value through a description converter.
 */
using System;

using System.Windows.Data;

using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Components
{
    internal class InternalActualStatePropertyBindingConfig : BasePropertyBindingConfig
    {
        public Boolean HandleAsValueType { get; set; }

        /// <summary>
        /// Defaults to a two-way binding that converts through the description converter.
        /// </summary>
        public InternalActualStatePropertyBindingConfig(String bindingPath)
            : this(bindingPath, BindingMode.TwoWay, true)
        {

        }

        public InternalActualStatePropertyBindingConfig(String bindingPath, BindingMode bindingMode, Boolean handleAsValueType)
            : base(TMSStati.CaptionProperty, bindingPath, bindingMode)
        {
            this.HandleAsValueType = handleAsValueType;
        }

        /// <summary>
        /// When HandleAsValueType is false no converter is used, so the bound value reaches the
        /// caption unchanged.
        /// </summary>
        public override IValueConverter CreateConverter()
        {
            if (HandleAsValueType)
            {
                return new InternalStatiStringToRangeValueItemConverter();
            }

            return null;
        }
    }
}
