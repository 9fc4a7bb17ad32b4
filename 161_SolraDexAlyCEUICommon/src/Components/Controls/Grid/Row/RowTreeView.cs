/*
 * Grid row over an ITreeViewContent node: values, writes and the grouping flag are delegated to
 * the node, and child rows are created through the owning DataTreeView on first access.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row
{
    public class RowTreeView : RowCommon
    {
        private readonly ITreeViewContent _riga;
        private readonly DataTreeView _parent;
        /// <summary>
        /// Null until Children is first read.
        /// </summary>
        private IList<IRow> _children;

        /// <summary>
        ///     WR180138 : metodo chiamato da DataCommon
        /// </summary>
        internal RowTreeView(long id, DataTreeView parent, ITreeViewContent dati, int level)
            : base(id, level, "")
        {
            _parent = parent;
            _riga = dati;
        }

        public override object GetValueByField(string fieldName)
        {
            return _riga.GetPropertyValue(fieldName);
        }

        public override bool IsGrouping()
        {
            return _riga.IsGrouping();
        }

        public override string GetGroupText(ICol col)
        {
            throw new NotImplementedException();
        }

        public override IList<IRow> Children
        {
            // Children are built once, one level deeper than this row, and cached, so each child
            // is registered in the parent's Rowids only on the first read; e.g. a level-0 row
            // yields level-1 children.
            get { return _children ?? (_children = _parent.CreateRows(_riga.Children, Level + 1)); }
            set { throw new NotImplementedException(); }
        }

        public override void SetDataByColumn(ICol col, object value)
        {
            _riga.SetPropertyValue(col.FieldName, value);
        }

        public override object GetContent()
        {
            return _riga;
        }
    }
}
