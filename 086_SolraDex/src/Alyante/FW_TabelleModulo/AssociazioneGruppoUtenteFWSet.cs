namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using System.Runtime.Serialization;
    using System.ComponentModel.DataAnnotations;
    
    
    /// <summary>
    /// Typed collection of AssociazioneGruppoUtenteFW entities. It is marked as a data contract so
    /// it can be serialized with its items. The list constructor hands its argument to
    /// EntityCollection. The parent constructor ties the set to the owning entity passed in.
    /// </summary>
    [DataContractAttribute()]
    public class AssociazioneGruppoUtenteFWSet : EntityCollection<AssociazioneGruppoUtenteFW>
    {
        /// <summary>
        /// Default Set constructor.
        /// </summary>
        public AssociazioneGruppoUtenteFWSet()
        {
        }
        
        /// <summary>
        /// Constructor used by EntityPump.
        /// </summary>
        /// <param name="list">The list to set.</param>
        public AssociazioneGruppoUtenteFWSet(System.Collections.Generic.List<SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW> list) : 
                base(list)
        {
        }
        
        /// <summary>
        /// Constructor used by Parent.
        /// </summary>
        /// <param name="entity">The entity parent.</param>
        public AssociazioneGruppoUtenteFWSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base((SolraDex.AlyCE.DomainModel.IEntity)(entity))
        {
        }
    }
}
