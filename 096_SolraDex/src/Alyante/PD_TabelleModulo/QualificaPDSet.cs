/*
 * Declares a serializable collection of QualificaPD entities whose constructors only forward their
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
    #region QualificaPDSet

    [DataContract]
    public class QualificaPDSet : EntityCollection<QualificaPD>
    {
        #region Constructors

		public QualificaPDSet() {
		}

        public QualificaPDSet(List<QualificaPD> list)
            : base(list)
        {
		}

        /// <summary>
        /// The as cast hands the base null whenever the entity does not implement IEntity.
        /// </summary>
        public QualificaPDSet(BaseEntity entity) : base(entity as IEntity) 
		{
		}

        #endregion
    }
    #endregion

}
