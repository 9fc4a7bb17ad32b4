/*
 * Declares a data-contract collection of NumerazioneCO entities whose three constructors pass
 * straight to the EntityCollection base: empty, filled from a list, or bound to an entity.
 */
using System.Collections.Generic; using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    [System.Runtime.Serialization.DataContractAttribute()]
    public class NumerazioneCOSet : SolraDex.AlyCE.DomainModel.EntityCollection<NumerazioneCO>
    {
        
        public NumerazioneCOSet() : 
                base()
        {
        }
        
        public NumerazioneCOSet(System.Collections.Generic.List<NumerazioneCO> list) : 
                base(list)
        {
        }
        
        public NumerazioneCOSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base(entity)
        {
        }
    }
}
