/*
 * Query-backed grid data whose grouping step is replaced by a tree step: SetupGrouped calls
 * SetupTree, which rebuilds DatiAttuali through GetDatiParent using the key and parent field names
 * given at construction.
 */
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public class DataTreeQuery : DataQuery
    {
        public string FieldParent { get; private set; }
        public string FieldKey { get; private set; }

        public DataTreeQuery(QueryDescriptor queryDescriptor, string fieldKey, string fieldParent) : base(queryDescriptor)
        {
            FieldKey = fieldKey;
            FieldParent = fieldParent;
        }

        public void SetupTree()
        {
            long i = 0;
            DatiAttuali = GetDatiParent(DatiAttuali, FieldKey, FieldParent, ref i);
        }

        protected override void SetupGrouped()
        {
            SetupTree();
        }

    }
}
