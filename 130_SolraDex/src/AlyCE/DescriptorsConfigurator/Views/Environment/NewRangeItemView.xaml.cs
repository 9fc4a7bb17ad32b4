/*
 * Code-behind for a BaseView-derived WPF view whose constructor only builds its XAML-declared
 * content through InitializeComponent.
 */
using System.Windows.Controls;
using SolraDex.AlyCE.Tools.Controls.View;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for NewRangeItemView.xaml
    /// </summary>
    public partial class NewRangeItemView : BaseView
    {
        public NewRangeItemView()
        {
            InitializeComponent();
        }
    }
}
