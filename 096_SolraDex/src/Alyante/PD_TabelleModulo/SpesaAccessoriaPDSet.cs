/*
 * Declares a serializable collection of SpesaAccessoriaPD entities whose constructors add nothing
 * and hand their argument to the EntityCollection base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region SpesaAccessoriaPDSet

    [DataContract]
    public class SpesaAccessoriaPDSet : EntityCollection<SpesaAccessoriaPD>
    {
        #region Constructors

		public SpesaAccessoriaPDSet() {
		}

        public SpesaAccessoriaPDSet(List<SpesaAccessoriaPD> list)
            : base(list)
        {
		}

        /// <summary>
        /// The as cast turns an entity that is not an IEntity into null before the base sees it.
        /// </summary>
        public SpesaAccessoriaPDSet(BaseEntity entity) : base(entity as IEntity) 
		{
		}

        #endregion
    }
    #endregion

}
