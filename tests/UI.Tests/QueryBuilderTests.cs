// The query builder of a lookup: its view model, driven as the form's grids and buttons drive it,
// on the metadata of the test module (TestSession).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Domain.Tests;
using Query.Tests;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Shared.Messages;
using Xunit;

namespace UI.Tests
{
    [Collection("Session")]
    public class QueryBuilderTests : IDisposable
    {
        public QueryBuilderTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        /// <summary>A row of the properties or selected-properties grid, holding the alias column the view model reads.</summary>
        private static IRow Row(string aliasField, string alias)
        {
            return new RowGeneric(1, new Dictionary<string, object> { { aliasField, alias } }, 0);
        }

        [Fact]
        public void ChosenColumnsAndFiltersAreSavedAsTheLookupsQuery()
        {
            var form = new FakeForm();
            var vm = new QueryBuilderFormViewModel(form, new QueryBuilderInfoDTO { LookupName = "Documento" });
            vm.Initialize();
            var query = vm.CurrentQueryDescriptor;

            // The tree: the entity and, below it, the entity its relation leads to.
            var root = Assert.Single(vm.TreeData.GetDatiAttuali());
            Assert.Equal("Documento", root.GetValueByField("Descrizione"));
            var righe = Assert.Single(root.Children);
            Assert.Equal("Righe-RigaDocumento", righe.GetValueByField("Descrizione"));

            vm.TreeRowFocused = righe;
            Assert.Equal(4, vm.PropertyData.Count());

            // The default query selects every property; one is taken out and put back, at the end.
            string totale = query.Root.Childs.Find("Totale").Alias;
            long all = vm.SelectListData.Count();
            vm.RemovePropertyFromSelectList(new Cell(Row("SelectAliasCol", totale), null));
            Assert.Equal(all - 1, vm.SelectListData.Count());

            vm.TreeRowFocused = root;
            vm.AddPropertyImageGrid(new Cell(Row("PropertyAliasCol", totale), null));
            vm.PropertyRow = Row("PropertyAliasCol", totale);
            vm.AddPropertyToSelectList();
            Assert.Equal(all, vm.SelectListData.Count());

            vm.SelectListRow = Row("SelectAliasCol", totale);
            Assert.False(vm.CanMoveDown());
            vm.MoveUp();

            vm.SelectedLogicalOperator = 1;
            vm.AddAvailableFieldToWhereItems();
            Assert.Equal(new[] { 1 }, form.Boxes);
            var filter = vm.WhereItems[1];
            Assert.Equal(SearchLogicalOperators.OrLogical, filter.LogicalOperator);
            filter.Comparer = SearchComparer.GreaterThan;
            filter.Value = 100m;

            Assert.True(vm.CanExport());
            Assert.Equal("___QUERY_BUILDER_EXPORT___", vm.TakeDataForCallerProgram());

            var aliases = query.SelectList.Select(s => s.Node.Alias).ToList();
            Assert.Equal(all, aliases.Count);
            Assert.Equal(aliases.Count - 2, aliases.IndexOf(totale));
            Assert.Contains(totale, query.ClauseRoot.Select(c => c.LeftNode.Alias));
            var published = Assert.Single(FakeDatabase.CommandsOn("INSERT INTO [FW_QUERY_DESCRIPTORS_REPOSITORY]"));
            Assert.Equal("Documento", published.Parameter("pQueryName"));

            vm.RemoveAvailableFieldFromWhereItems(new FakeButton(1));
            Assert.Empty(form.Boxes);
            Assert.Empty(vm.WhereItems);
        }

        private sealed class FakeButton : ICommandParameter
        {
            public FakeButton(object parameter) { CommandParameter = parameter; }
            public object CommandParameter { get; private set; }
        }

        /// <summary>The form side: it only records the filter boxes it is asked to build.</summary>
        private sealed class FakeForm : IQueryBuilderService
        {
            public readonly List<int> Boxes = new List<int>();

            public void Create(int key) { Boxes.Add(key); }
            public void Destroy(int key) { Boxes.Remove(key); }

            public void TrySetFocus(string key) { }
            public bool HasMessageContext() { return false; }
            public IMessageContext MessageContext() { return new NoContext(); }
            public void StartProgram(StartProgramInfo info, ExternalCallerInfoResponse callback) { throw new NotSupportedException(); }
            public void ShowMessageBox(string title, string message, TMSMessageBox.Style style, Action<TMSMessageBox.Result> callback) { throw new InvalidOperationException(message); }
            public void ShowStatusBar(string message) { }
            public IProgressReport ShowProgressBar(bool isLoader) { throw new NotSupportedException(); }
            public void CloseForm() { }
            public void StartHypermedia(decimal? codiceHypermedia, ExternalCallerInfoResponse callback) { throw new NotSupportedException(); }
            public bool IsDirty(string key) { return false; }
            public void MarkAsDirty(string key) { }
            public IEnumerable<BaseValueControl> GetComponentsInDirtyState() { return Enumerable.Empty<BaseValueControl>(); }

            private sealed class NoContext : IMessageContext
            {
                public void Add(ProteoMessage msg) { }
                public void Dispose() { }
            }
        }
    }
}
