/*
 * Holds ConfigContoAnaliticoCI entities in a data-contract collection. When an item is attached,
 * it is linked to the owning GruppoContoAnaliticoCI, but only if the collection's parent is of
 * that type.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.CO_TabelleModulo;	
	
	
    #region DataContract
    [DataContract]
    #endregion
    public class ConfigContoAnaliticoCISet : EntityCollection<ConfigContoAnaliticoCI>
    {
        public ConfigContoAnaliticoCISet() : base() { }
        public ConfigContoAnaliticoCISet(List<ConfigContoAnaliticoCI> list) : base(list) { }
        public ConfigContoAnaliticoCISet(GruppoContoAnaliticoCI entity) : base(entity) { }
        public ConfigContoAnaliticoCISet(BaseEntity entity) : base(entity) { }

        /// <summary>
        /// Sealed, so derived sets cannot replace this linking. If ParentEntity is null or some
        /// other entity type, the as-cast gives null and the item's Parent is left unchanged.
        /// </summary>
        protected sealed override void AttachEntity(ConfigContoAnaliticoCI item)
        {
            GruppoContoAnaliticoCI root = ((IEntityCollection)this).ParentEntity as GruppoContoAnaliticoCI;
            if (root != null)
            {
                item.Parent = root;
            }
        }
    }
}
