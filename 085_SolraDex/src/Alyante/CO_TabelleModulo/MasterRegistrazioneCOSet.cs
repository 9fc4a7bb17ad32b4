/*
 * Defines a typed collection of MasterRegistrazioneCO entities on top of the EntityCollection
 * base. It adds no members of its own beyond three constructors, and each one hands its argument
 * unchanged to the matching base constructor.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    using System.Runtime.Serialization;
    using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.Alyante.CO_Extendibility;
    using System.Collections.Generic;
    using System.Linq.Expressions;
    using System.Data.SqlClient;
    using SolraDex.AlyCE.DomainModel;
    
    
    /// <summary>
    /// DataContractAttribute lets DataContractSerializer serialize this collection type.
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute()]
    public class MasterRegistrazioneCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<MasterRegistrazioneCO> {
        
        public MasterRegistrazioneCOSet() {
        }
        
        public MasterRegistrazioneCOSet(System.Collections.Generic.List<MasterRegistrazioneCO> list) : 
                base(list) {
        }
        
        public MasterRegistrazioneCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base(entity) {
        }
    }
}
