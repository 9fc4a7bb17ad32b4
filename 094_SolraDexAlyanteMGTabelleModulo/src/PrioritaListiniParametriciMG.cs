/*
 * Declares a PrioritaListiniParametriciMG collection derived from EntityCollection and named
 * through a data contract, plus an empty validations class.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract(Name = "PrioritaListiniParametriciMGSet")]
    public class PrioritaListiniParametriciMGSet : EntityCollection<PrioritaListiniParametriciMG>
    {
        public PrioritaListiniParametriciMGSet() { }
        public PrioritaListiniParametriciMGSet(List<PrioritaListiniParametriciMG> list) : base(list) { }
        /// <summary>
        /// Building from a single BaseEntity is left entirely to the base constructor, since this
        /// class adds no state of its own.
        /// </summary>
        public PrioritaListiniParametriciMGSet(BaseEntity entity) : base(entity) { }
    }
    
    public class PrioritaListiniParametriciMG_Validations { }
        

}
