/*
 * Holds tree grid rows built from ITreeViewContent items: the constructor registers the root items
 * as level-0 rows, and each RowTreeView later asks CreateRows for its own children at the next
 * level when they are first read. Every created row is stored in Rowids under an id from
 * GenerateId, so Rowids grows as nodes are expanded and GetDatiAttuali picks the roots back out by
 * level.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data.Filtering;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public class DataTreeView : DataCommon
    {
        //WR181153
        public DataTreeView(IList<ITreeViewContent> rows)
        {
            CreateRows(rows, 0);
        }

        public override IList<IRow> GetPage(int page)
        {
            throw new NotImplementedException();
        }
        
        public override long Count()
        {
            // Counts every registered row at any level, not only the roots.
            return Rowids.Count();
        }

        public override void PrepareData(bool dataChanged)
        {
        }

        public override void SetAutoLayout(GridLayout gridLayout, TMSGrid grid)
        {
            throw new NotImplementedException();
        }

        public override IDictionary<string, string> GetListValuesByColumn(BaseColumn col)
        {
            throw new NotImplementedException();
        }

        public override bool HasFieldAndVisible(string fieldName)
        {
            throw new NotImplementedException();
        }

        public override string GetFieldDescription(string fieldName)
        {
            throw new NotImplementedException();
        }

        public override IEnumerable<IRow> GetAllRows()
        {
            // Returns only rows created so far; children not yet read through RowTreeView.Children
            // are not included.
            return Rowids.Values;
        }

        public override IEnumerable<IRow> GetDatiAttuali()
        {
            //currentData è già formato da root
            //sfrutto il fatto che i rootNode hanno livello 0
            return Rowids.Values.Where(r => r.Level == 0);
        }

        protected override IRow CreateRow(long id, object content, int level, string fieldGrouping = "")
        {
            // Any other content type, including null, raises ArgumentException; fieldGrouping is
            // ignored.
            if (!(content is ITreeViewContent))
            {
                throw new ArgumentException("il contenuto deve implementare l'interfaccia ITreeViewContent");
            }
            return new RowTreeView(id, this, (ITreeViewContent)content, level);
        }

        /// <summary>
        /// Genero id univoco 
        /// </summary>
        /// <returns></returns>
        private long GenerateId()
        {
            // Ids follow the row count: two roots get 1 and 2, and three children created later
            // get 3, 4 and 5; they stay distinct as long as no row is removed from Rowids.
            return Rowids.Count + 1;
        }

        /// <summary>
        /// Creo le righe dal children item
        /// </summary>
        /// <param name="children"></param>
        /// <param name="level"></param>
        /// <returns></returns>
        public IList<IRow> CreateRows(IList<ITreeViewContent> children, int level)
        {
            IList<IRow> childrenRows = new List<IRow>();
            foreach (var child in children)
            {
                var r = CreateRow(GenerateId(), child, level);
                Rowids[r.Id] = r;
                childrenRows.Add(r);
            }

            return childrenRows;
        }

        public override bool AutoSearchEnabled
        {
            get
            {
                // Auto search is turned off only for dynamic data loading.
                if (GridDataLoad == TMSGrid.DataLoad.Dynamic)
                {
                    return false;
                }
                return true;
            }
        }
    }
}
