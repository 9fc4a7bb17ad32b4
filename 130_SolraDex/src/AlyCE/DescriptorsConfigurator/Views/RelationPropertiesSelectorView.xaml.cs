/*
 * Code-behind for a UserControl whose only member is a constructor that loads its XAML layout.
 */
using System.Windows.Controls;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata.Entities;
using SolraDex.AlyCE.Protocol.Metadata.Descriptors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class RelationPropertiesSelectorView : UserControl
    {
        public RelationPropertiesSelectorView()
        {
            InitializeComponent();
        }
    }
}
