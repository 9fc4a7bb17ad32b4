/*
 * Typed collection of AnagraficaDocumentoDittaMG entities, marked for data-contract serialization.
 * Each of its three constructors only forwards its argument to EntityCollection, which holds all
 * of the behaviour: no argument, a list, or a BaseEntity.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    
    [DataContract()]
    public class AnagraficaDocumentoDittaMGSet : EntityCollection<AnagraficaDocumentoDittaMG>
    {
        public AnagraficaDocumentoDittaMGSet() : 
                base()
        {
        }
        public AnagraficaDocumentoDittaMGSet(List<AnagraficaDocumentoDittaMG> list) : 
                base(list)
        {
        }
        public AnagraficaDocumentoDittaMGSet(BaseEntity entity) : 
                base(entity)
        {
        }
    }
}
