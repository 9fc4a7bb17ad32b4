// The enhanced query box of 163: its view model, driven as the box's fields and toolbar drive it,
// on the default query of the test module's Documento (TestSession).
using System;
using System.Collections.Generic;
using System.Linq;
using Query.Tests;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Components;
using SolraDex.AlyCE.UI.Shared.Messages;
using Xunit;

namespace UI.Tests
{
    [Collection("Session")]
    public class EnhQueryTests : IDisposable
    {
        private readonly FakeBox _box = new FakeBox();
        private readonly TMSEnhQueryViewModel _vm;
        private readonly QueryDescriptor _query;

        public EnhQueryTests()
        {
            TestSession.Open();
            _query = QueryDescriptorHelper.CreateDefaultQueryDescriptor("Documento");
            _vm = new TMSEnhQueryViewModel(_box);
            _vm.Initialize(EnhQueryProvider.Create("Documenti", _query));
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        private string Alias(string property)
        {
            return _query.Root.Childs.Find(property).Alias;
        }

        private static IEnumerable<SearchElement> Elements(SearchNode node)
        {
            var group = node as SearchGroup;
            return group == null ? new[] { (SearchElement)node } : group.ExpressionList.SelectMany(Elements);
        }

        [Fact]
        public void FiltersAndSortsBecomeTheSearch()
        {
            string cliente = Alias("Cliente"), numero = Alias("Numero");
            Assert.Equal(1, _box.Renders);
            Assert.Contains(cliente, _vm.FiltersDict.Keys);

            _vm.FiltersDict[cliente].Comparer = EnhQueryComparer.Contains;
            _vm.FiltersDict[cliente].Value = "ros";
            var numeri = _vm.FiltersDict[numero];
            numeri.Comparer = EnhQueryComparer.In;
            numeri.Value = 3;
            numeri.Value = 5;
            numeri.Value = 3;
            Assert.Equal(new object[] { 3, 5 }, numeri.ValuesIn);

            var search = Elements(_vm.SearchFilter).ToList();
            Assert.Contains(search, e => e.PropertyName == cliente && e.Comparer == SearchComparer.Contains && Equals(e.Value, "ros"));
            Assert.Equal(new object[] { 3, 5 }, search.Where(e => e.PropertyName == numero && e.Comparer == SearchComparer.Equal).Select(e => e.Value));

            var button = new FakeButton(numero);
            _vm.SetOrder(button);
            Assert.Equal(OrderTypes.Asc, _vm.SortOrders[numero]);
            _vm.SetOrder(button);
            Assert.Equal(OrderTypes.Desc, _vm.SortOrders[numero]);
            _vm.SetOrder(button);
            Assert.Empty(_vm.SortOrders);

            Assert.True(_vm.CanClearFilter(new FakeButton(cliente)));
            _vm.ClearFilter(new FakeButton(cliente));
            Assert.DoesNotContain(Elements(_vm.SearchFilter), e => e.PropertyName == cliente);
            Assert.False(_vm.CanClearFilter(new FakeButton(cliente)));
        }

        [Fact]
        public void FieldsAreTakenOutAndPutBack()
        {
            string cliente = Alias("Cliente");
            _vm.FiltersDict[cliente].Value = "Rossi";

            _vm.SelectedItem = cliente;
            Assert.False(_vm.CanAdd());
            _vm.Remove();
            Assert.Equal(new[] { cliente }, _box.Deleted);
            Assert.DoesNotContain(cliente, _vm.FiltersDict.Keys);
            Assert.DoesNotContain(Elements(_vm.SearchFilter), e => e.PropertyName == cliente);
            Assert.True(_vm.QueryProvider.QueryNodes.Single(n => n.Alias == cliente).Hidden);

            Assert.True(_vm.CanAdd());
            _vm.Add();
            Assert.Equal(new[] { cliente }, _box.Created);
            Assert.False(_vm.FiltersDict[cliente].IsFilterModified);
            Assert.False(_vm.QueryProvider.QueryNodes.Single(n => n.Alias == cliente).Hidden);
        }

        [Fact]
        public void BetweenWithOneBoundKeepsItsNullCondition()
        {
            string numero = Alias("Numero");
            var numeri = _vm.FiltersDict[numero];
            numeri.Comparer = EnhQueryComparer.Between;
            numeri.Value = 3;
            numeri.NullHandling = EnhQueryNullHandling.Yes;

            Assert.Contains(Elements(_vm.SearchFilter), e => e.PropertyName == numero && e.Comparer == SearchComparer.Equal && e.Value == null);
        }

        [Fact]
        public void ADisposedProviderNoLongerAsksItsSubscribers()
        {
            var provider = EnhQueryProvider.Create("Documenti", _query);
            int calls = 0;
            ((ICanHandleGetRuntimeValueRequest)provider).GetRuntimeValueRequest += (s, e) => calls++;
            provider.Dispose();
            provider.GetRuntimeValue(provider.QueryNodes[0]);
            Assert.Equal(0, calls);
        }

        [Fact]
        public void ALookupFilterIsFoundAfterItsNodeIsToggled()
        {
            var provider = EnhQueryProvider.Create("Documenti", _query);
            var node = provider.QueryNodes[0];
            var info = new FilterInfo();
            provider.AddLookupInfo(node, info);
            node.SetPropertyValue("EnhQEditLayoutNotGenCO_Selezionato", node.Hidden); // toggles the selection
            Assert.Same(info, provider.GetLookupInfo(node));
        }

        private sealed class FakeButton : ICommandParameter
        {
            public FakeButton(object parameter) { CommandParameter = parameter; }
            public object CommandParameter { get; private set; }
        }

        /// <summary>The box side: it records what it is asked to show.</summary>
        private sealed class FakeBox : IEnhQueryService, IMessageContextService
        {
            public int Renders;
            public readonly List<string> Created = new List<string>();
            public readonly List<string> Deleted = new List<string>();

            public IDictionary<EnhQueryComparer, string> GetComparerSymbols()
            {
                return Enum.GetValues(typeof(EnhQueryComparer)).Cast<EnhQueryComparer>().ToDictionary(c => c, c => c.ToString());
            }

            public IDictionary<EnhQueryNullHandling, string> GetNullHandlingSymbols()
            {
                return Enum.GetValues(typeof(EnhQueryNullHandling)).Cast<EnhQueryNullHandling>().ToDictionary(c => c, c => c.ToString());
            }

            public void Render() { Renders++; }
            public void Create(string alias) { Created.Add(alias); }
            public void Delete(string alias) { Deleted.Add(alias); }
            public string GetContextName() { return "Documenti"; }
            public bool CanMoveToTop(string alias) { return false; }
            public void MoveToTop(string alias) { }
            public void ShowValuesIn(string alias) { }
            public void CloseValuesIn() { }
            public void Reset() { }
            public void StartEditlayout(string id) { throw new NotSupportedException(); }
            public string SaveQueryProvider(IEnhQueryProvider queryProvider) { throw new NotSupportedException(); }
            public IMessageContextService GetMessageContextService() { return this; }
            public IBinder Binder { get { return null; } }
            public bool HasMessageContext() { return false; }
            public IMessageContext MessageContext() { return new NoContext(); }

            private sealed class NoContext : IMessageContext
            {
                public void Add(ProteoMessage msg) { }
                public void Dispose() { }
            }
        }
    }
}
