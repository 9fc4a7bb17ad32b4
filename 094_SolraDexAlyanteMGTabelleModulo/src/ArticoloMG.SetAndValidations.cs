using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity ArticoloMG is a collection of ArticoloMG - Articolo per modulistica
    /// </summary>
    [DataContract()]
    public class ArticoloMGSet : EntityCollection<ArticoloMG>
	{
	        /// <summary>
        /// Constructs a new ArticoloMGSet
        /// </summary>
        public ArticoloMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of items. No parent entity is given here, so
        /// the set starts without one.
        /// </summary>
        public ArticoloMGSet(List<ArticoloMG> list)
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
        public ArticoloMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of ArticoloMG. It declares no rules, so it adds no checks to
    /// items.
    /// </summary>
    public class ArticoloMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public ArticoloMG_Validations()
        {
        }

        #endregion

    }
}
