/*
 * Orders controls so that TMSToolbarForm instances come after all other controls; two
 * non-toolbars, or two toolbars, compare as equal.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Components
{
    internal class FormStackComparer : IComparer<BaseControl>
    {
        /// <summary>
        /// Example: a toolbar compared with a panel gives 1, and a panel compared with a toolbar
        /// gives -1.
        /// </summary>
        public int Compare(BaseControl c1, BaseControl c2)
        {
            var isToolbar1 = c1 is TMSToolbarForm;
            var isToolbar2 = c2 is TMSToolbarForm;
            if (isToolbar1 && !isToolbar2)
            {
                return 1;
            } 
            if (isToolbar2 && !isToolbar1)
            {
                return -1;
            }
            return 0;
        }
    }
}
