/*
 * Grid row backed by a BaseEntity: reads go through Metadata.GetValueFromEntity with a property
 * path, writes go straight to the entity, and GetContent hands back the entity itself.
 */
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row
{
    /// <summary>
    ///     WR180138 : Implementazione che wrappa il valore riga in una BaseEntity
    /// </summary>
    public class RowEntity : RowCommon
    {
        /// <summary>
        /// The wrapped entity; it receives every accepted edit.
        /// </summary>
        public BaseEntity Entity { get; private set; }

        //Metodo chiamato da Data
        //TRASPARENTE PER IL PROGRAMMATORE - ER
        public RowEntity(long id, BaseEntity entity, int level = 0, string fieldGrouping = "") : base(id, level, fieldGrouping)
        {
            Entity = entity;
        }

        public override object GetValueByField(string propertyPath)
        {
            return Metadata.GetValueFromEntity(Entity, propertyPath);
        }

        public override void SetDataByColumn(ICol col, object value)
        {
            // Only a field found among the entity descriptor's properties is written; for any
            // other column the value is dropped without error.
            if (Entity.CurrentEntityDescriptor.Properties.Find(col.FieldName) != null)
            {
                Entity.SetPropertyValue(col.FieldName, value);
            }
        }

        public override object GetContent()
        {
            return Entity;
        }
    }
}
