/*
 * Empty validation class for AnagraficaDocumentoMG; it declares no members.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
    
    
    public class AnagraficaDocumentoMG_Validations
    {
    }
}
