/*
 * Declares a serializable collection of RepartoPD entities; each constructor only forwards its
 * argument to the EntityCollection base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region RepartoPDSet

    [DataContract]
    public class RepartoPDSet : EntityCollection<RepartoPD>
    {
        #region Constructors

		public RepartoPDSet() {
		}

        public RepartoPDSet(List<RepartoPD> list)
            : base(list)
        {
		}

        /// <summary>
        /// If the entity is not an IEntity, the as cast passes null to the base.
        /// </summary>
        public RepartoPDSet(BaseEntity entity) : base(entity as IEntity) 
		{
		}

        #endregion
    }
    #endregion

}
