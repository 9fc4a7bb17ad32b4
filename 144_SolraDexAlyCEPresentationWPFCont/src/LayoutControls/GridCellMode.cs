/*
 * The two modes a grid cell can be in: Display or Edit.
 */
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls
{
    public enum GridCellMode
    {
        Display,
        Edit
    }
}
