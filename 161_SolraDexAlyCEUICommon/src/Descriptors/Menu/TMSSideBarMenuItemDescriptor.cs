/*
 * Creates a side bar menu item and sets this descriptor's GroupName on the control before Init
 * runs. GroupName implements IWithGroupName and stays null until assigned.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSSideBarMenuItemDescriptor : CommandControlDescriptor,IWithGroupName
    {
        public TMSSideBarMenuItemDescriptor(string name) : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            return Init(new TMSSideBarMenuItem
                            {
                                GroupName = this.GroupName
                            });
        }

        public string GroupName
        {
            get;
            set;
        }
    }
}
