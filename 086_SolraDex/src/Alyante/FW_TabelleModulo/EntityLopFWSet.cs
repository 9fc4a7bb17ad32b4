namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using System.Runtime.Serialization;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// Typed collection of EntityLopFW entities, serializable as a data contract. The list
    /// constructor and the parent constructor pass everything to EntityCollection.
    /// </summary>
    [DataContractAttribute()]
    public class EntityLopFWSet : EntityCollection<EntityLopFW>
    {
        public EntityLopFWSet()
        {
        }
        
        /// <summary>
        /// Constructor used by EntityPump.
        /// </summary>
        /// <param name="list">The list to set.</param>
        public EntityLopFWSet(System.Collections.Generic.List<SolraDex.Alyante.FW_TabelleModulo.EntityLopFW> list) : 
                base(list)
        {
        }
        
        /// <summary>
        /// Constructor used by Parent.
        /// </summary>
        /// <param name="entity">The entity parent.</param>
        public EntityLopFWSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base((SolraDex.AlyCE.DomainModel.IEntity)(entity))
        {
        }
    }
}
