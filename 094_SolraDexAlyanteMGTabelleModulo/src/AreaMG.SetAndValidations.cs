using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity AreaMG is a collection of AreaMG - Area magazzino x modulistica
    /// </summary>
    [DataContract()]
    public class AreaMGSet : EntityCollection<AreaMG>
	{

		/// <summary>
        /// The constructor used to create an entity child entity of 
        /// this collection.
        /// </summary>
        /// <param name="entity">
        /// The parent entity of this collection.
        /// </param>
        public AreaMGSet(MacroAreaMG entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	        /// <summary>
        /// Constructs a new AreaMGSet
        /// </summary>
        public AreaMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from a list of areas. Whether AttachEntity runs for these items is
        /// decided by the base.
        /// </summary>
        public AreaMGSet(List<AreaMG> list)
            : base(list)
            {
            }
        /// <summary>
        /// Called by the base when an area joins this set. It is sealed so subclasses cannot drop
        /// the link to the macro area.
        /// </summary>
        protected sealed override void AttachEntity(SolraDex.Alyante.MG_TabelleModulo.AreaMG item)
        {
            // The "as" cast gives null when the parent is missing or is not a MacroAreaMG. A set
            // built with a generic BaseEntity parent can therefore link nothing.
            SolraDex.Alyante.MG_TabelleModulo.MacroAreaMG currentParent = ((IEntityCollection)this).ParentEntity as SolraDex.Alyante.MG_TabelleModulo.MacroAreaMG;

            // Without a macro-area parent the item is left as it is, so it keeps any
            // MacroAreaMGParent it already had.
            if (currentParent != null)
            {
                // Points the area back at the macro area that owns this set, so child and parent
                // stay in step.
                item.MacroAreaMGParent = currentParent;
            }
        }
		
		/// <summary>
        /// The constructor used to create an entity child entity of 
        /// this collection.
        /// </summary>
        /// <param name="entity">
        /// The parent entity of this collection.
        /// </param>
        public AreaMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of AreaMG. It declares no rules.
    /// </summary>
    public class AreaMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public AreaMG_Validations()
        {
        }

        #endregion

    }
}
