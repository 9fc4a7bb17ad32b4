using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// Loading of the external relations of an entity read without them (the multiple inheritance
    /// that LogEventoGestionaleService loads before it follows AttivazioneEventoGestionale,
    /// EventoGestionale, UtenteFW or GruppoFW).
    /// </summary>
    internal static class EntityExtensions
    {
        /// <summary>
        /// For each relation whose navigation property is still empty, reads the related entity
        /// through its biz by the key that the entity's association properties hold, and sets it.
        /// A relation whose foreign key is not set stays empty.
        /// </summary>
        internal static void LoadExternalRelations(this BaseEntity entity, IRelationDescriptorCollection relations)
        {
            if (entity == null) throw new ArgumentNullException("entity");
            if (relations == null) return;

            var factory = new BizFactory();
            foreach (IRelationDescriptor relation in relations)
            {
                string navigation = relation.PrincipalNavigationPropertyName;
                if (string.IsNullOrEmpty(navigation) || entity.GetPropertyValue(navigation) != null)
                    continue;

                IBiz biz = factory.CreateBizFromEntityRoot(relation.DependentEntityDescriptor.EntityName);
                BaseKey key = biz.CreateKey();
                bool complete = true;
                for (int i = 0; i < relation.PrincipalAssociationProperties.Count; i++)
                {
                    object value = entity.GetPropertyValue(relation.PrincipalAssociationProperties[i].PropertyName);
                    if (value == null)
                    {
                        complete = false;
                        break;
                    }
                    key.SetPropertyValue(relation.DependentAssociationProperties[i].PropertyName, value);
                }
                if (!complete)
                    continue;

                BaseEntity related = biz.Read(key);
                if (related != null)
                    entity.SetPropertyValue(navigation, related);
            }
        }
    }
}
