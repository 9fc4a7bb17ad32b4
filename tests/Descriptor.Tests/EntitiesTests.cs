using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.DescriptorsConfigurator;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.MetaData.Descriptors;
using Xunit;

namespace Descriptor.Tests
{
    /// <summary>
    /// Editing the entities of a business descriptor (EntitiesViewModel, as the component tree opens
    /// it): new properties, internal and external relations, derived entities.
    /// </summary>
    public class EntitiesTests : SessionTestBase
    {
        private static EntitiesViewModel Open(BizDescriptor biz, params EntityDescriptor[] external)
        {
            var vm = new EntitiesViewModel(biz, MainViewModel.Biz_State.Load);
            vm.InitEntitiesViewModel(new List<EntityDescriptor>(external),
                                     new ObservableCollection<IEntityDescriptor>(ComponentGroupTreeViewModel.BizEntities(biz)));
            return vm;
        }

        private static EntitiesTreeNode Node(EntitiesViewModel vm, object entity)
        {
            return vm.BizPropertiesTree.First(n => n.Entity == entity);
        }

        [Fact]
        public void NewPropertyIsAddedToTheSelectedEntityAndSelectedInTheTree()
        {
            var biz = Builders.Biz();
            var vm = Open(biz);
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);

            vm.NewProperty("TP02", "Description");

            var added = biz.EntityRoot.Properties.Single<PropertyDescriptor>(p => p.PropertyName == "Description");
            Assert.Same(added, vm.TreeSelectedItem.Entity);
            Assert.Equal(EntityTreeNodeType.EntityProperty, vm.TreeSelectedItem.NodeType);
            Assert.Equal("Order", added.PropertyDBMapDescriptor.TableName);
        }

        [Fact]
        public void PropertyOfATphDerivedEntityIsANullableColumnOfTheBaseTable()
        {
            var biz = Builders.Biz();
            var derived = Builders.Entity("SpecialOrder", biz);
            derived.HierarchyType = HierarchyType.TPH;
            derived.TypeInfoDescriptor.BaseClassName = "Order";
            biz.EntityRoot.HierarchyType = HierarchyType.TPH;
            biz.EntityRoot.DerivedEntities = new Collection<EntityDescriptor> { derived };
            var vm = Open(biz);
            vm.TreeSelectedItem = Node(vm, derived);

            vm.NewProperty("TP01", "Extra");

            var extra = derived.Properties.Single<PropertyDescriptor>(p => p.PropertyName == "Extra");
            Assert.False(extra.IsKey);
            Assert.True(extra.PropertyDBMapDescriptor.AllowDBNull);
            Assert.False(extra.PropertyDBMapDescriptor.IsDbKey);
            Assert.Equal("Order", extra.PropertyDBMapDescriptor.TableName);
        }

        [Fact]
        public void NewInternalRelationCreatesTheDependentWithThePrincipalKeys()
        {
            var biz = Builders.Biz();
            var vm = Open(biz);
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);
            NewEntityEventArgs inserted = null;
            vm.EntityInserted += (s, e) => inserted = e;

            vm.NewRelation(new NewInternalRelationViewModel(new ObservableCollection<IEntityDescriptor>()) { EntityName = "OrderLine" });

            var relation = biz.EntityRoot.InternalRelations.Single<RelationDescriptor>();
            var line = (EntityDescriptor)relation.DependentEntityDescriptor;
            Assert.Equal("OrderLine", line.EntityName);
            var key = line.Properties.Single<PropertyDescriptor>();
            Assert.Equal("Code", key.PropertyName);
            Assert.True(key.IsKey && key.PropertyDBMapDescriptor.IsDbKey && !key.PropertyDBMapDescriptor.AllowDBNull);
            Assert.Equal("OrderLine", key.PropertyDBMapDescriptor.TableName);
            Assert.Equal(relation.RelationName, relation.PrincipalNavigationPropertyName);
            Assert.Same(line, vm.TreeSelectedItem.Entity);
            Assert.Same(line, inserted.NewEntity);
        }

        [Fact]
        public void SecondInternalRelationToTheSameEntityReusesItAndGetsASuffix()
        {
            var biz = Builders.Biz();
            var vm = Open(biz);
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);
            vm.NewRelation(new NewInternalRelationViewModel(new ObservableCollection<IEntityDescriptor>()) { EntityName = "OrderLine" });
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);

            vm.NewRelation(new NewInternalRelationViewModel(new ObservableCollection<IEntityDescriptor>()) { EntityName = " orderline " });

            var relations = biz.EntityRoot.InternalRelations;
            Assert.Equal(2, relations.Count);
            Assert.Same(relations[0].DependentEntityDescriptor, relations[1].DependentEntityDescriptor);
            Assert.Equal(relations[0].RelationName + "_1", relations[1].RelationName);
        }

        [Fact]
        public void NewExternalRelationAddsTheDependentKeysToThePrincipal()
        {
            var biz = Builders.Biz();
            var customerBiz = Builders.Biz("CustomerBiz", "Customer");
            var customer = customerBiz.EntityRoot;
            customer.AddTextPropertyDescriptor("Branch", true, true, 5);
            var vm = Open(biz, customer);
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);
            var dialog = new NewExternalRelationViewModel(new List<EntityDescriptor> { customer });
            dialog.SelectedDependantEntityName = dialog.AvailableDependantEntitiesName.Single();

            vm.NewRelation(dialog);

            var relation = biz.EntityRoot.ExternalRelations.Single<RelationDescriptor>();
            Assert.Equal("Customer_Order", relation.RelationName);
            Assert.Equal("*", relation.DependentMultiplicity);
            // "Code" already exists on Order and is reused; "Branch" is added as a nullable column.
            Assert.Equal(new[] { "Code", "Branch" }, relation.PrincipalAssociationProperties.Select<IPropertyDescriptor, string>(p => p.PropertyName));
            var branch = biz.EntityRoot.Properties.Single<PropertyDescriptor>(p => p.PropertyName == "Branch");
            Assert.False(branch.IsKey);
            Assert.True(branch.PropertyDBMapDescriptor.AllowDBNull);
            Assert.Same(relation, vm.TreeSelectedItem.Entity);
        }

        [Fact]
        public void DerivedEntityFromTheEntityDialogJoinsTheTree()
        {
            var biz = Builders.Biz();
            var vm = Open(biz, biz.EntityRoot);
            vm.TreeSelectedItem = Node(vm, biz.EntityRoot);
            vm.NewEntityCommandExecuted();
            var dialog = (EntitySelectorViewModel)vm.DialogContentViewModel;
            dialog.EntityName = "SpecialOrder";

            vm.DialogOKCommandExecuted();

            var derived = biz.EntityRoot.DerivedEntities.Single();
            Assert.Equal("SpecialOrder", derived.EntityName);
            Assert.Same(derived, vm.TreeSelectedItem.Entity);
            Assert.Null(vm.DialogContentViewModel);
        }
    }
}
