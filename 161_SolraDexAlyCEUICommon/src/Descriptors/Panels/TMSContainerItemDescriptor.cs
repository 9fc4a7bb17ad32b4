/*
 * Creates one child item for a container. ParentType, which starts as Sidebar because that member
 * is 0, picks either a side bar item built from GroupName and Caption or a tab item built from
 * Caption alone.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Panels
{
    public class TMSContainerItemDescriptor : ContainerControlDescriptor, IWithGroupName,IWithRevoke
    {
        public TMSContainerItemDescriptor(string name)
            : base(name)
        {
        }

        public TMSContainerDescriptor.ContainerType ParentType { get; set; }

        public string GroupName
        {
            get; set;
        }

        public long? ItemId { get; set; }

        /// <summary>
        /// Always reports SideBarItem, even when ParentType is Tabber.
        /// </summary>
        public RevokeType Type
        {
            get { return RevokeType.SideBarItem;}
        }

        public override BaseControl CreateControl()
        {
            switch (ParentType)
            {
                case TMSContainerDescriptor.ContainerType.Sidebar:
                    return Init(new TMSSideBarItem(GroupName, Caption));
                case TMSContainerDescriptor.ContainerType.Tabber:
                    return Init(new TMSTabItem(Caption));
                // Reached only for ParentType values outside the named members, and returns null.
                default:
                    return null;
            }

        }
    }   
}
