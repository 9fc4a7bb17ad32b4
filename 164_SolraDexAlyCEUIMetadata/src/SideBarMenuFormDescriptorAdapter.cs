using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Be carefull! This Adapter changes the form.
    /// Do not use the previous 'IFormDescriptor' after this adapter is executed!
    /// </summary>
    public class SideBarMenuFormDescriptorAdapter : BaseFormDescriptorAdapter
    {
        public SideBarMenuFormDescriptorAdapter(IFormDescriptor formDescriptor)
            : base(formDescriptor)
        {
        }

        public override bool CanHandle()
        {
            // Matches only a sidebar menu at the top level, not one nested inside a container.
            return FormDescriptor.Any(c => c is BRIRENEXSideBarMenuDescriptor);
        }

        protected override IList<ContainerControlDescriptor> TakeAllValidContainers()
        {
            // Takes top-level containers that have at least one child; non-container descriptors
            // are left out.
            return FormDescriptor.OfType<ContainerControlDescriptor>()
                .Where(c => c.Any())
                .ToList();
        }
    }
}
