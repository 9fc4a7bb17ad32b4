using System.Linq;
using SolraDex.AlyCE.DescriptorsConfigurator;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using Xunit;

namespace Descriptor.Tests
{
    /// <summary>The range item record: a range value collection and its values.</summary>
    public class RangeItemTests
    {
        [Fact]
        public void NewRangeItemTakesValuesInOrderAndRefusesARepeatedCode()
        {
            var vm = new RangeItemViewModel();
            vm.NewRangeItem("OrderState");

            Assert.True(vm.AddRangeValue("O"));
            Assert.True(vm.AddRangeValue("C"));
            Assert.False(vm.AddRangeValue("c"));

            Assert.True(vm.IsNew);
            Assert.Equal(new[] { "O", "C" }, vm.RangeItem.RangeValues.Select<RangeValueDescriptor, string>(v => v.RangeCode));
            Assert.Equal(new[] { 0, 1 }, vm.RangeItem.RangeValues.Select<RangeValueDescriptor, int>(v => v.NumOrder));
            Assert.Equal(new[] { "OrderState", "O", "C" }, vm.TreeNodes.Select(n => n.Name));
            Assert.Same(vm.RangeItem.RangeValues[1], vm.SelectedContent);
            Assert.True(vm.IsError);
        }

        [Fact]
        public void RemovingTheSelectedValueLeavesTheOthers()
        {
            var vm = new RangeItemViewModel();
            vm.NewRangeItem("OrderState");
            vm.AddRangeValue("O");
            vm.AddRangeValue("C");

            Assert.True(vm.RemoveSelectedRangeValue());

            Assert.Equal("O", vm.RangeItem.RangeValues.Single<RangeValueDescriptor>().RangeCode);
            Assert.Equal(RangeItemTreeNodeType.RangeItem, vm.SelectedNode.NodeType);
            Assert.False(vm.RemoveSelectedRangeValue());
        }

        [Fact]
        public void ValidationNeedsANameCodesUsedOnceAndOneDefault()
        {
            var vm = new RangeItemViewModel();
            vm.NewRangeItem("OrderState");
            vm.AddRangeValue("O");
            vm.AddRangeValue("C");
            Assert.Null(vm.Validate());

            vm.RangeItem.RangeValues[1].RangeCode = "o";
            Assert.Contains("'O'", vm.Validate());

            vm.RangeItem.RangeValues[1].RangeCode = "C";
            vm.RangeItem.RangeValues[0].IsDefault = true;
            vm.RangeItem.RangeValues[1].IsDefault = true;
            Assert.NotNull(vm.Validate());

            vm.RangeItem.RangeValues[1].IsDefault = false;
            vm.RangeItem.RangeName = "";
            Assert.NotNull(vm.Validate());
        }

        [Fact]
        public void OpenedCollectionKeepsItsValuesAndDefault()
        {
            var collection = new RangeValueCollection { Name = "OrderState", ComponentName = "Sales" };
            collection.Add(new RangeValueItem { Code = "O", Value = "1", Description = "Open" });
            collection.Add(new RangeValueItem { Code = "C", Value = "2", Description = "Closed" });
            collection.DefaultItem = collection[1];

            var vm = new RangeItemViewModel();
            vm.Load(RangeItemViewModel.ToDescriptor(collection), false);

            var values = vm.RangeItem.RangeValues;
            Assert.Equal("Sales", vm.RangeItem.ComponentName);
            Assert.Equal(new[] { "1", "2" }, values.Select<RangeValueDescriptor, string>(v => v.RangeValue));
            Assert.Equal(new[] { false, true }, values.Select<RangeValueDescriptor, bool>(v => v.IsDefault));
            Assert.False(vm.IsNew);
            Assert.Equal(3, vm.TreeNodes.Count);
        }
    }
}
