/*
 * Creates a separator entry for a context menu. It has no caption or other settings of its own, so
 * the new control goes straight to Init.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSContextMenuSeparatorDescriptor : ControlDescriptor
    {
        public TMSContextMenuSeparatorDescriptor(string name) : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            return Init(new TMSContextMenuSeparator());
        }
    }
}
