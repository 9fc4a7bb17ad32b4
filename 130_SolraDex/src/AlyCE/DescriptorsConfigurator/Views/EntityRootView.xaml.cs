/*
 * Code-behind for a BaseView whose constructor only loads its XAML layout; it adds no handlers,
 * fields or other logic.
 */
using System.Windows;
using SolraDex.AlyCE.Presentation;
using SolraDex.AlyCE.Presentation.SmartClient;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata;
using SolraDex.AlyCE.Presentation.SmartClient.UIApplication;
using SolraDex.AlyCE.Tools.Controls.View;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class EntityRootView : BaseView
    {
        public EntityRootView()
        {
            InitializeComponent();
        }
    }
}
