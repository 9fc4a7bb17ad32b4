using System.Windows.Controls;
using SolraDex.BelviDor.Tools.Controls.View;

namespace SolraDex.BelviDor.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for NewRangeItemView.xaml
    /// </summary>
    public partial class NewRangeItemView : BaseView
    {
        public NewRangeItemView()
        {
            // All layout and bindings come from the XAML loaded here.
            InitializeComponent();
        }
    }
}
