using System.Collections.ObjectModel;
using EvreRia.AlyCE.DescriptorsConfigurator.Validators;
using SolraDex.AlyCE.DescriptorsConfigurator.Helpers;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment;
using SolraDex.AlyCE.MetaData.Descriptors;
using Xunit;

namespace Descriptor.Tests
{
    /// <summary>
    /// The rules the editor's jobs rest on: descriptor validation, the dialogs' confirm rules, the
    /// entity panel's renaming and the main view model's sections and status bar.
    /// </summary>
    public class EditorRulesTests
    {
        [Fact]
        public void ValidDescriptorPassesAndGetsItsBizNames()
        {
            var biz = Builders.Biz();
            var line = Builders.Entity("OrderLine", biz);
            biz.EntityRoot.AddInternalEntity(line, "Lines", "Order");
            line.BizNames = null;

            Assert.Equal(string.Empty, BizDescriptorValidator.Check(biz));
            Assert.Contains("OrderBiz", line.BizNames);
        }

        [Fact]
        public void DescriptorFailsOnTheFirstMissingPiece()
        {
            var biz = Builders.Biz();
            biz.EntityRoot.Properties[0].Descriptions = null;
            Assert.Contains("'Code'", BizDescriptorValidator.Check(biz));

            biz = Builders.Biz();
            var line = Builders.Entity("OrderLine", biz);
            line.Descriptions.InfoLine = null;
            biz.EntityRoot.AddInternalEntity(line, "Lines", "Order");
            Assert.Contains("'Lines'", BizDescriptorValidator.Check(biz));

            biz = Builders.Biz();
            biz.ComponentName = null;
            Assert.NotEqual(string.Empty, BizDescriptorValidator.Check(biz));
        }

        [Fact]
        public void RelationNamesMustBeUniqueAcrossInternalAndExternal()
        {
            var biz = Builders.Biz();
            var line = Builders.Entity("OrderLine", biz);
            biz.EntityRoot.AddInternalEntity(line, "Lines", "Order").RelationName = "Same";
            biz.EntityRoot.AddExternalEntity(Builders.Entity("Customer", biz), "Same", "Customer", new PropertyDescriptorCollection());

            Assert.Contains("'Same'", BizDescriptorValidator.CheckUniqueRelationName(biz.EntityRoot));
        }

        [Fact]
        public void RelationWithoutNameIsReported()
        {
            var biz = Builders.Biz();
            biz.EntityRoot.AddInternalEntity(Builders.Entity("OrderLine", biz), "Lines", "Order").RelationName = null;
            biz.EntityRoot.AddInternalEntity(Builders.Entity("OrderNote", biz), "Notes", "Order");

            Assert.Contains("'Lines'", BizDescriptorValidator.Check(biz));
        }

        [Fact]
        public void EntityDialogUnderTphNeedsTheDiscriminator()
        {
            var dialog = new NewBizViewModel(new ObservableCollection<IEntityDescriptor>()) { EntityName = "Order" };
            Assert.False(dialog.CanConfirm());
            dialog.BizName = "OrderBiz";
            Assert.True(dialog.CanConfirm());

            dialog.HierarchyType = HierarchyType.TPH;
            Assert.False(dialog.CanConfirm());
            dialog.TPHPropertyDescriptor = new PropertyDescriptor { PropertyName = "Kind" };
            dialog.TPHDiscriminatorValue = "S";
            Assert.True(dialog.CanConfirm());

            // Leaving TPH drops the discriminator.
            dialog.HierarchyType = HierarchyType.None;
            Assert.Null(dialog.TPHPropertyDescriptor);
            Assert.Null(dialog.TPHDiscriminatorValue);
        }

        [Fact]
        public void NewPropertyNameMustBeNewInTheEntityAndItsBase()
        {
            var biz = Builders.Biz();
            var derived = Builders.Entity("SpecialOrder", biz);
            biz.EntityRoot.AddTextPropertyDescriptor("Note", false, false, 50);
            var dialog = new NewPropertyViewModel(derived, biz.EntityRoot) { SelectedTemplate = new PropertyTemplateItem("TP02") };

            dialog.PropertyName = " note ";
            Assert.False(dialog.CanConfirm());
            dialog.PropertyName = "code";
            Assert.False(dialog.CanConfirm());
            dialog.PropertyName = "Remark";
            Assert.True(dialog.CanConfirm());
        }

