// The column filters of a grid layout and the XML form in which layouts are saved and copied.
using System;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using Xunit;

namespace UI.Tests
{
    public class GridLayoutTests
    {
        private static SearchElement[] Conditions(GridLayout layout, string field)
        {
            return layout.FiltriInterfacciaCopy.OfType<SearchGroup>()
                .Where(g => ((SearchElement)g.ExpressionList[0]).PropertyName == field)
                .SelectMany(g => g.ExpressionList.Cast<SearchElement>()).ToArray();
        }

        [Fact]
        public void FiltersAreKeptPerColumn()
        {
            var layout = GridLayout.DefaultLayout;
            Assert.False(layout.HasFilter());

            layout.FilterAddFirst("Codice", SearchComparer.Equal, "A1");
            layout.FilterAddOthers(SearchLogicalOperators.Or, "Codice", SearchComparer.Equal, "A2");
            layout.FilterAddFirst("Descrizione", SearchComparer.Equal, "x");
            // A new first condition replaces the column's first one and keeps the others.
            layout.FilterAddFirst("Codice", SearchComparer.GreaterThan, "B");

            var codice = Conditions(layout, "Codice");
            Assert.Equal(new object[] { "B", "A2" }, codice.Select(c => c.Value).ToArray());
            Assert.Equal(SearchComparer.GreaterThan, codice[0].Comparer);
            Assert.Equal(SearchLogicalOperators.Or, codice[1].Operator);

            Assert.True(layout.FilterClear("Codice"));
            Assert.Empty(Conditions(layout, "Codice"));
            Assert.Single(Conditions(layout, "Descrizione"));
            Assert.False(layout.FilterClear("Codice"));
            Assert.True(layout.HasFilter());
        }

        [Fact]
        public void FurtherConditionNeedsTheColumnsFirst()
        {
            var layout = GridLayout.DefaultLayout;
            layout.FilterAddFirst("Descrizione", SearchComparer.Equal, "x");
            Assert.Throws<NotImplementedException>(() => layout.FilterAddOthers(SearchLogicalOperators.And, "Codice", SearchComparer.Equal, "A"));
        }

        [Fact]
        public void CopyGoesThroughTheSavedXml()
        {
            var layout = GridLayout.DefaultLayout;
            layout.GroupPanel = true;
            layout.FilterAddFirst("Codice", SearchComparer.Equal, "A1");
            layout.FilterAddOthers(SearchLogicalOperators.Or, "Codice", SearchComparer.NotEqual, "A2");
            layout.FiltriAggiuntivi.AddSearch("Tipo", SearchComparer.Equal, "C");

            var copy = (GridLayout)layout.Clone();

            Assert.True(copy.GroupPanel);
            var codice = Conditions(copy, "Codice");
            Assert.Equal(new object[] { "A1", "A2" }, codice.Select(c => c.Value).ToArray());
            Assert.Equal(SearchComparer.NotEqual, codice[1].Comparer);
            Assert.Equal("Tipo", ((SearchElement)copy.FiltriAggiuntivi.Single()).PropertyName);
        }
    }
}
