/*
 * Declares a serializable collection of RigaSottoProgettoPD entities whose constructors add no
 * logic and forward their argument to the EntityCollection base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region RigaSottoProgettoPDSet

    [DataContract]
    public class RigaSottoProgettoPDSet : EntityCollection<RigaSottoProgettoPD>
    {
        #region Constructors

		public RigaSottoProgettoPDSet() {
		}

        public RigaSottoProgettoPDSet(List<RigaSottoProgettoPD> list)
            : base(list)
        {
		}

        /// <summary>
        /// Because of the as cast, an entity lacking IEntity reaches the base constructor as null.
        /// </summary>
        public RigaSottoProgettoPDSet(BaseEntity entity) : base(entity as IEntity) 
		{
		}

        #endregion
    }
    #endregion

}
