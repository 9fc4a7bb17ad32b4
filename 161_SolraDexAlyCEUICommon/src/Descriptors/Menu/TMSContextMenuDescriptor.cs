/*
 * Builds a context menu control from the child descriptors this descriptor enumerates. It also
 * keeps a map, exposed through BaseControlDescriptors, from each created child control to the
 * descriptor that produced it.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Menu
{
    public class TMSContextMenuDescriptor : BaseMenuDescriptor, IMenuWithChilds, ICloneable
    {
        private readonly IDictionary<BaseControl,ControlDescriptor> _baseControlDescriptors 
            = new Dictionary<BaseControl, ControlDescriptor>();

        public TMSContextMenuDescriptor(string name)
            : base(name)
        {
        }

        public IDictionary<BaseControl, ControlDescriptor> BaseControlDescriptors
        {
            get { return _baseControlDescriptors;} 
        }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSContextMenu();
            // Each child must create a control implementing IMenuItem, or the cast throws. Every
            // call adds its new children to the map alongside those from earlier calls, and the
            // menu goes to Init only after all children are attached.
            foreach (ControlDescriptor descriptor in this)
            {
               var baseCtrl = descriptor.CreateControl();
               ctrl.AddMenuItem((IMenuItem)baseCtrl);
               _baseControlDescriptors.Add(baseCtrl, descriptor);
            }
            return Init(ctrl);
        }

        #region ICloneable Members

        /// <summary>
        /// MemberwiseClone makes a shallow copy, so the clone shares this instance's child-control
        /// map and child descriptors.
        /// </summary>
        public object Clone()
        {
            return MemberwiseClone();
        }
        #endregion
    }
}
