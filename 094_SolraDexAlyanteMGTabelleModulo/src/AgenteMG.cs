using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity AgenteMG is a collection of AgenteMG - Agente per modulistica
    /// </summary>
    [DataContract()]
    public class AgenteMGSet : EntityCollection<AgenteMG>
	{
	        /// <summary>
        /// Constructs a new AgenteMGSet
        /// </summary>
        public AgenteMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of agents. No parent entity is given here,
        /// so the set starts without one.
        /// </summary>
        public AgenteMGSet(List<AgenteMG> list)
            : base(list)
            {
            }
		
		/// <summary>
        /// The constructor used to create an entity child entity of 
        /// this collection.
        /// </summary>
        /// <param name="entity">
        /// The parent entity of this collection.
        /// </param>
        public AgenteMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of AgenteMG. It declares no rules, so nothing is checked here.
    /// </summary>
    public class AgenteMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public AgenteMG_Validations()
        {
        }

        #endregion

    }
}
