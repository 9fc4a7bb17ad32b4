/*
 * Creates an empty side bar menu control and passes it to Init. Unlike the context menu
 * descriptors, it builds no child controls and keeps no control-to-descriptor map.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSSideBarMenuDescriptor : BaseMenuDescriptor
    {
        public TMSSideBarMenuDescriptor(string name) : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            return Init(new TMSSideBarMenu());
        }
    }
}
