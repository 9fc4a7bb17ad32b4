using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Security.Principal;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The entity AnagraficaLottoMG is a collection of AnagraficaLottoMG - Anagrafica lotto
    /// </summary>
    [DataContract()]
    public class AnagraficaLottoMGSet : EntityCollection<AnagraficaLottoMG>
	{
	        /// <summary>
        /// Constructs a new AnagraficaLottoMGSet
        /// </summary>
        public AnagraficaLottoMGSet()
        {
        }
        /// <summary>
        /// Builds the collection from an existing list of lots. No parent entity is given here, so
        /// the set starts without one.
        /// </summary>
        public AnagraficaLottoMGSet(List<AnagraficaLottoMG> list)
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
        public AnagraficaLottoMGSet(BaseEntity entity)
            : base((SolraDex.AlyCE.DomainModel.IEntity)entity)
        {
        }
	}
    
    /// <summary>
    /// Holder for validation rules of AnagraficaLottoMG. It declares no rules, so it adds no checks
    /// to lot data.
    /// </summary>
    public class AnagraficaLottoMG_Validations
    {

        #region Constructors

        /// <summary>
        /// Empty constructor with no state to set up.
        /// </summary>
        public AnagraficaLottoMG_Validations()
        {
        }

        #endregion

    }
}
