/*
 * Declares a serializable collection of ParametroMovimentazioneLottoMG entities over
 * EntityCollection, with constructors that only forward to the base, and an empty validations
 * class.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The contract name sets how this collection is named when it is serialized.
    /// </summary>
    [DataContract(Name = "ParametroMovimentazioneLottoMGSet")]
    public class ParametroMovimentazioneLottoMGSet : EntityCollection<ParametroMovimentazioneLottoMG>
    {
        public ParametroMovimentazioneLottoMGSet() { }
        public ParametroMovimentazioneLottoMGSet(List<ParametroMovimentazioneLottoMG> list) : base(list) { }
        public ParametroMovimentazioneLottoMGSet(BaseEntity entity) : base(entity) { }
    }
    
    public class ParametroMovimentazioneLottoMG_Validations { }
        

}
