/*
 * Layout strategy applied to a whole container control through one DoLayout call.
 */
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public interface ILayoutManager
    {
        void DoLayout(IContainerControl container);
    }
}
