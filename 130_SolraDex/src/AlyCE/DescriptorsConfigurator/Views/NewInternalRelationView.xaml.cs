/*
 * Code-behind for a view that derives from UserControl instead of BaseView; its constructor only
 * loads the XAML layout.
 */
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata.Entities;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata;
using SolraDex.AlyCE.DescriptorsConfigurator.Controllers;
using SolraDex.AlyCE.Protocol.Metadata.Descriptors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class NewInternalRelationView : UserControl
    {
        public NewInternalRelationView()
        {
            InitializeComponent();
        }
    }
}
