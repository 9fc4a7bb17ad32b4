/*
 * Defines a DataContract-marked collection of TipoProgettoPD entities over EntityCollection; its
 * three constructors create it empty, from a list, or from one BaseEntity cast to IEntity, all by
 * forwarding to the base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Collections
    [DataContract]
    public class TipoProgettoPDSet : EntityCollection<TipoProgettoPD>
    {
        public TipoProgettoPDSet()
            : base()
        {
        }
        public TipoProgettoPDSet(List<TipoProgettoPD> list)
            : base(list)
        {
        }
        public TipoProgettoPDSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }
    #endregion
}
