/*
 * Empty validation holder for DocumentoTestataMG; it declares no rules.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
	
	
	public class DocumentoTestataMG_Validations
	{
	}
}
