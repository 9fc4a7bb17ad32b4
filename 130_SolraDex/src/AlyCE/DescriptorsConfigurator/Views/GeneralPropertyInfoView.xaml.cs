/*
 * Code-behind for a BaseView whose handlers react when a layout item or layout group becomes
 * visible or hidden. Each handler then invalidates the measure of the LayoutGroup that directly
 * contains the sender. This makes the containing group re-measure its children, so the space left
 * or taken by the changed element is recalculated.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;
using SolraDex.AlyCE.Tools.Controls.View;
using SolraDex.AlyCE.Protocol.Metadata.Descriptors;
using SolraDex.AlyCE.Presentation.SmartClient;
using SolraDex.AlyCE.Presentation;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata.Properties;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata;
using SolraDex.AlyCE.Presentation.SmartClient.Metadata.Entities;
using SolraDex.AlyCE.Presentation.SmartClient.UIApplication;
using SolraDex.AlyCE.Presentation.SmartFramework.MVP;
using SolraDex.AlyCE.Presentation.SmartFramework;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class GeneralPropertyInfoView : BaseView
    {

        public GeneralPropertyInfoView()
        {
            InitializeComponent();
        }

        private void LayoutItem_IsVisibleChanged_1(object sender, DependencyPropertyChangedEventArgs e)
        {
            // With the "as" cast, a sender that is not a LayoutItem becomes null, and the handler
            // then does nothing.
            LayoutItem layoutItem = sender as LayoutItem;
            if (null != layoutItem)
            {
                // Only a direct LayoutGroup parent is invalidated; any other kind of parent is
                // skipped.
                LayoutGroup group = layoutItem.Parent as LayoutGroup;
                if (null != group)
                {
                    group.InvalidateMeasure();
                }
            }
        }

        private void LayoutGroup_IsVisibleChanged_1(object sender, DependencyPropertyChangedEventArgs e)
        {
            LayoutGroup layoutGroup = sender as LayoutGroup;
            if (null != layoutGroup)
            {
                // Nested groups are handled the same way, so a group whose visibility changes
                // causes the group around it to re-measure.
                LayoutGroup group = layoutGroup.Parent as LayoutGroup;
                if (null != group)
                {
                    group.InvalidateMeasure();
                }
            }
        }
    }
}
