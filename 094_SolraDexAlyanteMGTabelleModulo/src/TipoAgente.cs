/*
 * Declares a serializable collection of TipoAgenteMG entities built on EntityCollection, plus an
 * empty validations class.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract]
    public class TipoAgenteMGSet : EntityCollection<TipoAgenteMG>
    {
        public TipoAgenteMGSet() { }
        /// <summary>
        /// Each constructor passes its argument unchanged to the matching base constructor.
        /// </summary>
        public TipoAgenteMGSet(List<TipoAgenteMG> list)
            : base(list) { }
        public TipoAgenteMGSet(BaseEntity entity)
            : base(entity) { }
    }

    public class TipoAgenteMG_Validations
    {
    }

}
