namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using System.Runtime.Serialization;
    using System.ComponentModel.DataAnnotations;
    
    
    /// <summary>
    /// Typed collection of UtenteFW entities, serializable as a data contract. Its constructors
    /// build it empty, from an existing list, or tied to a parent entity, and all the work is
    /// passed to EntityCollection.
    /// </summary>
    [DataContractAttribute()]
    public class UtenteFWSet : EntityCollection<UtenteFW>
    {
        /// <summary>
        /// Default Set constructor.
        /// </summary>
        public UtenteFWSet()
        {
        }
        
        /// <summary>
        /// Constructor used by EntityPump.
        /// </summary>
        /// <param name="list">The list to set.</param>
        public UtenteFWSet(System.Collections.Generic.List<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> list) : 
                base(list)
        {
        }
        
        /// <summary>
        /// Constructor used by Parent.
        /// </summary>
        /// <param name="entity">The entity parent.</param>
        public UtenteFWSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base((SolraDex.AlyCE.DomainModel.IEntity)(entity))
        {
        }
    }
}
