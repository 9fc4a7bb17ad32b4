/*
 * Binding config that targets a TMSStati's StatoAttualeProperty with a path given by the caller,
 * two-way unless a mode is passed.
 */
using System;

using System.Windows.Data;

using SolraDex.AlyCE.UI.Common.Binders.Configs;

namespace SolraDex.AlyCE.UI.Components
{
    public class StatiPropertyBindingConfig : BasePropertyBindingConfig
    {
        /// <summary>
        /// Only BindingPath is taken from the entity-value config, so its binding mode is replaced
        /// by TwoWay.
        /// </summary>
        public StatiPropertyBindingConfig(EntityValuePropertyBindingConfig entityValueBinding)
            : this(entityValueBinding.BindingPath)
        {

        }

        public StatiPropertyBindingConfig(String bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        public StatiPropertyBindingConfig(String bindingPath, BindingMode bindingMode)
            : base(TMSStati.StatoAttualeProperty, bindingPath, bindingMode)
        {
        }
    }
}
