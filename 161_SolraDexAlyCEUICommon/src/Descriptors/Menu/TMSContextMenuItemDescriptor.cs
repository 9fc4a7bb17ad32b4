/*
 * Creates one context menu item control with this descriptor's Caption already set, then passes it
 * to Init and returns whatever Init returns.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSContextMenuItemDescriptor : CommandControlDescriptor
    {
        public TMSContextMenuItemDescriptor(string name) : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSContextMenuItem {Caption = this.Caption};
            return Init(ctrl);
        }
    }
}
