/*
 * Entity-collection grid data that, on every PrepareData, runs the base filter, init, tree, sort
 * and end steps in that fixed order, rebuilding _datiAttuali from the key and parent field names
 * given at construction.
 */
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data
{
    public class DataTreeEntity : DataEntity
    {
        public string FieldParent { get; private set; }
        public string FieldKey { get; private set; }

        //WR181153
        public DataTreeEntity(IEntityCollection collectionInizialeEntity, string fieldKey, string fieldParent)
            : base(collectionInizialeEntity)
        {
            FieldParent = fieldParent;
            FieldKey = fieldKey;
        }

        public override void PrepareData(bool dataChanged)
        {
            // Without a Grid, no setup step runs.
            if (Grid == null)
            {
                throw new System.ArgumentNullException(@"griglia non settata");
            }

            SetupFiltri();

            SetupInit();
            SetupTree();

            SetupSort();

            SetupEnd();
        }

        public void SetupTree()
        {
            // The counter starts at zero on each call and is passed by reference to GetDatiParent.
            long i = 0;
            _datiAttuali = GetDatiParent(_datiAttuali, FieldKey, FieldParent, ref i);
        }
    }
}
