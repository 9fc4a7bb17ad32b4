/*
 * Empty validation class for ExportPDFDocumentoLopMG; it declares no members.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
    
    
    public class ExportPDFDocumentoLopMG_Validations
    {
    }
}
