using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
    /// Class PolyedroWSFWSet.<br />
    /// Summary description for PolyedroWSFW Collection.
    /// </summary>
    [DataContract]
    public class PolyedroWSFWSet : EntityCollection<PolyedroWSFW>
    {
        /// <summary>
        /// Constructor for PolyedroWSFWSet Class
        /// </summary>
        public PolyedroWSFWSet(): base()
        {
        }
        
        /// <summary>
        /// Constructor for PolyedroWSFWSet Class
        /// </summary>
        /// <param name="list">list to assign</param>
        public PolyedroWSFWSet(List<PolyedroWSFW> list) : base(list)
        {
        }
        
        /// <summary>
        /// Constructor for PolyedroWSFWSet Class
        /// </summary>        
        /// <param name="entity"> the entity to assign </param>
        public PolyedroWSFWSet(BaseEntity entity) : base(entity)
        {
        }
    }
}
