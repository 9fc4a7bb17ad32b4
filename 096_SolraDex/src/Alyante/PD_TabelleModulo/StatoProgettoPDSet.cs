/*
 * Defines a DataContract-marked collection of StatoProgettoPD entities built on EntityCollection;
 * every constructor only forwards its argument to the base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Collections
    [DataContract]
    public class StatoProgettoPDSet : EntityCollection<StatoProgettoPD>
    {
        public StatoProgettoPDSet()
            : base()
        {
        }
        public StatoProgettoPDSet(List<StatoProgettoPD> list)
            : base(list)
        {
        }
        /// <summary>
        /// The cast to IEntity makes the call bind to the base constructor taking one entity.
        /// </summary>
        public StatoProgettoPDSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }
    #endregion
}
