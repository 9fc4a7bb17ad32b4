using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity AgentiMultipliMG is a collection of AgentiMultipliMG - gestione agenti multipli per modulistica
    /// </summary>
    [DataContract()]
    public class AgentiMultipliMGSet : EntityCollection<AgentiMultipliMG>
	{
	        /// <summary>
        /// Constructs a new AgentiMultipliMGSet
        /// </summary>
        public AgentiMultipliMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of agents. What the base does with the list,
        /// such as copying it or linking items to a parent, is decided by EntityCollection and not
        /// by this class.
        /// </summary>
        public AgentiMultipliMGSet(List<AgentiMultipliMG> list)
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
        public AgentiMultipliMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of AgentiMultipliMG. It declares no rules, so it adds no checks
    /// beyond those of the entity itself.
    /// </summary>
    public class AgentiMultipliMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public AgentiMultipliMG_Validations()
        {
        }

        #endregion

    }
}
