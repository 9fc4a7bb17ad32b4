/*
 * Creates a combo box and, when IndicatorName is set, calls InitializeByIndicator with it before
 * Init runs.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSComboBoxDescriptor : ListControlDescriptor
    {
        public TMSComboBoxDescriptor(string name)
            : base(name)
        {
        }

        public string IndicatorName { get; set; }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSComboBox();

            // Only null skips this call; an empty string is still passed on.
            if (IndicatorName != null)
                ctrl.InitializeByIndicator(IndicatorName);

            return Init(ctrl);
        }
    }
}
