/*
 * Creates a list control with this descriptor's Caption set, then returns the result of Init.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSListDescriptor : ListControlDescriptor
    {
        public TMSListDescriptor(string name)
            : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSList {Caption = Caption};

            return Init(ctrl);
        }
    }
}
