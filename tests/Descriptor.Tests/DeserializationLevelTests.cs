using System.Linq;
using SolraDex.AlyCE.DescriptorsConfigurator;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.MetaData.Descriptors;
using Xunit;

namespace Descriptor.Tests
{
    /// <summary>
    /// Editing a deserialization level: the level string is read into a tree of checked relations
    /// and the checked relations are written back into a level string.
    /// </summary>
    public class DeserializationLevelTests
    {
        /// <summary>Order with the internal relation Lines (to OrderLine, which has the external
        /// relation Item) and the external relation Customer.</summary>
        private static EntityDescriptor Order()
        {
            var biz = Builders.Biz();
            var order = biz.EntityRoot;
            var line = Builders.Entity("OrderLine", biz);
            var item = Builders.Entity("Item", biz);
            var customer = Builders.Entity("Customer", biz);
            order.AddInternalEntity(line, "Lines", "Order");
            line.AddExternalEntity(item, "Item_OrderLine", "Item", new PropertyDescriptorCollection());
            order.AddExternalEntity(customer, "Customer_Order", "Customer", new PropertyDescriptorCollection());
            return order;
        }

        private static DLTreeNode NodeNamed(DeserializationLevelSelectorViewModel vm, string name)
        {
            return vm.TreeNodes.Single(n => n.Name == name);
        }

        [Fact]
        public void LevelIsReadIntoCheckedNodesAndWrittenBackUnchanged()
        {
            var vm = new DeserializationLevelSelectorViewModel(Order(), "Order", "[Lines{Item}]{Customer}");

            Assert.True(NodeNamed(vm, "Lines").IsChecked);
            Assert.True(NodeNamed(vm, "Item").IsChecked);
            Assert.True(NodeNamed(vm, "Customer").IsChecked);
            Assert.Equal("[Lines{Item}]{Customer}", vm.DeserializationLevel);
        }

        [Fact]
        public void CheckingAndUncheckingNodesChangesTheLevel()
        {
            var vm = new DeserializationLevelSelectorViewModel(Order(), "Order", string.Empty);
            Assert.Equal(string.Empty, vm.DeserializationLevel);

            // Checking a nested relation checks the nodes above it.
            NodeNamed(vm, "Item").IsChecked = true;
            Assert.Equal("[Lines{Item}]", vm.DeserializationLevel);

            NodeNamed(vm, "Customer").IsChecked = true;
            Assert.Equal("[Lines{Item}]{Customer}", vm.DeserializationLevel);

            // Unchecking a relation drops what is below it; its group stays checked and reads "all".
            NodeNamed(vm, "Lines").IsChecked = false;
            Assert.False(NodeNamed(vm, "Item").IsChecked);
            Assert.Equal("[*]{Customer}", vm.DeserializationLevel);

            vm.Root.Children.Single(n => n.TreeNodeType == DLTreeNodeType.InternalNode).IsChecked = false;
            Assert.Equal("{Customer}", vm.DeserializationLevel);
        }

        [Fact]
        public void CheckedGroupWithoutCheckedRelationsIsWrittenAsAll()
        {
            var vm = new DeserializationLevelSelectorViewModel(Order(), "Order", string.Empty);

            vm.Root.Children.Single(n => n.TreeNodeType == DLTreeNodeType.ExternalNode).IsChecked = true;

            Assert.Equal("{*}", vm.DeserializationLevel);
        }

        [Fact]
        public void RelationBackToAnEntityOnThePathGetsNoChildren()
        {
            var order = Order();
            var line = (EntityDescriptor)order.InternalRelations[0].DependentEntityDescriptor;
            line.AddExternalEntity(order, "Order_OrderLine", "Order", new PropertyDescriptorCollection());

            var vm = new DeserializationLevelSelectorViewModel(order, "Order", "[Lines{Order}]");

            var back = vm.TreeNodes.Single(n => n.Name == "Order" && n.TreeNodeType == DLTreeNodeType.ExternalRelation);
            Assert.True(back.IsChecked);
            Assert.Empty(back.Children);
            Assert.Equal("[Lines{Order}]", vm.DeserializationLevel);
        }

        [Fact]
        public void RelationLevelCommand_OpensTheSelectorOnTheRelatedEntity()
        {
            var relation = Order().ExternalRelations.Single<RelationDescriptor>(r => r.RelationName == "Customer_Order");
            var vm = new RelationPropertyInfoViewModel(relation);

            vm.DeserializationLevelCommandExecuted();

            var selector = Assert.IsType<DeserializationLevelSelectorViewModel>(vm.DialogContentViewModel);
            Assert.Equal("Customer", selector.EntityName);
            Assert.Equal(string.Empty, selector.DeserializationLevel);
        }
    }
}
