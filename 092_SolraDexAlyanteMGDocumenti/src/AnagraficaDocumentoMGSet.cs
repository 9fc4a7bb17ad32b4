/*
 * Typed collection of AnagraficaDocumentoMG entities, marked for data-contract serialization. Its
 * constructors add no logic and pass no argument, a list, or a BaseEntity straight to
 * EntityCollection.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    
    [DataContract()]
    public class AnagraficaDocumentoMGSet : EntityCollection<AnagraficaDocumentoMG>
    {
        public AnagraficaDocumentoMGSet() : 
                base()
        {
        }
        public AnagraficaDocumentoMGSet(List<AnagraficaDocumentoMG> list) : 
                base(list)
        {
        }
        public AnagraficaDocumentoMGSet(BaseEntity entity) : 
                base(entity)
        {
        }
    }
}
