/*
 * Write-only counterpart to layout info, with setters for position, size and margin, and a method
 * that grows the bounds to include another layout.
 */
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    public interface ILayoutInfoSet
    {
        Point Pos { set; }

        Size Size { set; }

        Thickness Margin { set; }

        void ExpandToInclude(ILayoutInfo layoutInfo);
    }
}
