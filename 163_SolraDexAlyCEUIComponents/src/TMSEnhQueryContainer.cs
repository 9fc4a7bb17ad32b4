/*
 * A scrollable vertical stack of TMSEnhQueryBox rows, whose children are always returned in
 * ascending Index order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Components
{
    internal class TMSEnhQueryContainer : TMSFrame
    {
        public override Point PanelPosition
        {
            get
            {
                // The panel sits 125 units in from the container's right edge, at the top.
                var layoutInfo = this.LayoutInfo;
                return new Point()
                {
                    X = layoutInfo.Size.Width - 125,
                    Y = 0
                };
            }
        }

        public TMSEnhQueryContainer()
            : base(false)
        {
            this.IsScrollable = true;
            base.LayoutInfo = new DockLayoutInfo();
            base.LayoutManager = new StackLayoutManager(Orientation.Vertical, false);
        }

        #region CODE FOR FIXING CONTROLS WIDTH

        public override IEnumerable<BaseControl> GetControls()
        {
            // Every child is cast to TMSEnhQueryBox, so any other child makes enumeration throw
            // InvalidCastException.
            return base.GetControls()
                .Cast<TMSEnhQueryBox>()
                .OrderBy(box => box.Index);
        }

        #endregion // CODE FOR FIXING CONTROLS WIDTH

        public IList<TMSEnhQueryBox> AllBoxes()
        {
            // The list is materialized, so MoveToTop can change Index values while iterating
            // without reordering the sequence under it.
            return this.GetControls().Cast<TMSEnhQueryBox>().ToList();
        }
    }
}
