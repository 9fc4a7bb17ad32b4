/*
 * Adapts forms that contain a BRIRENEX container of SideBar type for the next layout. CanHandle
 * checks the top-level descriptors for such a container. TakeAllValidContainers flattens the
 * children of every sidebar container, casts each to ContainerControlDescriptor and keeps only
 * non-empty ones.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Panels;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Be carefull! This Adapter changes the form.
    /// Do not use the previous 'IFormDescriptor' after this adapter is executed!
    /// </summary>
    public class SideBarContainerFormDescriptorAdapter : BaseFormDescriptorAdapter
    {
        public SideBarContainerFormDescriptorAdapter(IFormDescriptor formDescriptor)
            : base(formDescriptor)
        {
        }

        public override bool CanHandle()
        {
            return FormDescriptor.OfType<BRIRENEXContainerDescriptor>().Any(c => c.Type == BRIRENEXContainerDescriptor.ContainerType.SideBar);
        }

        protected override IList<ContainerControlDescriptor> TakeAllValidContainers()
        {
            // The Cast throws if any child of a sidebar container is not a
            // ContainerControlDescriptor. Containers without children are dropped.
            return FormDescriptor.OfType<BRIRENEXContainerDescriptor>()
                .Where(c => c.Type == BRIRENEXContainerDescriptor.ContainerType.SideBar)
                .SelectMany(c => c)
                .Cast<ContainerControlDescriptor>()
                .Where(c => c.Any())
                .ToList();
        }
    }
}
