/*
 * Empty validation holder for DescrizioneLinguaDocumentiMG; it declares no rules.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
	
	
	public class DescrizioneLinguaDocumentiMG_Validations
	{
	}
}
