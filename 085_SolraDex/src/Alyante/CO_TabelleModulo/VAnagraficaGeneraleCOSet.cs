/*
 * Defines a typed collection of VAnagraficaGeneraleCO entities on top of the EntityCollection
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
    public class VAnagraficaGeneraleCOSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<VAnagraficaGeneraleCO> {
        
        public VAnagraficaGeneraleCOSet() {
        }
        
        public VAnagraficaGeneraleCOSet(System.Collections.Generic.List<VAnagraficaGeneraleCO> list) : 
                base(list) {
        }
        
        public VAnagraficaGeneraleCOSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base(entity) {
        }
    }
}
