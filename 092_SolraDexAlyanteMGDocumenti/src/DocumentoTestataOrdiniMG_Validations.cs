/*
 * Empty validation class for DocumentoTestataOrdiniMG; it declares no members.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
    
    
    public class DocumentoTestataOrdiniMG_Validations
    {
    }
}
