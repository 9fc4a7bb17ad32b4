/*
 * Vertical stack layout that takes the controls chosen by the base manager and sorts them with
 * FormStackComparer, so toolbar forms are placed after the other controls.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Components
{
    internal class FormStackLayoutManager : StackLayoutManager
    {
        public FormStackLayoutManager()
            : base(System.Windows.Controls.Orientation.Vertical, false)
        {
        }

        public override IEnumerable<BaseControl> TakeControls<TLayoutInfo>(IContainerControl container)
        {
            // The base result is copied into a list because List.Sort works in place.
            var list = new List<BaseControl>(base.TakeControls<TLayoutInfo>(container));
            
            list.Sort(new FormStackComparer());

            return list;
        }
    }
}
