/*
 * Defines a DataContract-marked collection of AnagraficaTurnoPD entities built on
 * EntityCollection; every constructor just passes its argument to the base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Collections
    [DataContract]
    public class AnagraficaTurnoPDSet : EntityCollection<AnagraficaTurnoPD>
    {
        public AnagraficaTurnoPDSet()
            : base()
        {
        }
        public AnagraficaTurnoPDSet(List<AnagraficaTurnoPD> list)
            : base(list)
        {
        }
        /// <summary>
        /// Casting to IEntity selects the base constructor that takes an IEntity.
        /// </summary>
        public AnagraficaTurnoPDSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }
    #endregion
}
