/*
 * Supplies grid rows from a sequence of IDictionary records, one RowGeneric per record, with the
 * dictionary keys as fields. PrepareData rebuilds everything in a fixed order: filter check,
 * wrapping as level-0 rows, regrouping when the grid has grouping columns, sorting, and finally
 * SetupEnd to renumber and index the rows in Rowids. Paging and GetDatiAttuali read the built
 * list, and GetAllRows reads the index, so neither holds rows before PrepareData runs. Automatic
 * layout derives columns from the keys of the first row.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public class DataGeneric : DataCommon
    {
        /// <summary>
        /// The source records, as given. Every PrepareData rebuilds the rows from them, and Count
        /// reports how many there are, whatever grouping adds.
        /// </summary>
        private readonly IEnumerable<IDictionary> _data;
        /// <summary>
        /// Top-level rows from the last build: flat rows, or group headers when grouped.
        /// </summary>
        private IEnumerable<IRow> _datiAttuali;

        public DataGeneric(IEnumerable<IDictionary> data)
        {
            _data = data;
        }

        public override long Count()
        {
            return _data.Count();
        }

        public override IList<IRow> GetPage(int page)
        {
            IEnumerable<IRow> result;
            // Pages are 1-based. Page 2 with 30 per page skips 30 rows and takes the next 30. Page
            // 0 or below returns every top-level row.
            if (page > 0)
            {
                result = _datiAttuali.Skip(PageCountItem * (page - 1)).Take(PageCountItem);
            }
            else
            {
                result = _datiAttuali;
            }
            return result.ToList();
        }

        public override void SetAutoLayout(GridLayout gridLayout, TMSGrid grid)
        {
            var colonne = gridLayout.Cols;
            // Only fields not already in the layout are added, and each goes to the default band.
            foreach (var colonna in GetColumns())
            {
                var currCol = colonne.GetColumnByFieldName(colonna.FieldName.ToString());
                if (currCol == null)
                {
                    colonne.Add(colonna);
                    if (grid.BandsMapping == TMSGrid.BandsAutoMapping.MultiBand)
                    {
                        throw new NotSupportedException("Impossibile assegnare bande multiple su dati generici");
                    }
                    else
                    {
                        colonna.Band = gridLayout.Bands.GetDefaultBand();
                    }
                }
            }
        }

        public override IDictionary<string, string> GetListValuesByColumn(BaseColumn col)
        {
            // Lookup columns return their fixed value list. Other columns collect the distinct
            // values present in the rows.
            if (col.ColType == TMSGrid.ColumnType.Lookup)
            {
                return col.Values;
            }

            var result = new Dictionary<string, string>();
            foreach (var riga in GetAllRows())
            {
                var key = riga.GetValueByColumn(col);
                // A null value maps to the empty-string key. The first row seen for each key
                // supplies the display text.
                var stringKey = key == null ? "" : key.ToString();
                if (!result.ContainsKey(stringKey))
                {
                    result.Add(stringKey, riga.GetDisplayValue(col));
                }
            }
            return result;
        }

        public override bool HasFieldAndVisible(string fieldName)
        {
            return true;
        }

        public override string GetFieldDescription(string fieldName)
        {
            throw new NotImplementedException();
        }

        protected override IRow CreateRow(long id, object content, int level, string fieldGrouping = "")
        {
            var data = content as IDictionary;

            if (data == null) { throw new ArgumentException("la riga generica può avere solo contenuto IDictionary"); }

            return new RowGeneric(id, data, level, fieldGrouping);
        }

        /// <summary>
        /// Wraps each record with ids 1 to n in source order, all at level 0.
        /// </summary>
        private void SetupInit()
        {
            long idRiga = 0;
            var righe = new List<RowGeneric>();
            foreach (var data in _data)
            {
                idRiga++;
                var riga = new RowGeneric(idRiga, data, 0, "");
                righe.Add(riga);
            }
            _datiAttuali = righe;
        }

        public override IEnumerable<IRow> GetAllRows()
        {
            // Reads the Rowids index, so it reflects the last SetupEnd and is empty before
            // PrepareData.
            return Rowids.Values.Where(r => !r.IsGrouping());
        }

        public override IEnumerable<IRow> GetDatiAttuali()
        {
            return _datiAttuali;
        }

        private IEnumerable<string> GetColumnsName()
        {
            var result = new List<string>();

            // Builds the data on first use so that column names can be read from it. PrepareData
            // throws if no grid is attached.
            if (_datiAttuali == null) { PrepareData(false); }

            if (_datiAttuali != null)
            {
                // FirstOrDefault returns null when the data is empty.
                var primaRiga = _datiAttuali.FirstOrDefault();
                // Columns come only from the first row's keys, and empty data yields none.
                if (primaRiga != null)
                {
                    var riga = (primaRiga as RowGeneric);
                    if (riga != null)
                    {
                        var dizionario = riga.GetCells();
                        foreach (var chiave in dizionario.Keys)
                        {
                            result.Add(chiave.ToString());
                        }
                    }
                }
            }

            return result;
        }

        private IList<BaseColumn> GetColumns()
        {
            var fieldNames = GetColumnsName();
            var pds = Metadata.GetPropertyDescriptorsByFieldsName(fieldNames);
            IList<BaseColumn> columns = new List<BaseColumn>();
            foreach (var propertyDescriptor in pds.Values)
            {
                columns.Add(new DomainColum(propertyDescriptor));
            }
            return columns;
        }

        private void SetupGrouped()
        {
            if (Grid != null && Grid.IsGrouped())
            {
                long idRiga = 0;
                // Grouping starts again from the raw records and replaces the rows from SetupInit.
                // Passing -1 makes the first call use Grid.Group[0].
                _datiAttuali = GetDatiGrouped(Grid, _data, -1, ref idRiga).ToList();
            }
        }

        private IList<IRow> GetDatiGrouped(TMSGrid grid, IEnumerable<IDictionary> dati, int indiceColonna, ref long idRiga)
        {
            indiceColonna++;

            var result = new List<IRow>();
            var colonnaRif = grid.Group[indiceColonna];
            var colonnaGrouped = grid.Columns.GetColumnById(colonnaRif);
            // Records are grouped by their dictionary value under the column's field name. The
            // first record of each group becomes the header's content.
            var datiGrouped = dati.GroupBy(riga => riga[colonnaGrouped.FieldName]).
                Select(risultato => new { raggruppo = risultato.Key, figli = risultato });
            foreach (var risultatiGrouped in datiGrouped)
            {
                idRiga++;
                var nuovaRiga = CreateRow(idRiga, risultatiGrouped.figli.First(), indiceColonna, colonnaGrouped.FieldName.ToString());
                result.Add(nuovaRiga);
                if (grid.Group.Count - 1 > indiceColonna)
                {
                    nuovaRiga.Children = new List<IRow>(GetDatiGrouped(grid, risultatiGrouped.figli, indiceColonna, ref idRiga));
                }
                else
                {
                    var list = new List<IRow>();
                    foreach (IDictionary data in risultatiGrouped.figli)
                    {
                        idRiga++;
                        // Leaves are new rows one level below the last group, with ids right after
                        // their header's.
                        var riga = CreateRow(idRiga, data, indiceColonna + 1);
                        list.Add(riga);
                    }
                    nuovaRiga.Children = new List<IRow>(list);
                }
            }
            return result;
        }

        private void SetupSort()
        {
            if (Grid != null && Grid.SortOrdering.Any())
            {
                _datiAttuali = SetupSortInternal(_datiAttuali.ToList());
            }
        }

        private void SetupFiltri()
        {
            if (Grid != null && Grid.Struttura.HasFilter())
            {
                throw new NotImplementedException("Filtri da implementare");
            }
        }

        public override void PrepareData(bool dataChanged)
        {
            if (Grid == null) { throw new ArgumentNullException("griglia non settata"); }

            SetupFiltri();
            // Order matters. Grouping replaces the flat rows, sorting must see the final top-level
            // list, and SetupEnd must run last to give flat ids in sorted order and rebuild
            // Rowids.
            SetupInit();
            SetupGrouped();
            SetupSort();
            SetupEnd();
        }
    }
}
