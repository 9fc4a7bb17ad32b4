/*
 * Typed collection of ExportPDFDocumentoLopMG entities, marked for data-contract serialization.
 * Its three constructors add no logic and forward no argument, a list, or a BaseEntity to
 * EntityCollection.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    
    [DataContract()]
    public class ExportPDFDocumentoLopMGSet : EntityCollection<ExportPDFDocumentoLopMG>
    {
        public ExportPDFDocumentoLopMGSet() : 
                base()
        {
        }
        public ExportPDFDocumentoLopMGSet(List<ExportPDFDocumentoLopMG> list) : 
                base(list)
        {
        }
        public ExportPDFDocumentoLopMGSet(BaseEntity entity) : 
                base(entity)
        {
        }
    }
}
