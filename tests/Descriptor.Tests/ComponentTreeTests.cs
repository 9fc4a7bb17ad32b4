using System.Linq;
using Kernel.Tests;
using SolraDex.AlyCE.DescriptorsConfigurator;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.MetaData.Descriptors;
using Xunit;

namespace Descriptor.Tests
{
    /// <summary>
    /// The component tree as the main view model opens it: groups, components and business
    /// descriptors read by the descriptor provider (142) through its data layer (129) from the
    /// metadata tables, here answered in memory.
    /// </summary>
    public class ComponentTreeTests : SessionTestBase
    {
        public ComponentTreeTests()
        {
            // The group table first: its name contains the component table's.
            FakeDatabase.Answer("FW_META_COMPONENT_GROUP", new object[] { "GroupName" }, new object[] { "Commerciale" });
            FakeDatabase.Answer("FW_META_COMPONENT", new object[] { "ComponentName", "Description", "GroupName" },
                                new object[] { "Sales", "Vendite", "Commerciale" });
            FakeDatabase.Answer("FW_META_BIZ", new object[] { "BizName" }, new object[] { "OrderBiz" }, new object[] { "InvoiceBiz" });
        }

        private static ComponentGroupTreeViewModel OpenTree()
        {
            var tree = new ComponentGroupTreeViewModel();
            tree.Initialize().Wait();
            return tree;
        }

        [Fact]
        public void OpenReadsTheGroupsAndTheirComponents()
        {
            var tree = OpenTree();

            var root = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.ComponentGroupListRoot);
            var group = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.ComponentGroup);
            var component = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.Component);
            Assert.Equal("Commerciale", group.Name);
            Assert.Equal(root.ID, group.ParentID);
            Assert.Equal("Sales", component.Name);
            Assert.Equal(group.ID, component.ParentID);
            Assert.False(tree.IsError);
        }

        [Fact]
        public void SelectingAComponentShowsItAndListsItsBusinessDescriptors()
        {
            var tree = OpenTree();
            var component = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.Component);
            object expanded = null;
            tree.ExpandNode += (s, e) => expanded = s;

            tree.LoadContentViewModel(component).Wait();

            var bizs = tree.TreeNodes.Where(n => n.ParentID == component.ID).ToList();
            Assert.Equal(new[] { "OrderBiz", "InvoiceBiz" }, bizs.Select(n => n.Name));
            Assert.All(bizs, n => Assert.Equal(EntityTreeNodeType.BizDescriptor, n.NodeType));
            var details = Assert.IsType<ComponentDetailsViewModel>(tree.ContentViewModel);
            Assert.Equal("Vendite", details.ComponentDescription);
            Assert.Same(component, expanded);

            // A second selection does not add the descriptors again.
            tree.LoadContentViewModel(component).Wait();
            Assert.Equal(2, tree.TreeNodes.Count(n => n.ParentID == component.ID));
        }

        [Fact]
        public void NewBusinessDescriptorIsAddedBelowTheComponentAndOpened()
        {
            var tree = OpenTree();
            var component = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.Component);
            tree.LoadContentViewModel(component).Wait();
            tree.NewBiz();
            var dialog = (NewBizViewModel)tree.DialogContentViewModel;
            dialog.BizName = "ShipmentBiz";
            dialog.EntityName = "Shipment";
            Assert.True(dialog.CanConfirm());

            tree.DialogOKCommandExecuted();

            var node = tree.TreeNodes.Single(n => n.Name == "ShipmentBiz");
            Assert.Equal(component.ID, node.ParentID);
            Assert.Equal(Node_State.New, node.State);
            var entities = Assert.IsType<EntitiesViewModel>(tree.ContentViewModel);
            Assert.Equal("Sales", entities.BizDescriptor.ComponentName);
            Assert.Equal("Shipment", entities.BizDescriptor.EntityRoot.EntityName);
            Assert.True(tree.IsContentModified);
            Assert.Null(tree.DialogContentViewModel);
        }

        [Fact]
        public void NewBusinessDescriptorWithAnExistingNameIsRefused()
        {
            var tree = OpenTree();
            var component = tree.TreeNodes.Single(n => n.NodeType == EntityTreeNodeType.Component);
            tree.LoadContentViewModel(component).Wait();
            tree.NewBiz();
            var dialog = (NewBizViewModel)tree.DialogContentViewModel;
            dialog.BizName = "OrderBiz";
            dialog.EntityName = "Order";

            tree.DialogOKCommandExecuted();

            Assert.Equal(1, tree.TreeNodes.Count(n => n.Name == "OrderBiz"));
            Assert.True(tree.IsError);
            Assert.Same(dialog, tree.DialogContentViewModel);
        }
    }
}
