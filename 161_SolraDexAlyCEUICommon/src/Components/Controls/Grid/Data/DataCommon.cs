/*
 * Holds the rows of a TMSGrid and provides the operations shared by its data sources: footer
 * totals, prefix search, parent lookup, sorting, grouping and tree building. Subclasses supply the
 * rows through GetAllRows, GetDatiAttuali, Count and GetPage, and build them in PrepareData. The
 * helpers here then fill Rowids, the id-to-row index that FindParentRow, GetRowById,
 * FindRowByContent and the grouped case of GetFirstsVisibleRows read. A grid must be attached
 * through IData.SetGrid first, because several members throw ArgumentNullException without one.
 * Grouped rows form a tree through Children, and Level counts depth from 0.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public abstract class DataCommon : IData, ICloneable
    {
        protected TMSGrid Grid { get; private set; }
        /// <summary>
        /// Maps row id to row. SetupEnd, GetDatiParent and GetDatiGroupedByRows fill it, and ids
        /// must be unique because Dictionary.Add throws on a duplicate key.
        /// </summary>
        protected IDictionary<long, IRow> Rowids = new Dictionary<long, IRow>();

        public TMSGrid.DataLoad GridDataLoad { get; set; }

        // NOTA: Per le defaultsummary il RowsVisibleCount deve essere NON preso da PageCountItem (30)
        //       ma da IData.Count()
        public object GetColumnFooter(BaseColumn col)
        {
            // Footer values come from each row's display text parsed as decimal, so a cell that
            // does not parse counts as null.
            switch (col.Footer)
            {
                case GridFooterCalc.None:
                    return 0;
                case GridFooterCalc.Sum:
                    // Sum over decimal? skips nulls, so unparseable cells add nothing, and no rows
                    // gives 0.
                    return GetAllRows().Sum(r => GetNumeric(col, r));

                case GridFooterCalc.Count:
                    return Count();

                case GridFooterCalc.Max:
                    // Max and Min over decimal? ignore nulls and return null when no value parses,
                    // including when there are no rows.
                    return GetAllRows().Max(r => GetNumeric(col, r));

                case GridFooterCalc.Min:
                    return GetAllRows().Min(r => GetNumeric(col, r));

                case GridFooterCalc.Avg:
                    // Unlike Sum, an unparseable cell enters the average as 0. Cells "4", "x" and
                    // "8" give (4 + 0 + 8) / 3 = 4.
                    return GetAllRows().Average(r =>
                    {
                        var num = GetNumeric(col, r);
                        return !num.HasValue ? 0 : num.GetValueOrDefault();
                    });

                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        /// <summary>
        /// Climbs the group tree from row to its ancestor at the given level. Each step scans every
        /// grouping row in Rowids for the one whose Children contain the current row.
        /// </summary>
        public IRow FindParentRow(IRow row, int level)
        {
            if (Grid == null) { throw new ArgumentNullException("Griglia non settata"); }

            if (!Grid.IsGrouped())
            {
                return null;
            }

            // A row at or above the requested level has no ancestor there.
            if (row.Level <= level)
            {
                return null;
            }

            var rows = Rowids.Values.Where(p => p.IsGrouping());

            // The match uses row.Equals, so it relies on IRow equality.
            var parent = rows.FirstOrDefault(p => p.Children.Any(row.Equals));

            // Example: a leaf at level 2 asked for level 0 finds its level-1 group, then that
            // group's level-0 parent, and stops. If a parent is missing along the way, the result
            // is null.
            while (parent != null && parent.Level > level)
            {
                var child = parent;
                parent = rows.FirstOrDefault(p => p.Children.Any(child.Equals));
            }

            return parent;
        }

        /// <summary>
        /// Indica se i filtri sui valori vengono aggiornati dopo che l'utente inserisce
        /// un carattere da tastiera, si basa solo sui dati che sono stati già scaricati dall'utente
        /// </summary>
        public virtual bool AutoSearchEnabled { get { return true; } }

        public virtual bool HasFilterInternal { get { return this is DataQuery; } }

        /// <summary>
        /// Returns the match that remains after skipping position earlier matches. A match is a row
        /// whose display value in column starts with text, ignoring case. Top rows are searched
        /// before the contents of groups.
        /// </summary>
        public IRow FindRowStartWith(BaseColumn column, string text, int position)
        {
            var currentPosition = position;
            return FindRowStartWithRecorsive(GetAllRows(), column, text, ref currentPosition);
        }

        protected IRow FindRowStartWithRecorsive(IEnumerable<IRow> righe, BaseColumn column, string text, ref int position)
        {
            IRow result = FindRowStartWithExpression(righe, column, text, position);
            if (result != null) { return result; }

            // Matches at this level use up part of the skip count before the search moves into the
            // children. Example: position 3 with 2 matches here leaves 1 to skip in the groups
            // below.
            position -= CountRowStartWithExpression(righe, column, text);

            // Only grouping rows are entered, in order. The ref position carries the remaining
            // skip count from one group to the next.
            foreach (var row in righe.Where(r => r.IsGrouping()).ToList())
            {
                var subRow = row.Children;
                result = FindRowStartWithRecorsive(subRow, column, text, ref position);
                if (result != null) { return result; }
            }
            return null;
        }

        protected IRow FindRowStartWithExpression(IEnumerable<IRow> righe, BaseColumn column, string text, int position)
        {
            return righe
                .Where(r => r.GetDisplayValue(column).StartsWith(text, StringComparison.InvariantCultureIgnoreCase))
                .Skip(position)
                .FirstOrDefault();
        }

        protected int CountRowStartWithExpression(IEnumerable<IRow> righe, BaseColumn column, string text)
        {
            return righe
                .Count(r => r.GetDisplayValue(column).StartsWith(text, StringComparison.InvariantCultureIgnoreCase));
        }

        /// <summary>
        /// Returns null, not 0, when the display text is not a decimal under the current culture.
        /// </summary>
        private static decimal? GetNumeric(BaseColumn col, IRow r)
        {
            decimal tmp;
            return decimal.TryParse(r.GetDisplayValue(col), out tmp) ? tmp : default(decimal?);
        }

        #region IData Members

        void IData.SetGrid(TMSGrid grid)
        {
            Grid = grid;
        }

        void IData.UnsetGrid()
        {
            // UnsetData runs before Grid is cleared, so overrides can still reach the grid.
            UnsetData();
            Grid = null;
        }

        /// <summary>
        /// Hook for subclasses to release their data when the grid is detached. It does nothing
        /// here.
        /// </summary>
        protected virtual void UnsetData()
        {

        }

        /// <summary>
        /// Dati alberati, che tengono conto di raggruppamenti e righe di testo
        /// </summary>
        public IEnumerable<IRow> GetDatiTree()
        {
            // When grouped, the group tree is flattened depth-first, each group row followed by
            // its descendants, which gives display order. Otherwise the flat row set is returned.
            if (Grid.IsGrouped())
            {
                IList<IRow> rows = new List<IRow>();
                foreach (var row in GetDatiAttuali())
                {
                    foreach (var child in getRowsChildren(row)) { rows.Add(child); }
                }
                return rows;
            }
            return GetAllRows();
        }

        private IEnumerable<IRow> getRowsChildren(IRow row)
        {
            // The parent is yielded before its children, so the order is pre-order.
            yield return row;

            if (row.IsGrouping())
            {
                foreach (var child in row.Children)
                {
                    foreach (var item in getRowsChildren(child))
                    {
                        yield return item;
                    }
                }
            }
        }

        public void SetEdited(IRow row, ICol col, object value)
        {
            // The value is written to the row even with no grid or an inactive grid. Only the
            // change notification is skipped.
            row.SetDataByColumn(col, value);

            if (Grid == null || !Grid.IsActive) { return; }

            Grid.SetDataChange(row, col);
        }
        public void SetEdited(IRow row, string colName, object value)
        {
            if (Grid == null) { throw new ArgumentNullException("Griglia non settata"); }

            var col = Grid.Columns.GetColumnByFieldName(colName);
            // An unknown field name leaves the row unchanged and raises no error.
            if (col != null)
            {
                SetEdited(row, col, value);
            }
        }

        public IList<IRow> GetFirstsVisibleRows()
        {
            if (Grid == null) { throw new ArgumentNullException("Griglia non settata"); }

            if (Grid.IsGrouped())
            {
                // Grouping rows of any level are taken in id order, and ids follow build order. At
                // most PageCountItem of them are returned.
                return Rowids.Where(r => r.Value.IsGrouping())
                             .OrderBy(r => r.Key)
                             .Take(PageCountItem)
                             .Select(item => item.Value).ToList();
            }
            return GetPage(1);
        }

        public IList<IRow> GetRows(IEnumerable<long> idRows)
        {
            IList<IRow> rows = new List<IRow>();
            foreach (var idRow in idRows)
            {
                // Ids without a row are skipped, so the result can be shorter than the input.
                var r = GetRowById(idRow);
                if (r != null)
                {
                    rows.Add(r);
                }
            }
            return rows;
        }

        public abstract IEnumerable<IRow> GetAllRows();
        public abstract IEnumerable<IRow> GetDatiAttuali();

        public abstract void PrepareData(bool dataChanged);
        public abstract void SetAutoLayout(GridLayout gridLayout, TMSGrid grid);
        public abstract IDictionary<string, string> GetListValuesByColumn(BaseColumn col);
        public abstract bool HasFieldAndVisible(string fieldName);
        public abstract string GetFieldDescription(string fieldName);

        /// <summary>
        /// Uses 30 rows per page while no grid is attached.
        /// </summary>
        public int PageCountItem { get { return Grid != null ? Grid.RowsVisibleCountForPage : 30; } }

        public virtual IRow GetRowById(long id)
        {
            return Rowids.ContainsKey(id) ? Rowids[id] : null;
        }

        #endregion

        /// <summary>
        /// Builds one ordering from Grid.SortOrdering. The first column sets the primary key, each
        /// later column adds a ThenBy, and each column's Sort sets the direction. Example: [A desc,
        /// B asc] sorts by A descending and breaks ties by B ascending.
        /// </summary>
        protected IList<IRow> SetupSortInternal(IList<IRow> datiPassati)
        {
            if (Grid == null) { throw new ArgumentNullException("Griglia non settata"); }

            if (Grid.SortOrdering.Any())
            {
                IOrderedEnumerable<IRow> ordered = null;
                for (var i = 0; i < Grid.SortOrdering.Count; i++)
                {
                    var id = Grid.SortOrdering[i];
                    var colonna = Grid.Columns.GetColumnById(id);
                    if (i == 0)
                    {
                        if (colonna.Sort == TMSGrid.Sort.Asc)
                        {
                            ordered = datiPassati.OrderBy(x => x.GetValueByColumn(colonna));
                        }
                        else
                        {
                            ordered = datiPassati.OrderByDescending(x =>
                                                                           {
                                                                               return x.GetValueByColumn(colonna);
                                                                           });
                        }
                    }
                    else
                    {
                        if (colonna.Sort == TMSGrid.Sort.Asc)
                        {
                            ordered = ordered.ThenBy(x => x.GetValueByColumn(colonna));
                        }
                        else
                        {
                            ordered = ordered.ThenByDescending(x => x.GetValueByColumn(colonna));
                        }
                    }
                }

                // When grouped, each grouping row gets its Children replaced by a list sorted
                // recursively with the same keys.
                if (Grid.IsGrouped())
                {
                    foreach (var riga in ordered)
                    {
                        if (riga.IsGrouping())
                        {
                            riga.Children = SetupSortInternal(riga.Children);
                        }
                    }
                }

                return ordered.ToList();
            }

            // With no sort columns, the input list is returned as it is.
            return datiPassati;
        }

        public IRow FindRowByContent(object findContent)
        {
            // Linear scan of Rowids. object.Equals compares with the content's own equality and
            // treats two nulls as equal.
            return Rowids.Values.FirstOrDefault(r => object.Equals(r.GetContent(), findContent));
        }

        public abstract long Count();

        public abstract IList<IRow> GetPage(int page);

        public object Clone()
        {
            // Shallow copy, so the clone shares the Rowids dictionary and the Grid with this
            // instance.
            return MemberwiseClone();
        }

        public bool IsEmpty()
        {
            return Count() == 0;
        }

        public int GetMaxStringLength(BaseColumn col)
        {
            // Longest display text among all rows. Max over int throws when there are no rows.
            return GetAllRows().Max(r => r.GetDisplayValue(col).Length);
        }

        // Punto di passaggio post elaborazioni
        protected void SetupEnd()
        {
            if (Grid == null) { throw new ArgumentNullException("Griglia non settata"); }

            // Rowids is replaced rather than cleared, so rows indexed by an earlier build drop
            // out.
            Rowids = new Dictionary<long, IRow>();
            if (Grid.IsGrouped())
            {
                // Grouped data keeps the ids given during grouping, and every node of the tree is
                // indexed.
                foreach (var riga in GetDatiAttuali())
                {
                    Rowids.Add(riga.Id, riga);
                    if (riga.IsGrouping())
                    {
                        SetupEndRecursive(riga.Children);
                    }
                }
            }
            else
            {
                // Flat data is renumbered 1, 2, 3 and so on in current order, so ids follow the
                // sort. Every row is set to level 0.
                long id = 1;
                foreach (var data in GetDatiAttuali())
                {
                    var row = (data as IRowSet);

                    (data as IRowSet).SetId(id);

                    id++;
                    row.SetLevel(0);
                    Rowids.Add(data.Id, data);
                }
            }
        }

        /// <summary>
        /// Indexes every descendant depth-first, using the ids already set on the rows.
        /// </summary>
        private void SetupEndRecursive(IEnumerable<IRow> dati)
        {
            foreach (var riga in dati)
            {
                Rowids.Add(riga.Id, riga);
                if (riga.IsGrouping())
                {
                    SetupEndRecursive(riga.Children);
                }
            }
        }

        /// <summary>
        /// Builds a parent/child tree from flat rows linked by the fieldKey and fieldParent values.
        /// Roots are rows whose parent value matches no key in the data. idRiga is a running
        /// counter, raised before each new row, so ids continue from the caller's value.
        /// </summary>
        protected IList<IRow> GetDatiParent(IEnumerable<IRow> dati, string fieldKey, string fieldParent, ref long idRiga)
        {
            IList<IRow> result = new List<IRow>();

            // Rowids is emptied here and refilled with the new rows only.
            Rowids.Clear();

            var ids = dati.Select(r => r.GetValueByField(fieldKey)).Distinct();
            var dataToSearch = dati.Where(r => !ids.Contains(r.GetValueByField(fieldParent)));
            var dataToFilterList = dati.Where(r => ids.Contains(r.GetValueByField(fieldParent)));
            foreach (var data in dataToSearch)
            {
                idRiga++;
                var riga = CreateRow(idRiga, data.GetContent(), 0);
                result.Add(riga);
                Rowids.Add(riga.Id, riga);
                var myId = data.GetValueByField(fieldKey);
                // dataToFilterList is passed by ref, so each level narrows it by removing the
                // children already placed.
                riga.Children = GetDatiTree(ref dataToFilterList, fieldKey, fieldParent, myId, ref idRiga, 1);
            }

            return result;
        }
        protected abstract IRow CreateRow(long id, object content, int level, string fieldGrouping = "");

        /// <summary>
        /// Creates a row at the given level for each item whose parent value equals valueKey, then
        /// recurses for that item at level + 1. Ids are given depth-first. Example: root A with id
        /// 1 and children B and C: B gets 2, B's children come next, then C.
        /// </summary>
        private IList<IRow> GetDatiTree(ref IEnumerable<IRow> dati, string fieldKey, string fieldParent, object valueKey,
                                             ref long idRiga, int level)
        {
            IList<IRow> result = new List<IRow>();
            var datiFilter = dati.Where(r => Equals(r.GetValueByField(fieldParent), valueKey));
            if (datiFilter.Any())
            {
                // Reassigning dati through ref shrinks the candidates for deeper calls and later
                // siblings. datiFilter keeps the earlier source it was built on.
                dati = dati.Where(r => !Equals(r.GetValueByField(fieldParent), valueKey));
                foreach (var data in datiFilter)
                {
                    idRiga++;
                    var riga = CreateRow(idRiga, data.GetContent(), level);
                    result.Add(riga);
                    Rowids.Add(riga.Id, riga);
                    var myId = data.GetValueByField(fieldKey);
                    riga.Children = GetDatiTree(ref dati, fieldKey, fieldParent, myId, ref idRiga, level + 1);
                }
            }
            return result;
        }

        /// <summary>
        /// Groups rows by the column at Grid.Group[indiceColonna + 1]. Each distinct value gets a
        /// header row whose level is that group index. The method recurses until the last grouping
        /// column, where the original rows become the leaves. Passing -1 selects the first grouping
        /// column.
        /// </summary>
        protected IList<IRow> GetDatiGroupedByRows(IEnumerable<IRow> dati, int indiceColonna, ref long idRiga)
        {
            indiceColonna++;

            IList<IRow> result = new List<IRow>();
            var colonnaRif = Grid.Group[indiceColonna];
            var colonnaGrouped = Grid.Columns.GetColumnById(colonnaRif);
            var datiGrouped = dati.GroupBy(riga => riga.GetValueByColumn(colonnaGrouped)).
                Select(risultato => new { raggruppo = risultato.Key, figli = risultato });
            foreach (var risultatiGrouped in datiGrouped)
            {
                idRiga++;
                // The header takes its content from the first row of its group.
                var riga = CreateRow(idRiga, risultatiGrouped.figli.First().GetContent(), indiceColonna, colonnaGrouped.FieldName);
                Rowids.Add(riga.Id, riga);
                result.Add(riga);
                // Example: with two grouping columns, index 0 recurses, and index 1 places the
                // leaves at level 2.
                if (Grid.Group.Count - 1 > indiceColonna)
                {
                    riga.Children = GetDatiGroupedByRows(risultatiGrouped.figli, indiceColonna, ref idRiga);
                }
                else
                {
                    IList<IRow> list = new List<IRow>();
                    foreach (var data in risultatiGrouped.figli)
                    {
                        // Leaf rows are renumbered in place and indexed, so the same row objects
                        // become children. The cast requires them to implement IRowSet.
                        idRiga++;
                        (data as IRowSet).SetId(idRiga);
                        (data as IRowSet).SetLevel(indiceColonna + 1);
                        list.Add(data);
                        Rowids.Add(data.Id, data);
                    }
                    riga.Children = list;
                }
            }
            return result;
        }
    }
}
