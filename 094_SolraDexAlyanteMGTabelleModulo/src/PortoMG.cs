/*
 * Declares the PortoMG collection type for data-contract serialization, with each constructor
 * passing its list or entity straight to EntityCollection, plus an empty validations class.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract(Name = "PortoMGSet")]
    public class PortoMGSet : EntityCollection<PortoMG>
    {
        public PortoMGSet() { }
        public PortoMGSet(List<PortoMG> list) : base(list) { }
        public PortoMGSet(BaseEntity entity) : base(entity) { }
    }
    
    public class PortoMG_Validations { }
        

}
