// The lookup: its view model, driven as the lookup form drives it, on the metadata of the test
// module (TestSession); the rows come from the query manager's in-memory executor.
using System;
using System.Collections.Generic;
using System.Linq;
using Query.Tests;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Shared.Messages;
using Xunit;

namespace UI.Tests
{
    [Collection("Session")]
    public class LookupTests : IDisposable
    {
        private readonly FakeForm _form = new FakeForm();
        private readonly LookupFormViewModel _vm;

        public LookupTests()
        {
            TestSession.Open();
            var caller = new SearchGroup();
            caller.AddSearch("Cliente", SearchComparer.Equal, "Rossi");
            _vm = new LookupFormViewModel(_form, new LookupInfoDTO { LookupName = "Documento", ValueExtractor = new[] { "Numero", "Azienda" }, Filters = caller });
            _vm.Initialize();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        [Fact]
        public void ChosenRowGoesBackAsTheCallersKeys()
        {
            var query = _vm.CurrentQueryDescriptor;
            // The caller's filter is part of the lookup's query.
            query.Data = new[] { new Documento(1, 3, "Rossi"), new Documento(1, 5, "Verdi") };
            QueryResult result = FrameworkServices.QueryManager.Execute(query);
            var row = new RowQuery(1, Assert.Single(result.Data), 0);

            Assert.False(_vm.CanExport());
            _vm.Row = row;
            Assert.True(_vm.CanExport());
            _vm.Export();
            Assert.True(_form.Closed);
            Assert.Equal("[3,1]", _vm.TakeDataForCallerProgram());

            _vm.Create();
            Assert.Equal("___CREATE_NEW_ENTITY___", _vm.TakeDataForCallerProgram());
            _vm.Row = null;
            Assert.Null(_vm.TakeDataForCallerProgram());
        }

        [Fact]
        public void SearchTextReplacesItsOwnFilterOnly()
        {
            var userFilter = new SearchGroup();
            userFilter.AddSearch("Totale", SearchComparer.GreaterThan, 100m);
            _form.CurrentGridLayout.FiltriAggiuntivi.Add(userFilter);

            _vm.SearchText = "ros";
            _vm.SearchText = "ver";
            Assert.Equal(2, _form.CurrentGridLayout.FiltriAggiuntivi.Count);
            Assert.Contains("ver", _form.CurrentGridLayout.FiltriAggiuntivi.ToString());
            Assert.DoesNotContain("ros", _form.CurrentGridLayout.FiltriAggiuntivi.ToString());

            _vm.ResetLookupFilter();
            Assert.Equal(userFilter.ToString(), Assert.Single(_form.CurrentGridLayout.FiltriAggiuntivi).ToString());
        }

        [Fact]
        public void ResetTakesTheFilterDialogsFiltersOffTheGrid()
        {
            // As the filter dialog's answer leaves them: in the lookup's user filters and in the layout.
            _vm.UserDefinedFilters.AddSearch("Totale", SearchComparer.GreaterThan, 100m);
            foreach (SearchNode filter in _vm.UserDefinedFilters)
            {
                _form.CurrentGridLayout.FiltriAggiuntivi.Add(filter);
            }

            _vm.ResetLookupFilter();
            Assert.Empty(_form.CurrentGridLayout.FiltriAggiuntivi);
        }

        private sealed class Documento : IGetPropertyValue
        {
            private readonly Dictionary<string, object> _values;

            public Documento(int azienda, int numero, string cliente)
            {
                _values = new Dictionary<string, object> { { "Azienda", azienda }, { "Numero", numero }, { "Cliente", cliente }, { "Totale", null } };
            }

            public object GetPropertyValue(string propertyName)
            {
                object value;
                return _values.TryGetValue(propertyName, out value) ? value : null;
            }
        }

        /// <summary>The lookup form side: its grid layout, and whether it was closed.</summary>
        private sealed class FakeForm : IGridLayoutService
        {
            public bool Closed;

            public GridLayout CurrentGridLayout { get; set; } = GridLayout.DefaultLayout;

            public void TrySetFocus(string key) { }
            public bool HasMessageContext() { return false; }
            public IMessageContext MessageContext() { return new NoContext(); }
            public void StartProgram(StartProgramInfo info, ExternalCallerInfoResponse callback) { throw new NotSupportedException(); }
            public void ShowMessageBox(string title, string message, TMSMessageBox.Style style, Action<TMSMessageBox.Result> callback) { throw new InvalidOperationException(message); }
            public void ShowStatusBar(string message) { }
            public IProgressReport ShowProgressBar(bool isLoader) { throw new NotSupportedException(); }
            public void CloseForm() { Closed = true; }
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
