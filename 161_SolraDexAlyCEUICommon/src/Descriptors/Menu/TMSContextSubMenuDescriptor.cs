/*
 * Builds a nested submenu the same way the context menu descriptor builds a menu. Each enumerated
 * child descriptor creates its control, which is added as a menu item and recorded against its
 * descriptor in BaseControlDescriptors.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSContextSubMenuDescriptor : BaseMenuDescriptor, IMenuWithChilds
    {
        private readonly IDictionary<BaseControl, ControlDescriptor> _baseControlDescriptors
            = new Dictionary<BaseControl, ControlDescriptor>();

        public TMSContextSubMenuDescriptor(string name) : base(name)
        {
        }

        public IDictionary<BaseControl, ControlDescriptor> BaseControlDescriptors
        {
            get { return _baseControlDescriptors; }
        }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSContextSubMenu();
            foreach (ControlDescriptor descriptor in this)
            {
                // Children must produce IMenuItem controls or the cast fails, and repeated calls
                // keep adding to the same map.
                var baseCtrl = descriptor.CreateControl();
                ctrl.AddMenuItem((IMenuItem)baseCtrl);
                _baseControlDescriptors.Add(baseCtrl, descriptor);
            }

            return Init(ctrl);
        }
    }
}
