using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity MacroAreaMG is a collection of MacroAreaMG - Macro Area di magazzino
    /// </summary>
    [DataContract()]
    public class MacroAreaMGSet : EntityCollection<MacroAreaMG>
	{
	        /// <summary>
        /// Constructs a new MacroAreaMGSet
        /// </summary>
        public MacroAreaMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of macro areas. No parent entity is given
        /// here, so the set starts without one.
        /// </summary>
        public MacroAreaMGSet(List<MacroAreaMG> list)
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
        public MacroAreaMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of MacroAreaMG. It declares no rules, so it adds no checks to
    /// macro areas.
    /// </summary>
    public class MacroAreaMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public MacroAreaMG_Validations()
        {
        }

        #endregion

    }
}
