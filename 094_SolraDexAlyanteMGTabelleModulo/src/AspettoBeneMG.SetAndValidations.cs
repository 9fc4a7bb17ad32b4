using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity AspettoBeneMG is a collection of AspettoBeneMG - Aspetto beni x modulistica
    /// </summary>
    [DataContract()]
    public class AspettoBeneMGSet : EntityCollection<AspettoBeneMG>
	{
	        /// <summary>
        /// Constructs a new AspettoBeneMGSet
        /// </summary>
        public AspettoBeneMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of goods appearances. No parent entity is
        /// given here, so the set starts without one.
        /// </summary>
        public AspettoBeneMGSet(List<AspettoBeneMG> list)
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
        public AspettoBeneMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of AspettoBeneMG. It declares no rules, so nothing is checked.
    /// </summary>
    public class AspettoBeneMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public AspettoBeneMG_Validations()
        {
        }

        #endregion

    }
}
