/*
 * Defines a DataContract-marked collection of SquadraPD entities over EntityCollection; each
 * constructor builds it empty, from a list, or from a single entity by forwarding to the base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Collections
    [DataContract]
    public class SquadraPDSet : EntityCollection<SquadraPD>
    {
        public SquadraPDSet()
            : base()
        {
        }
        public SquadraPDSet(List<SquadraPD> list)
            : base(list)
        {
        }
        public SquadraPDSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }
    #endregion
}
