/*
 * Empty validation class for TotaleDocumentoMG; it declares no members.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
    
    
    public class TotaleDocumentoMG_Validations
    {
    }
}