        [Fact]
        public void RelationPropertiesMustMatchInTypeAndNotBeUsedYet()
        {
            var biz = Builders.Biz();
            var order = biz.EntityRoot;
            var line = Builders.Entity("OrderLine", biz);
            var number = line.AddNumericPropertyDescriptor("Number", false, false, 9, 0);
            var used = new PropertyDescriptorCollection();
            var dialog = new RelationPropertiesSelectorViewModel(order.Properties, used, line.Properties, new PropertyDescriptorCollection());

            dialog.SelectedPropertyPrinc = order.Properties[0];
            dialog.SelectedPropertyDip = number;
            Assert.False(dialog.CanConfirm());

            dialog.SelectedPropertyDip = line.Properties[0];
            Assert.True(dialog.CanConfirm());

            used.Add(order.Properties[0]);
            Assert.False(dialog.CanConfirm());
        }

        [Fact]
        public void RenamingAnEntityRenamesItsClassUntilTheClassIsRenamedApart()
        {
            var biz = Builders.Biz();
            var vm = new EntityRootViewModel(biz.EntityRoot, new ObservableCollection<IEntityDescriptor>());

            vm.EntityNameVal = "SalesOrder";
            Assert.Equal("SalesOrder", vm.ActivationFullClassName);

            vm.ActivationFullClassName = "OrderEntity";
            vm.EntityNameVal = "Order";
            Assert.Equal("OrderEntity", vm.ActivationFullClassName);
            Assert.EndsWith(".OrderEntity", biz.EntityRoot.TypeInfoDescriptor.Activation.FullClassName);
        }

        [Fact]
        public void StandardDescriptionEditIsKeptOnTheEntityAndTheRelation()
        {
            var biz = Builders.Biz();
            biz.EntityRoot.AddInternalEntity(Builders.Entity("OrderLine", biz), "Lines", "Order");
            var relation = biz.EntityRoot.InternalRelations[0];

            new EntityRootViewModel(biz.EntityRoot, new ObservableCollection<IEntityDescriptor>()).StandardDescription = "Sales order";
            new RelationPropertyInfoViewModel(relation).StandardDescription = "Order lines";

            Assert.Equal("Sales order", biz.EntityRoot.Descriptions.Description);
            Assert.Equal("Order lines", relation.Descriptions.Description);
        }

        [Fact]
        public void DeletingADependantKeyDeletesItsPrincipalPartner()
        {
            var biz = Builders.Biz();
            var relation = biz.EntityRoot.AddInternalEntity(Builders.Entity("OrderLine", biz), "Lines", "Order");
            var vm = new RelationPropertyInfoViewModel(relation) { SelectedDependantProperty = relation.DependentAssociationProperties[0] };

            vm.DelDependantPropertyCommandExecuted();

            Assert.Empty(relation.DependentAssociationProperties);
            Assert.Empty(relation.PrincipalAssociationProperties);
        }

        [Fact]
        public void RelationWithoutDependentEntityCanBeShown()
        {
            var vm = new RelationPropertyInfoViewModel(null);

            vm.RelationDescriptor = new RelationDescriptor();

            Assert.True(vm.IsVisible);
        }

        [Fact]
        public void SectionStaysWhenTheShownRecordCannotClose()
        {
            var main = new MainViewModel();
            Assert.True(main.SelectSection(SectionEnum.RangeItems));
            var record = new DeserializationLevelRecordViewModel();
            main.ContentViewModel = record;

            // A fresh record has nothing to lose; the section changes and the content is kept
            // only where the section keeps it.
            Assert.True(main.SelectSection(SectionEnum.DeserializationLevel));
            Assert.Equal(SectionEnum.DescriptorDeserialization, main.CurrentSection);
            Assert.True(main.isDeserializationLevelSection);
            Assert.Same(record, main.ContentViewModel);

            Assert.True(main.SelectSection(SectionEnum.Components));
            Assert.True(main.IsComponentGroupSection);
            Assert.Null(main.ContentViewModel);
        }

        [Fact]
        public void StatusOfAnyViewModelReachesTheMainStatusBar()
        {
            var main = new MainViewModel();
            var record = new RangeItemViewModel();
            record.NewRangeItem("OrderState");

            record.AddRangeValue("O");
            record.AddRangeValue("O");

            Assert.False(string.IsNullOrEmpty(main.ErrorDescription));
            Assert.True(main.IsError);
        }
    }
}
