/*
 * Code-behind for a BaseView whose constructor only loads the XAML layout; it has no other
 * members, handlers or state.
 */
using System.Windows;
using SolraDex.AlyCE.Tools.Controls.View;
using System.Windows.Controls;
using SolraDex.AlyCE.Protocol.Metadata.Descriptors;
using SolraDex.AlyCE.Presentation.SmartClient;
using SolraDex.AlyCE.Presentation;
using SolraDex.AlyCE.Presentation.SmartClient.UIApplication;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class NewExternalRelationView : BaseView
    {
        public NewExternalRelationView()
        {
            InitializeComponent();
        }
    }
}
